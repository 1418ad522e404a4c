' Loads one Orgao by cdOrgao and maps its columns into the domain object. The method returns
' Nothing for a non-positive code or a missing row, and throws when the query fails.
Imports IXRORA.Dominio
Imports LannoLia.modSUSQL
Imports VBLibrary

Namespace IXRORA.Negocio
    Public Class OrgaoServico
        Public Shared Function Carregar(ByVal codigoOrgao As Integer) As Orgao
            Dim novoOrgao As Orgao = Nothing

            ' A code of 0 or less skips the query and returns Nothing.
            If (codigoOrgao > 0) Then
                Dim rsOrgao As DAORecordset = Nothing

                If supConsultaSQL(String.Format("SELECT * FROM Orgao WHERE cdOrgao = {0}", codigoOrgao), 512, glbDataBaseODBC, rsOrgao) = False Then
                    Throw New Exception("Não foi possível carregar os dados do Órgão.")
                End If

                If (rsOrgao.EOF = False) Then
                    ' Email, HomePage and ForoSAJ stay Nothing when their columns are NULL.
                    ' dsOrgao and nrInstancia are converted with CStr and CShort, so a NULL in
                    ' either one makes the conversion throw.
                    novoOrgao = New Orgao With {
                        .Codigo = codigoOrgao,
                        .Descricao = CStr(rsOrgao("dsOrgao").Value),
                        .Instancia = CShort(rsOrgao("nrInstancia").Value),
                        .Email = If(supIsNull(rsOrgao("dsEmail")), Nothing, rsOrgao("dsEmail").Value),
                        .HomePage = If(supIsNull(rsOrgao("dsHomePage")), Nothing, rsOrgao("dsHomePage").Value),
                        .ForoSAJ = If(Not supIsNull(rsOrgao("cdForoSAJ")), New SAJForo With {.Codigo = rsOrgao("cdForoSAJ").Value}, Nothing)
                    }
                End If

                rsOrgao.Close()
            End If

            Return novoOrgao
        End Function
    End Class
End Namespace
