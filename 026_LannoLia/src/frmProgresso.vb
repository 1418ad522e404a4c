' Shows a progress window whose caption, four message lines, optional animation, progress bar and
' cancel button are laid out from a clsProgresso object. The caller passes that object to
' AjustaJanela. It works out the height from which lines are filled and the width from the widest
' label plus the image column, sizes the form, and then centers the labels, bar and button against
' those figures. Clicking Cancel, or pressing Escape while the button is shown, may ask for
' confirmation, then sets a flag and hides the form; the caller reads that flag through Cancelado.
Imports VBLibrary.Compatibility.VB6
Imports VBLibrary.VB6
Imports vb = VBLibrary
Class frmProgresso
    '+----------------------------------------------------------------------------+
    '*  PROCEDIMENTOS DO PROPRIO FORMULARIO PARA EXECUTAR SUAS PROPRIAS REGRAS    *
    '+----------------------------------------------------------------------------+

    Private glfCancelado As Boolean 'Indicador se o usuario solicitou cancelamento
    ''' <summary>
    ''' Confirmation text shown before cancelling; when it is empty, the cancel goes through without
    ''' asking.
    ''' </summary>
    Private glfCancelamento As String = ""

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' InitializeComponents wraps the designer setup in ObjectIsInitializing, then gathers the
        ' four message labels into the lblMensagem control array that AjustaJanela uses by index.
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        lblMensagem = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {lblMensagem_004, lblMensagem_003, lblMensagem_002, lblMensagem_001})
        Me.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Reports whether the user confirmed cancellation; glfCancelado is set only in
    ''' cmdCancela_Click, so the caller can poll this while its work runs.
    ''' </summary>
    Friend Function Cancelado() As Boolean
        Return glfCancelado
    End Function

    ''' <summary>
    ''' Height and width are built up in separate passes and applied only through supFormHeight and
    ''' supFormWidth; the centering code after that call reads Me.Width and ScaleHeight.
    ''' </summary>
    Friend Sub AjustaJanela(ByVal parProgresso As clsProgresso)
        Dim I As Short
        Dim lngLarguraMaxima As Short
        Dim lngAlturaJanela As Short
        Dim lngLeft_pgb As Integer
        Dim lngWidth_pgb As Integer
        Dim lngTop_aniImagem As Integer
        ' Keeps the last centered Left between calls, so repeated updates with a caption move the
        ' window only when its centered position changes.
        Static intLeftAnterior As Short

        Try
            Me.Caption = parProgresso.Titulo

            Me.lblMensagem(1).Caption = parProgresso(1)
            Me.lblMensagem(2).Caption = parProgresso(2)
            Me.lblMensagem(3).Caption = parProgresso(3)
            Me.lblMensagem(4).Caption = parProgresso(4)
            glfCancelamento = parProgresso.MensagemCancelamento
            ' Without a cancel button the height starts at zero; with one it starts at 420 to
            ' leave room for the button.
            If parProgresso.BotaoCancela = False Then
                Me.cmdCancela.Visible = False
                Me.aniImagem.Enabled = True
            Else
                lngAlturaJanela = 420
            End If

            If Me.Caption <> "" Then
                lngAlturaJanela = lngAlturaJanela + 280
            End If

            If Me.lblMensagem(4).Caption <> "" Then
                lngAlturaJanela = lngAlturaJanela + 1430
                If parProgresso.BarraProgressoVisivel = True Then
                    lngAlturaJanela = lngAlturaJanela + Me.pgbProgresso.Height
                End If
            ElseIf Me.lblMensagem(3).Caption <> "" Then
                lngAlturaJanela = lngAlturaJanela + 1130
                If parProgresso.BarraProgressoVisivel = True Then
                    lngAlturaJanela = lngAlturaJanela + Me.pgbProgresso.Height
                End If
            ElseIf Me.lblMensagem(2).Caption <> "" Then
                lngAlturaJanela = lngAlturaJanela + 830
                If parProgresso.BarraProgressoVisivel = True Then
                    lngAlturaJanela = lngAlturaJanela + Me.pgbProgresso.Height
                End If
            Else    'Só caso nenhuma msg foi informada
                lngAlturaJanela = lngAlturaJanela + 530

                If parProgresso.BarraProgressoVisivel = True Then
                    lngAlturaJanela = lngAlturaJanela + Me.pgbProgresso.Height
                End If
            End If

            'Calculando largura da janela
            If Me.lblMensagem(1).Width >= Me.lblMensagem(2).Width And Me.lblMensagem(1).Width >= Me.lblMensagem(3).Width And Me.lblMensagem(1).Width >= Me.lblMensagem(4).Width Then
                ' Picks the widest label; on ties the lower index wins.
                lngLarguraMaxima = Me.lblMensagem(1).Width
            ElseIf Me.lblMensagem(2).Width >= Me.lblMensagem(1).Width And Me.lblMensagem(2).Width >= Me.lblMensagem(3).Width And Me.lblMensagem(2).Width >= Me.lblMensagem(4).Width Then
                lngLarguraMaxima = Me.lblMensagem(2).Width
            ElseIf Me.lblMensagem(3).Width >= Me.lblMensagem(1).Width And Me.lblMensagem(3).Width >= Me.lblMensagem(2).Width And Me.lblMensagem(3).Width >= Me.lblMensagem(4).Width Then
                lngLarguraMaxima = Me.lblMensagem(3).Width
            Else
                lngLarguraMaxima = Me.lblMensagem(4).Width
            End If

            'Vendo se tem imagem
            Select Case parProgresso.TipoImagem
                ' Without an image only a 300 margin is added. With one, the image frame's width
                ' plus a 60 gap is added too, and Shape1.Visible later tells the bar, labels and
                ' button whether to shift right.
                Case enuImagemProgresso.SemImagem
                    Me.aniImagem.Visible = False
                    Me.Line1.Visible = False
                    Me.Line2.Visible = False
                    Me.Shape1.Visible = False
                    lngLarguraMaxima = lngLarguraMaxima + 300
                Case enuImagemProgresso.Impressao
                    Me.aniImagem.Picture = My.Resources.ani_impressao
                    Me.Line1.Visible = True
                    Me.Line2.Visible = True
                    Me.Shape1.Visible = True
                    lngLarguraMaxima = lngLarguraMaxima + Me.Shape1.Width + 60 + 300
                Case enuImagemProgresso.Processo
                    Me.aniImagem.Picture = My.Resources.ani_progresso
                    Me.Line1.Visible = True
                    Me.Line2.Visible = True
                    Me.Shape1.Visible = True
                    lngLarguraMaxima = lngLarguraMaxima + Me.Shape1.Width + 60 + 300
                Case enuImagemProgresso.Customizado
                    ' A custom type with an empty Imagem is treated like no image; a non-empty one
                    ' shows the frame, but aniImagem.Picture is not set here.
                    If parProgresso.Imagem = "" Then
                        Me.aniImagem.Visible = False
                        Me.Line1.Visible = False
                        Me.Line2.Visible = False
                        Me.Shape1.Visible = False
                        lngLarguraMaxima = lngLarguraMaxima + 300
                    Else
                        Me.Line1.Visible = True
                        Me.Line2.Visible = True
                        Me.Shape1.Visible = True
                        lngLarguraMaxima = lngLarguraMaxima + Me.Shape1.Width + 60 + 300
                    End If
            End Select

            'Definindo a largura da janela
            If lngLarguraMaxima > Screen6.Width Then
                ' A window wider than the screen is cut to 2000 below the screen width; a narrow
                ' one is widened to 3495. The lower bound subtracts Shape1.Width even when the
                ' frame is hidden.
                lngLarguraMaxima = Screen6.Width - 2000
            ElseIf lngLarguraMaxima < 3495 - Me.Shape1.Width - 150 Then
                lngLarguraMaxima = 3495
            End If

            'As barras de progressso e cancelado.
            If parProgresso.BarraProgressoVisivel = True Then
                Me.pgbProgresso.Visible = True

                'Definindo a left da barra de progresso
                If Me.Shape1.Visible = True Then
                    ' The bar starts right of the image frame and ends 180 short of the computed
                    ' width; without the frame it starts at 60.
                    lngLeft_pgb = Me.Shape1.Width + 60
                    lngWidth_pgb = lngLarguraMaxima - Me.Shape1.Width - 60 - 180
                Else
                    lngWidth_pgb = lngLarguraMaxima - 180 - 30
                    lngLeft_pgb = 60
                End If

                ' Adds 60 of height below the bar; the frame and its two lines are then stretched
                ' to this final height so they span the window.
                lngAlturaJanela = lngAlturaJanela + 60

                'Ajustando a altura da imagem e da barra
                If Me.Shape1.Visible = True Then
                    Me.Shape1.Height = lngAlturaJanela
                    Me.Line2.Y2 = Me.Shape1.Height
                    Me.Line1.Y2 = Me.Shape1.Height

                End If

                'Ajustando as propriedades max e min da barra de progresso
                Me.pgbProgresso.Min = parProgresso.ValorMinimo
                Me.pgbProgresso.Max = parProgresso.ValorMaximo
                Me.pgbProgresso.Left = lngLeft_pgb
                Me.pgbProgresso.Width = lngWidth_pgb
            End If

            supFormHeight(Me, lngAlturaJanela)
            supFormWidth(Me, lngLarguraMaxima)

            If Me.Caption <> "" Then
                ' With a caption the window is recentered only when the centered position differs
                ' from the stored one, so a window the user moved stays put across updates of the
                ' same width; without a caption it is always recentered.
                If intLeftAnterior <> (Screen6.Width - Me.Width) / 2 Then
                    Me.Left = (Screen6.Width - Me.Width) / 2
                    intLeftAnterior = Me.Left
                End If
            Else
                Me.Left = (Screen6.Width - Me.Width) / 2
                intLeftAnterior = Me.Left
            End If

            ' The animation is vertically centered in the client area, 10 lower than exact center.
            Me.aniImagem.Top = (Me.ScaleHeight - Me.aniImagem.Height) / 2 + 10

            'Se o botão cancela estiver visivel
            If parProgresso.BotaoCancela = True Then
                ' The button sits 50 above the bottom, and the bar, when shown, sits 300 above the
                ' button's top.
                Me.cmdCancela.Top = Me.ScaleHeight - Me.cmdCancela.Height - 50
                If parProgresso.BarraProgressoVisivel = True Then
                    lngTop_aniImagem = (Me.cmdCancela.Top - 300)
                    Me.pgbProgresso.Top = lngTop_aniImagem
                End If

                'Caso  o botão cancela não esteja visível
            Else
                ' Without the button the bar goes 120 above the bottom; this runs whether or not
                ' the bar is visible.
                lngTop_aniImagem = (Me.ScaleHeight - Me.pgbProgresso.Height - 120)
                Me.pgbProgresso.Top = lngTop_aniImagem
            End If

            'Centralizando as labels
            For I = 1 To 4
                ' Each label is centered in the space right of the frame, or across the full width
                ' without it. A label wider than the window minus the frame width is pinned 150
                ' from the frame or from the left edge instead. Example: width 4000, frame 600 and
                ' label 2000 give Left = (4000 + 600 - 2000) / 2 - 40 = 1260.
                If Me.Shape1.Visible = True Then
                    If Me.lblMensagem(I).Width > Me.Width - Me.Shape1.Width Then
                        Me.lblMensagem(I).Left = Me.Shape1.Width + 150
                    Else
                        Me.lblMensagem(I).Left = (lngLarguraMaxima + Me.Shape1.Width - Me.lblMensagem(I).Width) / 2 - 40
                    End If
                Else
                    If Me.lblMensagem(I).Width > Me.Width - Me.Shape1.Width Then
                        Me.lblMensagem(I).Left = 150
                    Else
                        Me.lblMensagem(I).Left = (lngLarguraMaxima - Me.lblMensagem(I).Width) / 2 - 40
                    End If
                End If

            Next I

            'Centralizando botão cancela
            If Me.Shape1.Visible = True Then
                ' The button is centered by the same rule as the labels.
                Me.cmdCancela.Left = (lngLarguraMaxima + Me.Shape1.Width - Me.cmdCancela.Width) / 2 - 40
            Else
                Me.cmdCancela.Left = lngLarguraMaxima / 2 - Me.cmdCancela.Width / 2

            End If

        Catch ex As Exception
            ' Errors are handed to supTrataErro; when it returns True, Stop breaks into the
            ' debugger.
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Try
            If Me.glfCancelamento <> "" Then
                ' Any answer other than Yes leaves the flag unset and keeps the window open.
                If glbGenericas.EmiteQuestionamento(glfCancelamento, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
            End If

            'Liberando interface de usuario.
            glfCancelado = True

            'Esconde formulario
            Me.Hide()

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub


    Private Sub Form_KeyPress(ByRef KeyAscii As Short) Handles MyBase.KeyPress
        ' Setting Value to True on a command button fires its Click event, so Escape takes the
        ' same confirmation path as a click, and only while the button is visible.
        If KeyAscii = VBLibrary.VBRUN.KeyCodeConstants.vbKeyEscape And Me.cmdCancela.Visible = True Then Me.cmdCancela.Value = True
    End Sub

    '+----------------------------------------------------------------------------+
    '*  EVENTOS DO PROPRIO FORMULARIO OU CONTROLES ATREALDO A ESTE FORMULARIO     *
    '+----------------------------------------------------------------------------+



    Public Sub Form_Load() Handles MyBase.Load
        Try
            'Posiciona o formulario na posicao central do video
            Me.Left = (Screen6.Width - Me.Width) \ 2
            ' Integer division centers the form once on load; AjustaJanela recenters it
            ' horizontally after each resize.
            Me.Top = (Screen6.Height - Me.Height) \ 2

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

End Class
