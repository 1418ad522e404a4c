' COM-registered entry point that opens application forms on request; each method shows a form and
' routes any exception to supTrataErro, breaking into the debugger when that returns True.
Imports VBLibrary

<Global.System.Runtime.InteropServices.ProgId("dorsaBex.clsAbertura")> _
<VB6Object("dorsaBex.clsAbertura")> _
Public Class clsAbertura

    Public Sub MostraJanelaAbertura()
        Try
            CType(My.Forms.frmAbertura, VB6Form).Show(1, Nothing)
        Catch tErro As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub AbreForm(parNumeroJanela As enuJanelaSistema)
        Try
            ' Only the temporary-authorization window is handled; any other value does nothing.
            Select Case parNumeroJanela
               Case enuJanelaSistema.suJanelaAutorizacaoTemporaria
                  CType(My.Forms.frmAutorizacaoTemporaria, VB6Form).Show(1, Nothing)
            End Select
        Catch tErro As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

End Class
