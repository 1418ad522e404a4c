' Main-window menu handlers each follow one sequence: check authorization and stop if it is
' refused, store the menu's help context in a global, load the function's permissions, log the
' use, then open a non-modal form or run the CDA sync. Sync errors are shown as message boxes
' instead of propagating. Disposal releases the designer component list.
Imports System.Drawing.Drawing2D
Partial Friend Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm

    'Required by the Windows Form Designer

    Private Sub mnuImportaPeticoes_Click() Handles mnuImportaPeticoes.Click

        If Not supVerificaAutorizacao(mnuImportaPeticoes, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuImportaPeticoes.HelpContextID
        Call supLePermissoesFuncao(mnuImportaPeticoes)
        Call supLog(mnuImportaPeticoes, "")
        frmImportacaoPeticao.Show(vbModeless, Nothing)
    End Sub
    Private Sub mnuSincronizaCDA_Click() Handles mnuSincronizaCDA.Click

        If Not supVerificaAutorizacao(mnuSincronizaCDA, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuSincronizaCDA.HelpContextID
        Call supLePermissoesFuncao(mnuSincronizaCDA)
        Call supLog(mnuSincronizaCDA, "")
        Try
            subVerificaAtualizacaoCDA(False)
        Catch ex As Exception

            ' Errors whose source mentions conexaoServidorAR are shown as informational with their
            ' bare message; all others are shown as critical with a prefix.
            If ex.Source.Contains("conexaoServidorAR") Then
                supSMsgBox(ex.Message, vbInformation)
            Else
                supSMsgBox("Ocorreu um Erro: " & ex.Message, vbCritical)
            End If
        End Try
    End Sub
    Private Sub mnuConProcessoTJ_Click_1(sender As Object, e As EventArgs) Handles mnuConProcessoTJ.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuConProcesso, "") Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuConProcesso.HelpContextID
        Call supLePermissoesFuncao(mnuConProcesso)
        Call supLog(mnuConProcesso, "")

        frmConsultaProcessosTJ.Show(vbModeless, Nothing)
        Exit Sub

Trata_Erro:
        MousePointer = vbDefault
        ' supVerificaErro decides recovery: 1 retries the failing statement, 2 clears this form,
        ' and any other value just ends the handler.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.mnuProgramaExterno = New VBLibrary.VB6ControlArray(Of PrilaLio.SUMenu)(New PrilaLio.SUMenu() {Me.mnuProgramaExterno_000, Me.mnuProgramaExterno_002, Me.mnuProgramaExterno_003, Me.mnuProgramaExterno_004, Me.mnuProgramaExterno_005, Me.mnuProgramaExterno_006, Me.mnuProgramaExterno_007, Me.mnuProgramaExterno_008, Me.mnuProgramaExterno_009, Me.mnuProgramaExterno_010, Me.mnuProgramaExterno_011})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
