' Wraps one frmMensagem form as a configurable message box: the caller sets Tipo, Mensagem, Titulo
' and, for the custom types, NomeBotao(1..3) in order, optionally calls RetornoFoco, and then
' calls MostraJanela. MostraJanela runs zzzAjusta, which picks the button captions and image flag
' from Tipo, sizes the custom buttons, computes the form width and height, wraps long text and
' positions the label and buttons before centering the form. The form reports the chosen button by
' assigning Click, which also unloads it. OcorreuErro is a shared flag that any step can raise;
' MostraJanela checks it before and after layout and cancels instead of showing. After the form
' returns, zzzReset clears names, sizes, type and flags for the next message.
Imports System.Runtime.InteropServices
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VisualBasic6_Support

<ProgId("dorsaBex.clsMensagem"), VB6ObjectAttribute("dorsaBex.clsMensagem")> _
Public Class clsMensagem

#Region "Declaracao de Constantes"

    ''' <summary>
    ''' Standard button height; zzzReset restores every button to it, and zzzAjusta places each
    ''' button's top this far plus 160 above the client bottom.
    ''' </summary>
    Private Const BOTAO_ALTURA As Short = 350

    ''' <summary>
    ''' Standard button width; the literal 1285 used in layout and in the custom-width rules is the
    ''' same value.
    ''' </summary>
    Private Const BOTAO_LARGURA As Short = 1285

#End Region

#Region "Declaracao de vaiaveis privadas"

    ''' <summary>
    ''' False whenever the message text has changed since the last layout; while Executando is true,
    ''' the Mensagem setter uses it to re-run zzzAjusta once per change.
    ''' </summary>
    Private glfAjustado As Boolean

    ''' <summary>
    ''' Last choice reported through the Click setter.
    ''' </summary>
    Private glfBotaoSelecionado As enumBotaoSelecionado

    ''' <summary>
    ''' Set by zzzIncluiImagem for the icon types; it selects the wrap thresholds (9660/8800 with
    ''' image, 10380/9700 without) and is cleared by zzzReset.
    ''' </summary>
    Private glfComImagem As Boolean

    ''' <summary>
    ''' True from the start of zzzAjusta until the form returns in MostraJanela, or until a reset or
    ''' cancel.
    ''' </summary>
    Private glfExecutando As Boolean

    ''' <summary>
    ''' The only form this instance drives; it is created in the constructor and released by
    ''' zzzCancela.
    ''' </summary>
    Private glfFormulario As frmMensagem

    Private glfGenericas As clsGenericas

    ''' <summary>
    ''' Common width shared by all custom buttons, computed by zzzAjustaLarguraBotaoPersonalizado
    ''' and used for the form width and the button Left values.
    ''' </summary>
    Private glfLarguraBotao As Integer

    ''' <summary>
    ''' Custom button names indexed 1 to 3; slot 0 is never used.
    ''' </summary>
    Private glfNomeBotao() As String

    ''' <summary>
    ''' Control handed to supVoltaCampo after the form closes, when glfRetornaFoco is set.
    ''' </summary>
    Private glfObjetoRetorno As Object

    ''' <summary>
    ''' Sticky error flag; it stays set until zzzReset, so one failure blocks later NomeBotao
    ''' assignments and makes MostraJanela cancel.
    ''' </summary>
    Private glfOcorreuErro As Boolean

    ''' <summary>
    ''' Number of buttons with captions, derived in zzzAjusta from the highest captioned button.
    ''' </summary>
    Private glfQuantidadeBotao As enumQuantidadeBotao

    Private glfRetornaFoco As Boolean

    Private glfTipo As enumTipoMensagem

#End Region

#Region "Constructor/Destructors"

    Public Sub New()

        ' The form must exist before Class_Initialize_VB6 and before any property that reads or
        ' writes its controls.
        glfFormulario = New frmMensagem()

        glfGenericas = New clsGenericas()

        Class_Initialize_VB6()

    End Sub

    Private Sub Class_Initialize_VB6()

        ' ReDim to upper bound 3 gives indices 0 to 3, so the 1-based names fit without offset.
        ReDim glfNomeBotao(3)

    End Sub

#End Region


#Region "Properties"


    ''' <summary>
    ''' The assigned value is ignored; any assignment only repaints the form.
    ''' </summary>
    Public WriteOnly Property Atualiza() As Boolean

        Set(ByVal Valor As Boolean)

            glfFormulario.Refresh()

        End Set

    End Property

    ''' <summary>
    ''' The form uses the setter to report the pressed button; storing the choice and then unloading
    ''' through FechaJanela ends the display that MostraJanela started.
    ''' </summary>
    Public Property Click() As enumBotaoSelecionado

        Get

            Return glfBotaoSelecionado

        End Get

        Set(ByVal Valor As enumBotaoSelecionado)

            glfBotaoSelecionado = Valor

            FechaJanela = True

        End Set

    End Property

    ''' <summary>
    ''' The setter is private, so only zzzAjusta and MostraJanela change this flag from inside the
    ''' class.
    ''' </summary>
    Public Property Executando() As Boolean

        Get

            Return glfExecutando

        End Get

        Private Set(ByVal value As Boolean)

            glfExecutando = value

        End Set

    End Property

    ''' <summary>
    ''' The value is ignored; any assignment unloads the form.
    ''' </summary>
    Public WriteOnly Property FechaJanela() As Boolean

        Set(ByVal Valor As Boolean)

            Unload6(glfFormulario)

        End Set

    End Property

    Public ReadOnly Property hWnd() As Integer

        Get

            Return glfFormulario.hWnd

        End Get

    End Property

    ''' <summary>
    ''' The setter compares against the current caption before truncating to 2000 characters. For
    ''' that reason a longer string never matches the stored text and always forces a new layout.
    ''' Identical text set twice while the form is running triggers zzzAjusta only the first time.
    ''' </summary>
    Public Property Mensagem() As String

        Get

            Return glfFormulario.lblMensagem.Caption

        End Get

        Set(ByVal Valor As String)

            If Valor <> glfFormulario.lblMensagem.Caption Then glfAjustado = False

            glfFormulario.lblMensagem.Caption = Left(Valor, 2000)

            glfFormulario.lblMensagem.Visible = True

            If glfExecutando And Not glfAjustado Then

                zzzAjusta()

                glfAjustado = True

            End If

        End Set

    End Property

    ''' <summary>
    ''' Default indexed property for the custom button names. It accepts only indexes 1 to 3, and a
    ''' name must be set for each lower index first. For example, assigning index 2 while index 1 is
    ''' empty sets OcorreuErro, shows the order message and stores nothing. An out-of-range Get
    ''' returns the default empty value after flagging the error.
    ''' </summary>
    Default Public Property NomeBotao(ByVal Indice As Short) As String

        Get

            If Indice < 1 Or Indice > 3 Then

                supMsgBox("O índice só pode assumir os valores de 1 a 3.", MsgBoxStyle.Exclamation, "")

                OcorreuErro = True

            Else

                NomeBotao = glfNomeBotao(Indice)

            End If

        End Get

        Set(ByVal Valor As String)

            If Indice < 1 Or Indice > 3 Then

                supMsgBox("O índice só pode assumir os valores de 1 a 3.", MsgBoxStyle.Exclamation, "")

                OcorreuErro = True

                Exit Property

            ElseIf Indice = 3 And (glfNomeBotao(1) = "" Or glfNomeBotao(2) = "") Then

                OcorreuErro = True

            ElseIf Indice = 2 And glfNomeBotao(1) = "" Then

                OcorreuErro = True

            End If

            ' This also catches an OcorreuErro raised earlier by any other step, so a pending
            ' error blocks every name assignment until zzzReset.
            If OcorreuErro Then

                supMsgBox("A ordem de inclusão de nomes de botão está inválida.", MsgBoxStyle.Exclamation, "")

                Exit Property

            End If

            glfNomeBotao(Indice) = Valor

        End Set

    End Property

    Public Property OcorreuErro() As Boolean

        Get

            Return glfOcorreuErro

        End Get

        Set(ByVal Valor As Boolean)

            glfOcorreuErro = Valor

        End Set

    End Property

    ''' <summary>
    ''' Each label line is taken as 195 units high; the Double quotient is converted to Short with
    ''' banker's rounding, so a height of 585 gives 3 lines.
    ''' </summary>
    Private ReadOnly Property QuantidadeLinhas() As Short

        Get

            Return glfFormulario.lblMensagem.Height / 195

        End Get

    End Property

    Public Property Tipo() As enumTipoMensagem

        Get

            Return glfTipo

        End Get

        Set(ByVal Valor As enumTipoMensagem)

            glfTipo = Valor

        End Set

    End Property

    ''' <summary>
    ''' The setter caps the caption at five eighths of the screen width (W/2 + W/8); a 16000-wide
    ''' screen gives a limit of 10000. When the text is wider, it keeps the shortest prefix whose
    ''' measured width reaches the limit and appends "...". If the loop leaves the caption empty,
    ''' the full text is used instead.
    ''' </summary>
    Public Property Titulo() As String

        Get

            Return glfFormulario.Caption

        End Get

        Set(ByVal Valor As String)

            Dim glfIndice As Integer

            If glfFormulario.TextWidth(Valor) > ((Screen6.Width / 2) + ((Screen6.Width / 4) / 2)) Then

                For glfIndice = 1 To Len6(Valor)
                    If glfFormulario.TextWidth(Mid(Valor, 1, glfIndice)) >= ((Screen6.Width / 2) + ((Screen6.Width / 4) / 2)) Then
                        glfFormulario.Caption = Mid(Valor, 1, glfIndice) & "..."
                        Exit For
                    End If
                Next

                If glfFormulario.Caption = "" Then

                    glfFormulario.Caption = Valor

                    Exit Property

                End If

            Else

                glfFormulario.Caption = Valor

            End If

        End Set

    End Property

    Public Property Visivel() As Boolean

        Get

            Return glfFormulario.Visible

        End Get

        Set(ByVal Valor As Boolean)

            glfFormulario.Visible = Valor

        End Set

    End Property


#End Region


#Region "Methods"

    ''' <summary>
    ''' This must run after the final Width and Height are set, because both offsets come from the
    ''' form's current size.
    ''' </summary>
    Private Sub Centraliza()

        glfFormulario.Top = (Screen6.Height - glfFormulario.Height) / 2

        glfFormulario.Left = (Screen6.Width - glfFormulario.Width) / 2

    End Sub

    ''' <summary>
    ''' Errors from earlier setters, such as a NomeBotao in the wrong order, cancel before any
    ''' layout. Errors raised during layout cancel after zzzAjusta. Only a clean layout shows the
    ''' form. After the form returns, Executando is cleared, focus goes back to the saved control,
    ''' and zzzReset prepares the instance for reuse.
    ''' </summary>
    Public Sub MostraJanela()

        Try

            If OcorreuErro Then

                zzzCancela()

                Exit Sub

            End If

            zzzAjusta()

            If OcorreuErro Then

                zzzCancela()

                Exit Sub

            End If

            ' The form receives this instance so it can report the chosen button through Click.
            glfFormulario.MostraJanela(Me)

            Executando = False

            If glfRetornaFoco Then supVoltaCampo(glfObjetoRetorno)

            zzzReset()

        Catch ex As System.Exception

            zzzTrataErro(Err)

        End Try

    End Sub

    ''' <summary>
    ''' Both arguments must be non-Nothing; parScreen is only checked, never stored. The target is
    ''' kept until zzzReset.
    ''' </summary>
    Public Sub RetornoFoco(ByVal parRetornoFoco As Object, ByVal parScreen As VB6Screen)

        If Not parRetornoFoco Is Nothing AndAlso Not parScreen Is Nothing Then

            glfRetornaFoco = True

            glfObjetoRetorno = parRetornoFoco

        End If

    End Sub

    ''' <summary>
    ''' Builds the whole layout in a fixed order: buttons from Tipo, button count, custom button
    ''' width, base form size, per-type offsets, widening for the label and the title, word wrapping
    ''' of very wide text, line-count adjustments, and finally button placement and centering.
    ''' </summary>
    Private Sub zzzAjusta()

        Dim glfAltura As Integer
        Dim glfGuardaSobra As String
        Dim glfLargura As Integer

        Try

            glfGuardaSobra = ""

            Executando = True

            ' Standard types fill captions through zzzIncluiBotao. The custom types take their
            ' names from glfNomeBotao through zzzAjustaNomeBotao. The icon types also mark
            ' glfComImagem.
            If Tipo = enumTipoMensagem.suOKCancela Then

                zzzIncluiBotao("OK,Cancelar")

            ElseIf Tipo = enumTipoMensagem.suSimNao Then

                zzzIncluiBotao("Sim,Não")

            ElseIf Tipo = enumTipoMensagem.suCritico Then

                zzzIncluiBotao("OK")

                zzzIncluiImagem(enumIconesPadrao.IcoCritico, False)

            ElseIf Tipo = enumTipoMensagem.suInformacao Then

                zzzIncluiBotao("OK")

                zzzIncluiImagem(enumIconesPadrao.IcoInformacao, False)

            ElseIf Tipo = enumTipoMensagem.suExclamacao Then

                zzzIncluiBotao("OK")

                zzzIncluiImagem(enumIconesPadrao.IcoExclamacao, False)

            ElseIf Tipo = enumTipoMensagem.suQuestionamento Then

                zzzIncluiBotao("OK")

                zzzIncluiImagem(enumIconesPadrao.IcoQuestionamento, False)

            ElseIf Tipo = enumTipoMensagem.suSimNaoCancela Then

                zzzIncluiBotao("Sim,Não,Cancelar")

            ElseIf Tipo = enumTipoMensagem.suSimNaoQuestionamento Then

                zzzIncluiBotao("Sim,Não")

                zzzIncluiImagem(enumIconesPadrao.IcoQuestionamento, False)

            ElseIf Tipo = enumTipoMensagem.suPersonalizado Then

                zzzAjustaNomeBotao()

            ElseIf Tipo = enumTipoMensagem.suCriticoPersonalizado Then

                zzzIncluiImagem(enumIconesPadrao.IcoCritico, True)

            ElseIf Tipo = enumTipoMensagem.suInformacaoPersonalizado Then

                zzzIncluiImagem(enumIconesPadrao.IcoInformacao, True)

            ElseIf Tipo = enumTipoMensagem.suExclamacaoPersonalizado Then

                zzzIncluiImagem(enumIconesPadrao.IcoExclamacao, True)

            ElseIf Tipo = enumTipoMensagem.suQuestionamentoPersonalizado Then

                zzzIncluiImagem(enumIconesPadrao.IcoQuestionamento, True)

            ElseIf Tipo = enumTipoMensagem.suOK Then

                zzzIncluiBotao("OK")

            Else

                ' A Tipo outside these branches sets the error flag, so MostraJanela cancels
                ' instead of showing the form.
                OcorreuErro = True

                Exit Sub

            End If

            ' The count comes from the highest captioned button, which relies on names filling
            ' buttons 1, 2 and 3 in that order.
            If glfFormulario.cmdBotao(3).Caption <> "" Then

                glfQuantidadeBotao = enumQuantidadeBotao.Tres

            ElseIf glfFormulario.cmdBotao(2).Caption <> "" Then

                glfQuantidadeBotao = enumQuantidadeBotao.Dois

            ElseIf glfFormulario.cmdBotao(1).Caption <> "" Then

                glfQuantidadeBotao = enumQuantidadeBotao.Um

            End If

            ' The custom width must be known before the base width below, which multiplies
            ' glfLarguraBotao.
            If zzzPersonalizado() Then zzzAjustaLarguraBotaoPersonalizado()

            If OcorreuErro Then Exit Sub

            ' Standard layouts use fixed widths: 4530 for three buttons and 3065 for two. Custom
            ' layouts use the button width times the count plus 800 for one button or 700 for two
            ' or three; two custom buttons of 1500 give 3700. Other combinations fall back to 1701
            ' by 1375.
            If glfQuantidadeBotao = enumQuantidadeBotao.Tres And Not zzzPersonalizado() Then

                glfLargura = 4530

                glfAltura = 1350

            ElseIf glfQuantidadeBotao = enumQuantidadeBotao.Dois And Not zzzPersonalizado() Then

                glfLargura = 3065

                glfAltura = 1350

            ElseIf glfQuantidadeBotao = enumQuantidadeBotao.Um And zzzPersonalizado() Then

                glfLargura = glfLarguraBotao + 800

                glfAltura = 1350

            ElseIf glfQuantidadeBotao = enumQuantidadeBotao.Dois And zzzPersonalizado() Then

                glfLargura = (2 * glfLarguraBotao) + 700

                glfAltura = 1350

            ElseIf glfQuantidadeBotao = enumQuantidadeBotao.Tres And zzzPersonalizado() Then

                glfLargura = (3 * glfLarguraBotao) + 700

                glfAltura = 1350

            Else

                glfLargura = 1701

                glfAltura = 1375

            End If

            ' A non-blank message starts at 200,200; the per-type offsets below are applied
            ' relative to this position.
            If Trim(glfFormulario.lblMensagem.Caption) <> "" Then

                glfFormulario.lblMensagem.Top = 200

                glfFormulario.lblMensagem.Left = 200

            End If

            ' Every type gets 120 extra height. Icon types add 290 more and move the label to 935
            ' to leave room for the image; the question yes/no type adds 315. Plain OK removes 55.
            glfAltura = glfAltura + 120

            If Tipo = enumTipoMensagem.suCritico Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suInformacao Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suExclamacao Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suQuestionamento Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suSimNaoCancela Then

                glfFormulario.lblMensagem.Left = 120

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suSimNaoQuestionamento Then

                glfAltura = glfAltura + 315

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suOKCancela Then

                glfAltura = glfAltura + 30

                glfFormulario.lblMensagem.Left = glfFormulario.lblMensagem.Left + 30

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top - 30

            ElseIf Tipo = enumTipoMensagem.suSimNao Then

                glfAltura = glfAltura + 30

                glfFormulario.lblMensagem.Left = glfFormulario.lblMensagem.Left + 30

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top - 30

            ElseIf Tipo = enumTipoMensagem.suPersonalizado Then

                glfAltura = glfAltura + 30

                glfFormulario.lblMensagem.Left = glfFormulario.lblMensagem.Left + 30

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top - 30

            ElseIf Tipo = enumTipoMensagem.suCriticoPersonalizado Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suExclamacaoPersonalizado Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suInformacaoPersonalizado Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suQuestionamentoPersonalizado Then

                glfAltura = glfAltura + 290

                glfFormulario.lblMensagem.Left = 935

                glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top + 100

            ElseIf Tipo = enumTipoMensagem.suOK Then

                glfAltura = glfAltura - 55

            End If

            ' The form widens so the label's right edge plus a 195 margin fits; for example, a
            ' label at 935 with width 5000 gives 6130 when that exceeds the current width.
            If glfFormulario.lblMensagem.Left + glfFormulario.lblMensagem.Width + 20 > glfLargura Then

                glfLargura = glfFormulario.lblMensagem.Left + glfFormulario.lblMensagem.Width + 195

            End If

            ' lblMedida autosizes to the title so its measured width can widen the form. The
            ' margin is larger (900 instead of 650) when zzzBordaDiferente reports a taller frame.
            glfFormulario.lblMedida.AutoSize = True

            glfFormulario.lblMedida.Caption = glfFormulario.Caption

            If glfFormulario.lblMedida.Width + 600 > glfLargura Then

                If zzzBordaDiferente() Then

                    glfLargura = glfFormulario.lblMedida.Width + 900

                Else

                    glfLargura = glfFormulario.lblMedida.Width + 650

                End If

            End If

            ' Very wide text is re-wrapped to five eighths of the screen width, capped at 8800
            ' with an image or 9700 without. The form width then becomes the wrapped label's right
            ' edge plus 180.
            If (glfFormulario.lblMensagem.Width > 9660 And glfComImagem) Or (glfFormulario.lblMensagem.Width > 10380 And Not glfComImagem) Then

                glfGuardaSobra = glfFormulario.lblMensagem.Caption

                glfFormulario.lblMensagem.Caption = ""

                glfLargura = Screen6.Width / 2 + ((Screen6.Width / 4) / 2)

                If glfComImagem Then

                    If glfLargura > 8800 Then glfLargura = 8800

                Else

                    If glfLargura > 9700 Then glfLargura = 9700

                End If

                ' A wrap failure has already flagged the error through zzzTrataErro; setting it
                ' again here stops layout so MostraJanela cancels.
                If Not zzzWordWrapString(glfGuardaSobra, glfGuardaSobra, glfLargura) Then

                    OcorreuErro = True

                    Exit Sub

                End If

                glfFormulario.lblMensagem.Caption = glfGuardaSobra

                If glfLargura >= (glfFormulario.lblMensagem.Width + glfFormulario.lblMensagem.Left) Then

                    glfLargura = glfFormulario.lblMensagem.Width + glfFormulario.lblMensagem.Left + 180

                ElseIf glfLargura < (glfFormulario.lblMensagem.Width + glfFormulario.lblMensagem.Left) Then

                    glfLargura = glfFormulario.lblMensagem.Width + glfFormulario.lblMensagem.Left + 180

                End If


            End If

            ' Multi-line text moves up 70 for two lines and 130 for three or more.
            If QuantidadeLinhas > 1 Then

                If QuantidadeLinhas = 2 Then

                    glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top - 70

                Else

                    glfFormulario.lblMensagem.Top = glfFormulario.lblMensagem.Top - 130

                End If

            End If

            ' From the third line on, the height grows by 195 per line beyond three plus 100; 3
            ' lines add 100, and 5 lines add 2*195+100 = 490.
            If QuantidadeLinhas > 2 Then

                glfAltura = glfAltura + ((QuantidadeLinhas - 3) * 195 + 100)

            End If

            glfFormulario.Width = glfLargura

            ' A height taller than the screen is cut to the screen height minus 1000.
            If glfAltura > Screen6.Height Then

                glfAltura = Screen6.Height - 1000

            End If

            ' The buttons are positioned from ScaleHeight, so the height must be applied first;
            ' each button's bottom then sits 160 above the client bottom.
            supFormHeight(glfFormulario, glfAltura)

            glfFormulario.cmdBotao(1).Top = glfFormulario.ScaleHeight - BOTAO_ALTURA - 160

            glfFormulario.cmdBotao(2).Top = glfFormulario.ScaleHeight - BOTAO_ALTURA - 160

            glfFormulario.cmdBotao(3).Top = glfFormulario.ScaleHeight - BOTAO_ALTURA - 160

            ' Three standard buttons start at 200 and step 1385 (1285 width plus a 100 gap). Three
            ' custom buttons center the middle one and place the others one button width plus 100
            ' to each side.
            If glfQuantidadeBotao = enumQuantidadeBotao.Tres Then

                If Tipo = enumTipoMensagem.suSimNaoCancela Then

                    glfFormulario.cmdBotao(1).Left = 200

                    glfFormulario.cmdBotao(2).Left = glfFormulario.cmdBotao(1).Left + 1285 + 100

                    glfFormulario.cmdBotao(3).Left = glfFormulario.cmdBotao(2).Left + 1285 + 100

                ElseIf zzzPersonalizado() Then

                    glfFormulario.cmdBotao(2).Left = (glfFormulario.ScaleWidth / 2) - (glfLarguraBotao / 2)

                    glfFormulario.cmdBotao(1).Left = glfFormulario.cmdBotao(2).Left - (glfLarguraBotao + 100)

                    glfFormulario.cmdBotao(3).Left = glfFormulario.cmdBotao(2).Left + glfLarguraBotao + 100

                End If

            ElseIf glfQuantidadeBotao = enumQuantidadeBotao.Dois Then

                If Not zzzPersonalizado() Then

                    ' The offset 1325 is 1285 plus 40, so the first standard button ends 40 left
                    ' of center and the second starts 50 right of it.
                    glfFormulario.cmdBotao(1).Left = (glfFormulario.ScaleWidth / 2) - CSng(1325)

                    glfFormulario.cmdBotao(2).Left = (glfFormulario.ScaleWidth / 2) + CSng(50)

                Else

                    glfFormulario.cmdBotao(1).Left = (glfFormulario.ScaleWidth / 2) - (glfLarguraBotao + 40)

                    glfFormulario.cmdBotao(2).Left = (glfFormulario.ScaleWidth / 2) + 40

                End If

            Else

                If Not zzzPersonalizado() Then

                    ' A single standard button is centered, nudged 10 right for the exclamation,
                    ' critical and information types and 5 for the question type.
                    If Tipo = enumTipoMensagem.suExclamacao Or Tipo = enumTipoMensagem.suCritico Or Tipo = enumTipoMensagem.suInformacao Then

                        glfFormulario.cmdBotao(1).Left = (glfFormulario.ScaleWidth - 1285) / 2 + 10

                    ElseIf Tipo = enumTipoMensagem.suQuestionamento Then

                        glfFormulario.cmdBotao(1).Left = (glfFormulario.ScaleWidth - 1285) / 2 + 5

                    Else

                        glfFormulario.cmdBotao(1).Left = (glfFormulario.ScaleWidth - 1285) / 2

                    End If

                Else

                    glfFormulario.cmdBotao(1).Left = (glfFormulario.ScaleWidth / 2) - (glfLarguraBotao / 2)

                End If

            End If

            Centraliza()

        Catch ex As System.Exception

            zzzTrataErro(Err)

        End Try

    End Sub

    ''' <summary>
    ''' For custom buttons: if every caption is under 7 characters, the standard 1285 is kept. Any
    ''' caption measuring over 2600 raises the error. With two or three buttons, if every caption
    ''' plus 200 is under 1285, the standard width stays. Otherwise each width is its text width
    ''' plus 400, and all buttons take the widest; text widths 1000 and 1300 give 1400 and 1700, so
    ''' both become 1700.
    ''' </summary>
    Private Sub zzzAjustaLarguraBotaoPersonalizado()

        Try

            If glfQuantidadeBotao = enumQuantidadeBotao.Um Then

                If Len6(glfFormulario.cmdBotao(1).Caption) < 7 Then

                    glfLarguraBotao = 1285

                    Exit Sub

                End If

                If glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) > 2600 Then

                    supMsgBox("A largura do botão não pode ser maior que o permitido.", MsgBoxStyle.Information, "")

                    OcorreuErro = True

                    Exit Sub

                End If

                ' A single button with 7 or more characters gets its text width plus 400 even when
                ' that is narrower than 1285, because this path has no minimum-width check.
                glfFormulario.cmdBotao(1).Width = glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) + 400

                glfLarguraBotao = glfFormulario.cmdBotao(1).Width

            ElseIf glfQuantidadeBotao = enumQuantidadeBotao.Dois Then

                If Len6(glfFormulario.cmdBotao(1).Caption) < 7 And Len6(glfFormulario.cmdBotao(2).Caption) < 7 Then

                    glfLarguraBotao = 1285

                    Exit Sub

                End If

                If glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) > 2600 Or glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) > 2600 Then

                    supMsgBox("A largura do botão não pode ser maior que o permitido.", MsgBoxStyle.Information, "")

                    OcorreuErro = True

                    Exit Sub

                End If

                If (glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) + 200 < 1285) And (glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) + 200 < 1285) Then

                    glfLarguraBotao = 1285

                    Exit Sub

                End If


                glfFormulario.cmdBotao(1).Width = glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) + 400

                glfLarguraBotao = glfFormulario.cmdBotao(1).Width

                If (glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) + 400) > glfFormulario.cmdBotao(1).Width Then

                    glfFormulario.cmdBotao(2).Width = glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) + 400

                    glfFormulario.cmdBotao(1).Width = glfFormulario.cmdBotao(2).Width

                    glfLarguraBotao = glfFormulario.cmdBotao(2).Width

                Else

                    glfFormulario.cmdBotao(2).Width = glfLarguraBotao

                End If

            ElseIf glfQuantidadeBotao = enumQuantidadeBotao.Tres Then

                If Len6(glfFormulario.cmdBotao(1).Caption) < 7 And Len6(glfFormulario.cmdBotao(2).Caption) < 7 And Len6(glfFormulario.cmdBotao(3).Caption) < 7 Then

                    glfLarguraBotao = 1285

                    Exit Sub

                End If

                If glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) > 2600 Or glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) > 2600 Or glfFormulario.TextWidth(glfFormulario.cmdBotao(3).Caption) > 2600 Then

                    supMsgBox("A largura do botão não pode ser maior que o permitido.", MsgBoxStyle.Information, "")

                    glfLarguraBotao = 1285

                    OcorreuErro = True

                    Exit Sub

                End If

                If (glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) + 200 < 1285) And (glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) + 200 < 1285) And (glfFormulario.TextWidth(glfFormulario.cmdBotao(3).Caption) + 200 < 1285) Then

                    glfLarguraBotao = 1285

                    Exit Sub

                End If

                glfFormulario.cmdBotao(1).Width = glfFormulario.TextWidth(glfFormulario.cmdBotao(1).Caption) + 400

                glfLarguraBotao = glfFormulario.cmdBotao(1).Width

                ' Each later button is compared with the running maximum in glfLarguraBotao; when
                ' it is wider, every earlier button is resized to match.
                If (glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) + 400) > glfFormulario.cmdBotao(1).Width Then

                    glfFormulario.cmdBotao(2).Width = glfFormulario.TextWidth(glfFormulario.cmdBotao(2).Caption) + 400

                    glfFormulario.cmdBotao(1).Width = glfFormulario.cmdBotao(2).Width

                    glfLarguraBotao = glfFormulario.cmdBotao(2).Width

                Else

                    glfFormulario.cmdBotao(2).Width = glfLarguraBotao

                End If

                If (glfFormulario.TextWidth(glfFormulario.cmdBotao(3).Caption) + 400) > glfLarguraBotao Then

                    glfFormulario.cmdBotao(3).Width = glfFormulario.TextWidth(glfFormulario.cmdBotao(3).Caption) + 400

                    glfFormulario.cmdBotao(2).Width = glfFormulario.cmdBotao(3).Width

                    glfFormulario.cmdBotao(1).Width = glfFormulario.cmdBotao(3).Width

                    glfLarguraBotao = glfFormulario.cmdBotao(3).Width

                Else

                    glfFormulario.cmdBotao(3).Width = glfLarguraBotao

                End If

            End If


        Catch ex As System.Exception

            zzzTrataErro(Err)

        End Try

    End Sub

    ''' <summary>
    ''' The highest non-empty name decides how many buttons appear. With no names set, only button 1
    ''' is shown, with an empty caption.
    ''' </summary>
    Private Sub zzzAjustaNomeBotao()

        Try

            If glfNomeBotao(3) <> "" Then

                glfFormulario.cmdBotao(1).Visible = True

                glfFormulario.cmdBotao(1).Caption = glfNomeBotao(1)

                glfFormulario.cmdBotao(2).Visible = True

                glfFormulario.cmdBotao(2).Caption = glfNomeBotao(2)

                glfFormulario.cmdBotao(3).Visible = True

                glfFormulario.cmdBotao(3).Caption = glfNomeBotao(3)

            ElseIf glfNomeBotao(2) <> "" Then

                glfFormulario.cmdBotao(1).Visible = True

                glfFormulario.cmdBotao(1).Caption = glfNomeBotao(1)

                glfFormulario.cmdBotao(2).Visible = True

                glfFormulario.cmdBotao(2).Caption = glfNomeBotao(2)

            Else

                glfFormulario.cmdBotao(1).Visible = True

                glfFormulario.cmdBotao(1).Caption = glfNomeBotao(1)

            End If

        Catch ex As System.Exception

            zzzTrataErro(Err)

        End Try

    End Sub

    ''' <summary>
    ''' After the reset the form reference is dropped; the form is created only in the constructor.
    ''' </summary>
    Private Sub zzzCancela()

        zzzReset()

        glfExecutando = False

        glfFormulario = Nothing

    End Sub

    ''' <summary>
    ''' Compares the outer height with the client height: a frame and title area taller than 405
    ''' counts as a different border.
    ''' </summary>
    Private Function zzzBordaDiferente() As Boolean

        Return (glfFormulario.Height - glfFormulario.ScaleHeight > 405)

    End Function

    ''' <summary>
    ''' Comma-separated names map to buttons in order, so Split6 index 0 goes to button 1; a string
    ''' without commas goes straight to button 1.
    ''' </summary>
    Private Sub zzzIncluiBotao(ByVal parNomeBotao As String)

        Dim glfArrayBotao() As String
        Dim glfIndice As Integer

        Try

            glfArrayBotao = Split6(parNomeBotao, ",", -1, CompareMethod.Binary)

            If UBound6(glfArrayBotao, 1) > 0 Then

                For glfIndice = 1 To UBound6(glfArrayBotao, 1) + 1

                    glfFormulario.cmdBotao(glfIndice).Caption = glfArrayBotao(glfIndice - 1)

                    glfFormulario.cmdBotao(glfIndice).Visible = True

                Next

            Else

                glfFormulario.cmdBotao(1).Caption = parNomeBotao

                glfFormulario.cmdBotao(1).Visible = True

            End If

        Catch ex As System.Exception

            zzzTrataErro(Err)

        End Try

    End Sub

    Private Sub zzzIncluiImagem(ByVal parIcone As enumIconesPadrao, ByVal parPersonalizado As Boolean)

        Try

            ' For the custom icon types, the names set through NomeBotao become the button
            ' captions.
            If parPersonalizado Then zzzAjustaNomeBotao()

            glfComImagem = True

        Catch ex As System.Exception

            zzzTrataErro(Err)

        End Try

    End Sub

    ''' <summary>
    ''' True for the five custom types, whose captions come from NomeBotao and whose button width is
    ''' computed.
    ''' </summary>
    Private Function zzzPersonalizado() As Boolean

        If Tipo = enumTipoMensagem.suInformacaoPersonalizado Then

            Return True

        ElseIf Tipo = enumTipoMensagem.suQuestionamentoPersonalizado Then

            Return True

        ElseIf Tipo = enumTipoMensagem.suExclamacaoPersonalizado Then

            Return True

        ElseIf Tipo = enumTipoMensagem.suCriticoPersonalizado Then

            Return True

        ElseIf Tipo = enumTipoMensagem.suPersonalizado Then

            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Restores per-message state: names, focus target, label width, standard button sizes, image
    ''' flag, one-button count, type and flags. This lets the instance show another message.
    ''' </summary>
    Private Sub zzzReset()

        Try

            glfObjetoRetorno = Nothing
            glfRetornaFoco = False

            glfNomeBotao(1) = ""

            glfNomeBotao(2) = ""

            glfNomeBotao(3) = ""

            glfFormulario.lblMensagem.Width = 0

            glfFormulario.cmdBotao(1).Width = BOTAO_LARGURA

            glfFormulario.cmdBotao(1).Height = BOTAO_ALTURA

            glfFormulario.cmdBotao(2).Width = BOTAO_LARGURA

            glfFormulario.cmdBotao(2).Height = BOTAO_ALTURA

            glfFormulario.cmdBotao(3).Width = BOTAO_LARGURA

            glfFormulario.cmdBotao(3).Height = BOTAO_ALTURA

            glfComImagem = False

            glfQuantidadeBotao = enumQuantidadeBotao.Um

            ' Nothing assigns the enum's zero value to the type.
            glfTipo = Nothing

            glfExecutando = False

            OcorreuErro = False

        Catch ex As System.Exception

            zzzTrataErro(Err)

        End Try

    End Sub

    ''' <summary>
    ''' The flag is set before delegating, so callers that test OcorreuErro after a failed step see
    ''' the error.
    ''' </summary>
    Private Sub zzzTrataErro(ByVal parErr As ErrObject)

        OcorreuErro = True

        supTrataErro(parErr, "")

    End Sub

    ''' <summary>
    ''' Greedy word wrap that uses the form's measured text widths. Words split on single spaces are
    ''' added to a line until the next word would pass parTamanho; then the line is stored and a new
    ''' one begins. If the first word of a line is itself too wide, it is cut at the first prefix
    ''' that reaches the limit, and the rest carries into the next line. Stored lines are joined
    ''' with vbCrLf. Returns False after flagging the error on any exception.
    ''' </summary>
    Private Function zzzWordWrapString(ByVal parString As String, ByRef parStringRetorno As String, ByVal parTamanho As Integer) As Boolean

        Dim glfArray() As String
        Dim glfArrayWordWrap() As String
        Dim glfContador As Integer
        Dim glfEspaco As Integer
        Dim glfEspacoSobra As String = ""
        Dim glfStringUnir As String = ""
        Dim glfTamanhoLinha As Integer

        Try

            ' Each ReDim Preserve adds a slot, and the line is written to the slot before the new
            ' last one, so the last slot always stays empty; the join loop below skips it.
            ReDim glfArrayWordWrap(0)

            glfArray = Split6(parString, " ", -1, CompareMethod.Binary)

            For glfContador = 0 To UBound6(glfArray, 1)

                ' Words are rejoined with a single space, with none after the last word.
                glfStringUnir = glfStringUnir & glfArray(glfContador) & If(glfContador = UBound6(glfArray, 1), "", " ")

                If UBound6(glfArray, 1) = glfContador Then

                    If Trim(glfStringUnir) = "" Then Exit For

                    ReDim Preserve glfArrayWordWrap(UBound6(glfArrayWordWrap, 1) + 1)

                    ' The last line is stored; a split word's remainder is already in glfStringUnir.
                    glfArrayWordWrap(UBound6(glfArrayWordWrap, 1) - 1) = glfStringUnir

                    Exit For

                End If

                ' The running width sums word widths only, without the spaces between them.
                glfTamanhoLinha = glfTamanhoLinha + glfFormulario.TextWidth(glfArray(glfContador))

                ' Looks ahead at the next word; this index is valid because the last word exits
                ' above. Example: limit 8800, running width 8000, next word 1000 gives 9000, so
                ' the line breaks before that word.
                If (glfTamanhoLinha + glfFormulario.TextWidth(glfArray(glfContador + 1))) > parTamanho Or glfTamanhoLinha > parTamanho Then

                    ReDim Preserve glfArrayWordWrap(UBound6(glfArrayWordWrap, 1) + 1)

                    ' Mid up to the first space isolates the line's first word; if that alone
                    ' exceeds the limit, the line is cut character by character.
                    If glfFormulario.TextWidth(Mid(glfStringUnir, 1, InStr(glfStringUnir, " "))) > parTamanho Then

                        For glfEspaco = 1 To Len6(glfStringUnir)

                            If glfFormulario.TextWidth(Mid(glfStringUnir, 1, glfEspaco)) >= parTamanho Then

                                glfArrayWordWrap(UBound6(glfArrayWordWrap, 1) - 1) = Mid(glfStringUnir, 1, glfEspaco)

                                glfEspacoSobra = Mid(glfStringUnir, glfEspaco + 1, Len6(glfStringUnir)) & " "

                                Exit For

                            End If

                        Next

                    Else

                        glfArrayWordWrap(UBound6(glfArrayWordWrap, 1) - 1) = glfStringUnir

                    End If

                    ' The next line starts with the carried remainder, empty when nothing was cut,
                    ' and its measured width.
                    glfStringUnir = glfEspacoSobra

                    glfTamanhoLinha = glfFormulario.TextWidth(Trim(glfEspacoSobra))

                    glfEspacoSobra = ""

                End If

            Next

            glfStringUnir = ""

            ' Non-empty lines are joined with vbCrLf except after the final slot. When an empty
            ' slot follows a line break, the trailing LF is dropped here and the leftover CR is
            ' removed below, so the result never ends with a line break.
            For glfContador = 0 To UBound6(glfArrayWordWrap, 1)

                If glfArrayWordWrap(glfContador) <> "" Then

                    glfStringUnir = glfStringUnir & glfArrayWordWrap(glfContador) & If(glfContador <> UBound6(glfArrayWordWrap, 1), vbCrLf, "")

                ElseIf Mid(glfStringUnir, Len6(glfStringUnir) - 1, 2) = vbCrLf Then

                    glfStringUnir = Mid(glfStringUnir, 1, Len6(glfStringUnir) - 1)

                End If

            Next

            ' An empty result makes Mid and Asc throw here, which sends the function to the error
            ' path, so it returns False.
            If Asc(Mid(glfStringUnir, Len6(glfStringUnir))) = 13 Then

                glfStringUnir = Mid(glfStringUnir, 1, Len6(glfStringUnir) - 1)

            End If

            parStringRetorno = glfStringUnir

            Return True

        Catch ex As System.Exception

            zzzTrataErro(Err)

            Return False

        End Try

    End Function

#End Region

End Class
