' Entry points for tributo lookups and for reading and saving FundamentoLegalTributo records
' identified by cdTipoCadastro, cdTributo and a date. Reads go straight to the BLL classes. A save
' fills a new FundamentoLegalTributoBLL and writes it inside a transaction that is rolled back
' unless both the lock call and the write return True.
Imports LannoLia

Friend Class ControllerFLTributo

#Region " Public Function "

    Public Function funGetTributo(ByVal parcdTipoCadastro As Short, ByVal parcdTributo As Short, ByRef parOutObjTributo As TributoBLL) As Boolean

        Dim boSucess As Boolean = False
        Dim objTributoBLL As New TributoBLL

        ' Any exception from the lookup is caught and reported as False. A True result does not
        ' guarantee a tributo: TributoBLL.funGetTributo also returns True when no row matches and
        ' then leaves parOutObjTributo as it was passed in, so callers should check it for
        ' Nothing.
        Try
            If objTributoBLL.funGetTributo(parcdTipoCadastro, parcdTributo, parOutObjTributo) Then
                boSucess = True
            End If
            objTributoBLL = Nothing

            Return boSucess
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function funGetFundamentoLegal(ByVal parcdTipoCadastro As Short, ByVal parcdTributo As Short, _
                                          ByVal pardtLancamento As Date, ByRef parObjFundamentoLegalTributo As FundamentoLegalTributoBLL) As Boolean

        funGetFundamentoLegal = False

        Dim objFundamentoLegalTributoBLL As New FundamentoLegalTributoBLL
        If objFundamentoLegalTributoBLL.funGetFundamentoLegal(parcdTipoCadastro, parcdTributo, pardtLancamento, parObjFundamentoLegalTributo) Then
            funGetFundamentoLegal = True
        End If

    End Function

    Public Function funGrava(ByVal parcdTipoCadastro As Short, ByVal parcdTributo As Short, _
                             ByVal pardtLancamento As Date, ByVal pardsFatoGerador As String) As Boolean

        funGrava = False

        Dim objFundamentoLegalTributoBLL As New FundamentoLegalTributoBLL
        ' A fresh TributoBLL holds the two codes. These four values are the ones
        ' FundamentoLegalTributoDAL reads when it builds its INSERT and UPDATE.
        objFundamentoLegalTributoBLL.Tributo = New TributoBLL
        objFundamentoLegalTributoBLL.Tributo.TipoCadastro = parcdTipoCadastro
        objFundamentoLegalTributoBLL.Tributo.Codigo = parcdTributo
        objFundamentoLegalTributoBLL.DataLancamento = pardtLancamento
        objFundamentoLegalTributoBLL.FatoGerador = pardsFatoGerador

        ' Same order as ControllerFLAcresimo.funGrava: lock first under the open transaction, then
        ' write. Either failure rolls back and leaves the result False.
        supBeginTrans()
        If Not funBloqueiaQualquerBanco(Nothing, "FundamentoLegalTributo") Then
            supRollback()
        ElseIf Not objFundamentoLegalTributoBLL.funGrava Then
            supRollback()
        Else
            supCommitTrans()
            funGrava = True
        End If
        objFundamentoLegalTributoBLL = Nothing

    End Function

#End Region

End Class
