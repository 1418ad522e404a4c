' Passes reads and saves of FundamentoLegalAcrescimo records, identified by a single date, to
' FundamentoLegalAcrescimoBLL. Each save runs inside a transaction that is committed only when
' both the lock call and the save succeed.
Imports LannoLia

Friend Class ControllerFLAcresimo

#Region " Public Function "

    Public Function funGetFundamentoLegal(ByVal pardtLancamentoAte As Date, ByRef parObjFundamentoLegal As FundamentoLegalAcrescimoBLL) As Boolean

        ' Stays False unless the BLL lookup returns True; the found record, if any, comes back
        ' through the ByRef argument.
        funGetFundamentoLegal = False

        Dim objFundamentoLegalAcrescimoBLL As New FundamentoLegalAcrescimoBLL
        If objFundamentoLegalAcrescimoBLL.funGetFundamentoLegal(pardtLancamentoAte, parObjFundamentoLegal) Then
            funGetFundamentoLegal = True
        End If

    End Function

    Public Function funGrava(ByVal pardtLancamentoAte As Date, _
                             ByVal pardsFatoGeradorCorrecao As String, _
                             ByVal pardsFatoGeradorMulta As String, _
                             ByVal pardsFatoGeradorJuros As String) As Boolean

        funGrava = False

        Dim objFundamentoLegalAcrescimoBLL As New FundamentoLegalAcrescimoBLL
        objFundamentoLegalAcrescimoBLL.subCarregaFundamentoLegal(pardtLancamentoAte, pardsFatoGeradorCorrecao, pardsFatoGeradorMulta, pardsFatoGeradorJuros)

        ' The object is loaded before the transaction opens. A False from funBloqueiaQualquerBanco
        ' or from funGrava rolls back, so nothing is committed unless both succeed.
        supBeginTrans()
        If Not funBloqueiaQualquerBanco(Nothing, "FundamentoLegalAcrescimo") Then
            supRollback()
        ElseIf Not objFundamentoLegalAcrescimoBLL.funGrava Then
            supRollback()
        Else
            supCommitTrans()
            funGrava = True
        End If
        objFundamentoLegalAcrescimoBLL = Nothing

    End Function

#End Region

End Class
