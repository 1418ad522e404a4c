Imports System.Drawing
Imports System.Windows.Forms
Imports PrilaLio
Imports LannoLia.modGenericas
Imports LannoLia.modTALMERIA

Friend Class clsNotificacaoGD
    ''' <summary>
    ''' Contantes de configurações
    ''' </summary>
    Private Const PANEL_NOTIFICACAO_GD As String = "NotificacaoGD"
    Private Const TEXTO_TOOLTIP As String = " documentos pendentes para assinatura"

    ''' <summary>
    ''' Controla o singleton dessa classe
    ''' </summary>    
    Private Shared shaInstancia As clsNotificacaoGD

    ''' <summary>
    ''' Atributos da classe para acessar rapidamente
    ''' o controle da tela que será alterado o status
    ''' </summary>    
    Private WithEvents glfPanel As SUStatusBarPanel
    Private WithEvents glfStatus As SUStatusBar
    Private WithEvents glfTimer As Timer
    Private WithEvents glfToolTip As ToolTip

#Region "Singleton"
    ''' <summary>
    ''' Retorna se está tudo configurado para trabalhar com
    ''' o serviço de Gestão de Documentos
    ''' </summary>    
    Private Shared ReadOnly Property ConfiguracaoValida As Boolean
        Get
            ' All three conditions must hold. A new clsGestaoDocumentos is created on every read,
            ' and only when both the URL and the token are non-empty.
            Return Not String.IsNullOrEmpty(UrlProvedor) AndAlso Not String.IsNullOrEmpty(TokenUsuario) AndAlso (New clsGestaoDocumentos).IntegradoPD
        End Get
    End Property

    ''' <summary>
    ''' Retorna o intervalo (em minutos) para consultar o provedor 
    ''' as notificações pendentes. Por padrão, o intervalo é de 
    ''' 5 minutos
    ''' </summary>    
    Private Shared ReadOnly Property TimerNotificacao As Integer
        Get
            ' When the setting is missing the interval is 5 minutes. Lower values are raised to 3,
            ' so a setting of 1 gives 3 minutes (180000 ms).
            Dim intMinutos = CInt(supRetornaPropriedade("TimerNotificacaoGD", 5))
            If intMinutos < 3 Then intMinutos = 3
            Return intMinutos
        End Get
    End Property

    ''' <summary>
    ''' Retorna o token usuário do serviço de Gestão de 
    ''' Documentos
    ''' </summary>    
    Private Shared ReadOnly Property TokenUsuario As String
        Get
            Return supRetornaPropriedade("TokenUsuarioGD", "")
        End Get
    End Property

    ''' <summary>
    ''' Retorna a URL de acesso do serviço de Gestão de Documentos
    ''' </summary>    
    Private Shared ReadOnly Property UrlProvedor As String
        Get
            Return supRetornaPropriedade("URLProvedorGD", "")
        End Get
    End Property

    ''' <summary>
    ''' Inicializa esse componente, caso ele ainda não tenha sido inicilaizado
    ''' </summary>    
    Public Shared Sub Inicializa(parMDI As VBLibrary.VB6Form)
        ' Only the first call creates the instance, and the form passed on later calls is ignored.
        If shaInstancia Is Nothing Then shaInstancia = New clsNotificacaoGD(parMDI)
    End Sub

    ''' <summary>
    ''' Configura o timer para verificar se tem novas notificações
    ''' pendentes de assinatura
    ''' </summary>    
    Public Shared Sub ConfiguraTimer()
        Dim intIntervalo = clsNotificacaoGD.TimerNotificacao
        ' The timer is Nothing before Inicializa runs, or when the constructor found no status
        ' bar, and then this method does nothing.
        Dim timer As Timer = shaInstancia?.glfTimer
        If timer IsNot Nothing Then
            ' TimerNotificacao never returns less than 3, so in practice only ConfiguracaoValida
            ' decides this branch.
            If intIntervalo > 0 AndAlso clsNotificacaoGD.ConfiguracaoValida Then
                'Primeiro ajusta a UI e depois o timer, pois o evento é acionado sincrono e 
                'caso demore para consultar e atualizar a UI, dará ilusão que o evento não foi 
                'disparado
                timer.Interval = intIntervalo * 60000
                timer.Enabled = True
                shaInstancia.glfPanel.Visible = True
                ' Runs the query at once instead of waiting a full interval, for example 5 minutes
                ' (300000 ms).
                shaInstancia.glfTimer_Tick(timer, EventArgs.Empty)
            Else
                timer.Enabled = False
                shaInstancia.glfPanel.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Construtor privado para não permitir a instanciação
    ''' direta dessa classe
    ''' </summary>    
    Private Sub New(parMDI As VBLibrary.VB6Form)
        Dim frmMDI = TryCast(parMDI, VBLibrary.VB6MdiForm)
        If frmMDI IsNot Nothing Then
            Dim stb = TryCast(modGenericas.supProcuraControle(frmMDI, "stbMDI"), SUStatusBar)
            ' The fields are only set when the MDI has a status bar named stbMDI without this
            ' panel. Otherwise they all stay Nothing and ConfiguraTimer does nothing.
            If stb IsNot Nothing AndAlso stb.Panels.Item(PANEL_NOTIFICACAO_GD) Is Nothing Then
                Me.glfStatus = stb
                Me.glfPanel = stb.Panels.Add(PANEL_NOTIFICACAO_GD, False, Nothing, Nothing, True, My.Resources.SignatureGallery, "0", 500, True, True, False)
                Me.glfPanel.ToolTipText = "0 documentos pendentes para assinatura"
                Me.glfTimer = New Timer
                ' This interval is replaced in ConfiguraTimer, and the timer is not enabled here.
                Me.glfTimer.Interval = 60000

                'Impedir que o framework trabalhe com fonte em 96DPI, caso o windows 
                'esteja mais alto, o padrão é ajustar todas as fontes, ocorre que 
                'aplicações mais antigas trabalham com DLUs estáticas e alteradas
                'causando desajustes em diversos padrões.
                'Para impedir o ajuste automático de fontes é necessário declarar
                'osOwnerDraw = True
                Me.glfToolTip = New ToolTip
                Me.glfToolTip.OwnerDraw = True
            End If
        End If
    End Sub
#End Region

    Private Sub glfStatus_PanelClick(panelName As String) Handles glfStatus.PanelClick
        Try
            ' Clicks on other panels of the status bar are ignored.
            If panelName = PANEL_NOTIFICACAO_GD AndAlso clsNotificacaoGD.ConfiguracaoValida Then
                Dim strUrl = String.Format("{0}/entrance.php?entrance_user_token={1}&token={2}&redirecionar={3}", UrlProvedor, TokenUsuario, "<TOKEN_NOTIFICACOES_GD>", "cGc9ZXN0cnV0dXJhL25vdGlmaWNhY29lcyZ0bj1hZCZwcm9jZXNzYWRvPTA=")

                'Se estiver no ambiente de RenteVex e tiver a pasta do WebFile disponivel,
                'usá-la como meio de injetar o link para a lista das notificações, para evitar
                'o seu bloqueio em ambientes de Terminal Services
                Dim ambiente = CInt(supRetornaPropriedade("AmbienteGD", 0))
                ' In this case a page is written to the client's redirected folder instead of
                ' starting a browser. The URL goes into the page as Base64 and is decoded by atob
                ' when the link is clicked.
                If ambiente = Suporte.Aplicacao.Ambiente.RenteVex AndAlso IO.Directory.Exists("\\tsclient\WebFile") Then
                    Dim strUrlBase64 = Convert.ToBase64String(System.Text.Encoding.[Default].GetBytes(strUrl))
                    Dim strHTML = "<html><body>" &
                                  "<a href=""javascript:void(0)"" onclick=""location.href=atob('" & strUrlBase64 & "')"">Clique aqui para abrir a sua lista de documentos pendentes para assinatura</a>" &
                                  "</body></html>"
                    ' The file is overwritten on every click.
                    IO.File.WriteAllText("\\tsclient\WebFile\notificacoes.html", strHTML)
                Else
                    supAbreArquivo(Nothing, strUrl)
                End If
            End If
        Catch ex As Exception
            supTrataErro(Err, "")
        End Try
    End Sub

    Private Sub glfTimer_Tick(sender As Object, e As System.EventArgs) Handles glfTimer.Tick
        Try
            If clsNotificacaoGD.ConfiguracaoValida Then
                ' The query runs on the thread pool so the UI thread is not blocked. The Try only
                ' covers the check and the start of the task, not errors inside it.
                Task.Run(Sub()
                             Dim clsGD As New clsGestaoDocumentos
                             Dim intTotal = clsGD.TotalNofificacoes()
                             zzzAtualizaStatus(intTotal)
                         End Sub)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub glfToolTip_Draw(sender As Object, e As System.Windows.Forms.DrawToolTipEventArgs) Handles glfToolTip.Draw
        With e
            Dim bounds As Rectangle = .Bounds
            With .Graphics
                .FillRectangle(Brushes.LightGoldenrodYellow, bounds)
                .DrawRectangle(Pens.DarkOrange, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
                .DrawImage(My.Resources.ReminderSet, 6, 6)
                ' The text starts at x = 28 to leave room for the icon drawn at (6, 6).
                TextRenderer.DrawText(e.Graphics, e.ToolTipText, e.Font, New Point(28, 6), Color.Black)
            End With
        End With
    End Sub

    Private Sub glfToolTip_Popup(sender As Object, e As System.Windows.Forms.PopupEventArgs) Handles glfToolTip.Popup
        With e
            ' Adds 28 px of width for the icon and 8 px of height for the margin used in Draw.
            .ToolTipSize += New Size(28, 8)
        End With
    End Sub

    Private Sub zzzAtualizaStatus(parTotal As Integer)
        ' This is called from the task thread, so the update is posted to the status bar's UI
        ' thread.
        DirectCast(Me.glfStatus, Control).BeginInvoke(Sub()
                                                          Dim strMensagem = parTotal & TEXTO_TOOLTIP
                                                          Me.glfPanel.ToolTipText = strMensagem & ", clique aqui para visualizá-los"
                                                          Me.glfPanel.Text = parTotal
                                                          If parTotal > 0 Then
                                                              Dim ctlStatus As Control = glfStatus
                                                              ' Aligns the balloon's right side near the bar's
                                                              ' right edge and places it 12 px above the bar. For
                                                              ' example, a 800 px bar and 250 px of text give x =
                                                              ' 512.
                                                              Dim intWidth As Integer = ctlStatus.Width - TextRenderer.MeasureText(strMensagem, SystemFonts.CaptionFont).Width - 38
                                                              Me.glfToolTip.Show(strMensagem, ctlStatus, intWidth, -ctlStatus.Height - 12, (10 * 1000))
                                                          End If
                                                      End Sub)
    End Sub
End Class
