' Builds and runs the SQL for the FundamentoLegalAcrescimo table, where each row is identified by
' dtLancamentoAte alone and carries three text columns. Each statement is assembled by string
' concatenation. The date is written month-first between # delimiters, and each text value is run
' through supDuplicaAspas and placed in single quotes. Insert and update go through
' supCreateRecordset, while the select fills a container supplied by the caller.
Imports LannoLia
Imports VBLibrary

Friend Class FundamentoLegalAcrescimoDAL

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region


#Region " Insert / "

    ''' <summary>
    ''' Writes all four columns of a new row; the result is simply whether supCreateRecordset
    ''' reported success.
    ''' </summary>
    Public Function funInsere(ByVal parObjFundamentoLegal As FundamentoLegalAcrescimoBLL) As Boolean

        Dim strSQL As String = "INSERT INTO FundamentoLegalAcrescimo (dtLancamentoAte, dsFatoGeradorCorrecao, dsFatoGeradorMulta, dsFatoGeradorJuros)" & _
                                    " VALUES (#" & VB6Methods.Format6(parObjFundamentoLegal.DataLancamentoAte, "MM/DD/YYYY", 0, 0) & "#" & _
                                           "       , '" & supDuplicaAspas(parObjFundamentoLegal.FatoGeradorCorrecao) & "'" & _
                                           "       , '" & supDuplicaAspas(parObjFundamentoLegal.FatoGeradorMulta) & "'" & _
                                           "       , '" & supDuplicaAspas(parObjFundamentoLegal.FatoGeradorJuros) & "'" & _
                                           ")"

        If Not supCreateRecordset(strSQL, 128, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Only the three text columns change; the date is the key in the WHERE clause, so it cannot be
    ''' altered through this method.
    ''' </summary>
    Public Function funAtualiza(ByVal parObjFundamentoLegal As FundamentoLegalAcrescimoBLL) As Boolean

        Dim strSQL As String = "UPDATE FundamentoLegalAcrescimo " & _
                                    "   SET dsFatoGeradorCorrecao = '" & supDuplicaAspas(parObjFundamentoLegal.FatoGeradorCorrecao) & "'" & _
                                    "      ,dsFatoGeradorMulta = '" & supDuplicaAspas(parObjFundamentoLegal.FatoGeradorMulta) & "'" & _
                                    "      ,dsFatoGeradorJuros = '" & supDuplicaAspas(parObjFundamentoLegal.FatoGeradorJuros) & "'" & _
                                    " WHERE dtLancamentoAte = #" & VB6Methods.Format6(parObjFundamentoLegal.DataLancamentoAte, "MM/DD/YYYY", 0, 0) & "#"

        If Not supCreateRecordset(strSQL, 128, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
            Return False
        End If
        Return True

    End Function

#End Region

#Region " SELECT / "

    ''' <summary>
    ''' Returns True whenever LoadFromSQL succeeds, even when no row matches, so the caller must
    ''' check the container for EOF before reading fields.
    ''' </summary>
    Public Function funGetFundamentoLegal(ByVal pardtLancamentoAte As Date, ByVal parObjDTO As clsContainer) As Boolean

        Dim strSQL As String

        strSQL = "SELECT dsFatoGeradorCorrecao, dsFatoGeradorMulta, dsFatoGeradorJuros "
        strSQL = strSQL & " FROM FundamentoLegalAcrescimo "

        strSQL = strSQL & "WHERE dtLancamentoAte = #" & VB6Methods.Format6(pardtLancamentoAte, "MM/DD/YYYY", 0, 0) & "#"

        If Not parObjDTO.LoadFromSQL(strSQL, glbDataBaseODBC, 0, False) Then
            Return False
        End If

        Return True

    End Function

#End Region

End Class
