' Builds and runs the SQL for FundamentoLegalTributo, whose rows are identified by cdTipoCadastro,
' cdTributo and dtLancamentoAte together and hold one text column, dsFatoGerador. The two Short
' codes are concatenated as plain numbers and the date as a month-first literal between #
' delimiters. The text goes through supDuplicaAspas inside single quotes. The codes are read from
' the nested Tributo object, so it must be set before insert or update.
Imports LannoLia
Imports VBLibrary

Friend Class FundamentoLegalTributoDAL

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region


#Region " Insert / "

    ''' <summary>
    ''' Example: TipoCadastro 2 and Codigo 15 produce VALUES (2 , 15 , #...#, '...'). A Tributo of
    ''' Nothing would fail while the string is being built, before any SQL runs.
    ''' </summary>
    Public Function funInsere(ByVal parObjFundamentoLegalTributo As FundamentoLegalTributoBLL) As Boolean

        Dim strSQL As String = "INSERT INTO FundamentoLegalTributo (cdTipoCadastro, cdTributo, dtLancamentoAte, dsFatoGerador)" & _
                                    " VALUES (" & parObjFundamentoLegalTributo.Tributo.TipoCadastro & _
                                           "       , " & parObjFundamentoLegalTributo.Tributo.Codigo & _
                                           "       , #" & VB6Methods.Format6(parObjFundamentoLegalTributo.DataLancamento, "MM/DD/YYYY", 0, 0) & "#" & _
                                           "       , '" & supDuplicaAspas(parObjFundamentoLegalTributo.FatoGerador) & "'" & _
                                           ")"

        If Not supCreateRecordset(strSQL, 128, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Changes only dsFatoGerador; all three key columns appear in the WHERE clause, so the keys
    ''' cannot be changed here.
    ''' </summary>
    Public Function funAtualiza(ByVal parObjFundamentoLegalTributo As FundamentoLegalTributoBLL) As Boolean

        Dim strSQL As String = "UPDATE FundamentoLegalTributo " & _
                                    "   SET dsFatoGerador = '" & supDuplicaAspas(parObjFundamentoLegalTributo.FatoGerador) & "'" & _
                                    " WHERE cdTipoCadastro = " & parObjFundamentoLegalTributo.Tributo.TipoCadastro & _
                                    "   AND cdTributo = " & parObjFundamentoLegalTributo.Tributo.Codigo & _
                                    "   AND dtLancamentoAte = #" & VB6Methods.Format6(parObjFundamentoLegalTributo.DataLancamento, "MM/DD/YYYY", 0, 0) & "#"

        If Not supCreateRecordset(strSQL, 128, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
            Return False
        End If
        Return True

    End Function

#End Region

#Region " SELECT / "

    ''' <summary>
    ''' True means the query ran, not that a row was found; check the container for EOF before
    ''' reading dsFatoGerador.
    ''' </summary>
    Public Function funGetFundamentoLegal(ByVal parcdTipoCadastro As Short, ByVal parcdTributo As Short, _
                                          ByVal pardtLancamento As Date, ByVal parObjDTO As clsContainer) As Boolean

        Dim strSQL As String

        strSQL = "SELECT dsFatoGerador "
        strSQL = strSQL & " FROM FundamentoLegalTributo "
        strSQL = strSQL & "WHERE cdTipoCadastro = " & parcdTipoCadastro
        strSQL = strSQL & "  AND cdTributo = " & parcdTributo
        strSQL = strSQL & "  AND dtLancamentoAte = #" & VB6Methods.Format6(pardtLancamento, "MM/DD/YYYY", 0, 0) & "#"

        If Not parObjDTO.LoadFromSQL(strSQL, glbDataBaseODBC, 0, False) Then
            Return False
        End If

        Return True

    End Function

#End Region

End Class
