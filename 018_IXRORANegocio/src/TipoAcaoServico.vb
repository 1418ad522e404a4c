' Looks up one action type by its code and area and maps the matching row into a domain object.
' ObterPeloCodigoEArea runs the query and turns a failed query into an exception. It then hands
' the recordset to PreencherCamposTipoAcao, which builds the object or returns Nothing.
Imports VBLibrary
Imports IXRORA.Dominio
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA

Namespace IXRORA.Negocio
    Public Class TipoAcaoServico
        Implements ITipoAcaoServico

#Region "Membros de ITipoAcaoServico"

        Public Function ObterPeloCodigoEArea(pCodigoTipoAcao As Short, pCodigoArea As Integer) As Dominio.TipoAcao Implements ITipoAcaoServico.ObterPeloCodigoEArea
            Dim vDAORecordset As DAORecordset = Nothing
            ' A false result from the query helper counts as failure, and the message uses the VB
            ' Err description when one is set.
            If Not supConsultaSQL(String.Format("SELECT * FROM TipoACAO WHERE cdArea = {0} AND cdTipoAcao = {1}", pCodigoArea, pCodigoTipoAcao), 512, glbDatabase, vDAORecordset) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("ocorreu um problema ao consultar dados do Tipo de Ação. Detalhes: {0}", Err.Description))
                Else
                    Throw New Exception("Ocorreu um problema desconhecido ao consultar os dados do Tipo de Ação.")
                End If
            End If

            Return PreencherCamposTipoAcao(vDAORecordset)
        End Function

        Private Function PreencherCamposTipoAcao(pDAORecordSet As DAORecordset) As Dominio.TipoAcao
            Dim vTipoAcao As Dominio.TipoAcao = Nothing

            ' An empty recordset yields Nothing rather than an exception, so callers must check
            ' the result.
            If Not pDAORecordSet.EOF Then
                ' A null description falls back to empty text, and a null percentage falls back to
                ' zero.
                vTipoAcao = New Dominio.TipoAcao With {
                    .Area = New Dominio.Area With {
                        .Codigo = CType(pDAORecordSet("cdArea").Value, Short)
                    },
                    .Codigo = CType(pDAORecordSet("cdTipoAcao").Value, Short),
                    .Descricao = CStr(If(supIsNull(pDAORecordSet("dsTipoAcao")), String.Empty, pDAORecordSet("dsTipoAcao").Value)),
                    .PercentualSucumbencia = CDec(If(supIsNull(pDAORecordSet("pcSucumbencia")), 0, pDAORecordSet("pcSucumbencia").Value))
                }

                ' ClasseSAJ is built only when cdClasseSAJ is not null and is otherwise left
                ' Nothing.
                vTipoAcao.ClasseSAJ = If(Not supIsNull(pDAORecordSet("cdClasseSAJ")), New SAJClasse With {
                    .Codigo = CInt(pDAORecordSet("cdClasseSAJ").Value)
                }, Nothing)
            End If

            Return vTipoAcao
        End Function

#End Region

    End Class
End Namespace
