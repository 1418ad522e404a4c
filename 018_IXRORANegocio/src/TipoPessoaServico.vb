' Looks up one TipoPessoa row by code or by description. Both public methods build the query with
' MontaConsultaSQL, run it through supConsultaSQL and hand the recordset to PreencheTipoPessoa,
' which maps the row or throws when there is none.
Imports IXRORA.Dominio
Imports LannoLia

Namespace IXRORA.Negocio
Public Class TipoPessoaServico
    Implements IXRORA.Negocio.ITipoPessoaServico
    ''' <summary>
    ''' Chooses which column MontaConsultaSQL filters on.
    ''' </summary>
    Private Enum TipoConsulta
        PorCodigo
        PorDescricao
    End Enum

    ''' <summary>
    ''' Matches dsTipoPessoa with an equality comparison. It throws when the query fails or finds no
    ''' row, so it never returns Nothing.
    ''' </summary>
    Public Function ObterPelaDescricao(pDescricaoTipoPessoa As String) As TipoPessoa Implements ITipoPessoaServico.ObterPelaDescricao
        Dim rsTipoPessoa As VBLibrary.DAORecordset = Nothing
        If Not supConsultaSQL(Me.MontaConsultaSQL(TipoConsulta.PorDescricao, pDescricaoTipoPessoa), 512, glbDataBaseODBC, rsTipoPessoa) Then
            ' The Err description is added to the message only when one is set.
            If Err() IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New Exception($"Ocorreu um problema ao buscar os dados do Tipo de Pessoa. Detalhes: {Err.Description}")
            Else
                Throw New Exception($"Ocorreu um problema desconhecido ao buscar os dados do Tipo de Pessoa.")
            End If
        Else
            Return Me.PreencheTipoPessoa(rsTipoPessoa)
        End If
    End Function

    Public Function ObterPeloCodigo(pCodigoTipoPessoa As Integer) As TipoPessoa Implements ITipoPessoaServico.ObterPeloCodigo
        Dim rsTipoPessoa As VBLibrary.DAORecordset = Nothing
        ' The code is turned into a string so both lookups share one builder; it ends up unquoted
        ' in the SQL.
        If Not supConsultaSQL(Me.MontaConsultaSQL(TipoConsulta.PorCodigo, pCodigoTipoPessoa.ToString), 512, glbDataBaseODBC, rsTipoPessoa) Then
            If Err() IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New Exception($"Ocorreu um problema ao buscar os dados do Tipo de Pessoa. Detalhes: {Err.Description}")
            Else
                Throw New Exception($"Ocorreu um problema desconhecido ao buscar os dados do Tipo de Pessoa.")
            End If
        Else
            Return Me.PreencheTipoPessoa(rsTipoPessoa)
        End If
    End Function

    ''' <summary>
    ''' PorCodigo turns "3" into "inTipoPessoa = 3"; PorDescricao gives dsTipoPessoa = '...' after
    ''' supDuplicaApostrofo.
    ''' </summary>
    Private Function MontaConsultaSQL(pTipoConsulta As TipoConsulta, pParametro As String) As String
        Return $"SELECT * FROM TIPOPESSOA WHERE {If(pTipoConsulta = TipoConsulta.PorCodigo, $"inTipoPessoa = {pParametro}", $"dsTipoPessoa = '{supDuplicaApostrofo(pParametro)}'")}"
    End Function

    ''' <summary>
    ''' Only the first row is read, and any further matching rows are ignored.
    ''' </summary>
    Private Function PreencheTipoPessoa(pDAORecordSet As VBLibrary.DAORecordset) As TipoPessoa
        If pDAORecordSet Is Nothing OrElse pDAORecordSet.EOF Then
            Throw New Exception("Tipo de Pessoa não encontrado.")
        End If

        Return New TipoPessoa With {
            .Codigo = pDAORecordSet("inTipoPessoa").Value,
            .Descricao = pDAORecordSet("dsTipoPessoa").Value
            }
    End Function

End Class
End Namespace
