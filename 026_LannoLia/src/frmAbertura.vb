''' <summary>
''' Splash form that shows the system name, version and client name over a background image and then
''' closes itself when its timer fires. In development mode the timer is cut to one second, and a
''' key press can close the form early. Otherwise the timer keeps its designer interval.
''' </summary>
Friend Class frmAbertura

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles MyBase.KeyDown
        If supModoDesenvolvimento Then
            timUnload.Enabled = False
            ' Any key except Pause closes the splash, and the timer is stopped first so it
            ' cannot also fire.
            If KeyCode <> Keys.Pause Then VBLibrary.VB6Methods.Unload6(Me)
        End If
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        Try

            lblNomeSistema.ForeColor = VBLibrary.VB6Support.FromOleColor6(10316546)
            lblVersaoSistema.ForeColor = lblNomeSistema.ForeColor
            lblNomeCliente.ForeColor = lblNomeSistema.ForeColor
            lblNomeSistema.Caption = glbGenericas.NomeSistema
            ' The label's designed caption holds an "@" placeholder that is replaced by the
            ' version, so 10203 shows as 1.02.03.
            lblVersaoSistema.Caption = Replace(lblVersaoSistema.Caption, "@", VBLibrary.VB6Methods.Format6(glbGenericas.VersaoSistema, "####\.##\.##", 0, 0))
            lblNomeCliente.Caption = glbGenericas.NomeCliente

            Me.BackgroundImage = My.Resources.abertura
            ' The form takes the image's size.
            Me.Width = Me.BackgroundImage.Width
            Me.Height = Me.BackgroundImage.Height

            If supModoDesenvolvimento() Then timUnload.Interval = 1000
            timUnload.Enabled = True

        Catch ex As Exception
            ' Execution halts here only when the error handler returns True.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub timUnload_Timer() Handles timUnload.Timer
        Try
            ' The timer is disabled before closing so the tick cannot repeat the close.
            timUnload.Enabled = False
            Me.Close()
        Catch ex As Exception
            supTrataErro(Err, "")
        End Try
    End Sub

End Class
