' Asks for authorization before a restricted option proceeds, either by a token checked against a
' hash shown to the user or by a user and password validated through a remote call.
' VerificaAutorizacao fills the private fields of a new controller, opens it modally and returns
' glfConfirmou. Only cmdConfirma_Click sets glfConfirmou, after validation and, when a user is
' logged in, after a successful log entry. Form_Load builds the hash from serial number, option
' and button and picks the visible panel. Form_Paint uses a Form.Tag marker to set the initial
' focus once.
Option Explicit On

Imports PrilaLio
Imports VBLibrary
Imports VisualBasic6_Support

Public Class clrToken
    Inherits SUControlador


    Private glfBotao As String = ""
    Private glfCaption As String = ""
    Private glfConfirmou As Boolean
    Private glfModoSenha As Boolean
    Private glfNumeroSerie As String = ""
    Private glfOpcao As String = ""
    ''' <summary>
    ''' Counts failed online validations in password mode; the third failure closes the window
    ''' unconfirmed.
    ''' </summary>
    Private glfTentativas As Short


    Public Shared Function VerificaAutorizacao(parMenu As Object, parBotao As String, parNumeroSerie As String, parModoSenha As Boolean) As Boolean

        Dim oFrm As clrToken

        Try

            oFrm = supInicializaFormModal(Of frmToken, clrToken)()

            ' A menu object supplies its Caption and its Tag as option code; any other value
            ' becomes the option code with an empty caption.
            If VB6VariantMethods.IsObject6(parMenu) Then

                oFrm.glfCaption = parMenu.Caption
                oFrm.glfOpcao = parMenu.Tag

            Else

                oFrm.glfCaption = ""
                oFrm.glfOpcao = CStr(parMenu)

            End If

            oFrm.glfBotao = parBotao
            oFrm.glfNumeroSerie = parNumeroSerie

            ' An empty serial falls back to glbNumeroSerieCopia, so the hash is always built from
            ' some serial value.
            If oFrm.glfNumeroSerie = "" Then oFrm.glfNumeroSerie = glbNumeroSerieCopia

            oFrm.glfModoSenha = parModoSenha

            ' Reset before opening, so closing by Cancela or the window frame returns False.
            oFrm.glfConfirmou = False
            oFrm.glfTentativas = 0

            supAbreFormModal(oFrm, "", True)

            VerificaAutorizacao = oFrm.glfConfirmou

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
            ' Any error during setup or display denies authorization.
            VerificaAutorizacao = False
        End Try

    End Function


    Public Sub cmdCancela_Click()

        supFechaForm(Form)

    End Sub


    Public Sub cmdCola_Click()

        Dim sTexto As String = ""

        Try

            sTexto = VB6Methods.Clipboard6.GetText(1)

            ' Pastes only numeric clipboard text no longer than the Mask string; with a mask of 8
            ' characters, "1234" is pasted but "123456789" and "12a4" are ignored.
            If VB6Methods.IsNumeric6(sTexto) And VB6Methods.Len6(sTexto) <= VB6Methods.Len6(mskToken.Mask) Then mskToken.Text = sTexto

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    Public Sub cmdConfirma_Click()

        Dim oRotinas As New suInterop.Rotinas
        Dim sRet As String = ""

        Try

            ' The visible panel decides the mode: token panel means token mode, otherwise user and
            ' password mode.
            If picToken.Visible Then

                If Not supCampoPreenchido(mskToken) Then Exit Sub

            Else

                If Not supCampoPreenchido(mskUsuario) Then Exit Sub
                If Not supCampoPreenchido(mskSenha) Then Exit Sub

            End If

            If picToken.Visible Then

                ' The token is checked against the plain source text kept in txtHash.Tag, wrapped
                ' in brackets, not against the displayed hash.
                If Not oRotinas.ValidaToken(mskToken.Text, "[" & txtHash.Tag & "]") Then

                    supSMsgBox("O token informado é inválido.", vbExclamation)
                    Exit Sub

                End If

            Else

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                ' An empty response is treated as a failed validation, whether from the network or
                ' from the credentials.
                sRet = oRotinas.DownloadString("https://token.exemplo.example/api/Token/GetCurrentTime", mskUsuario.Text, mskSenha.Text, "EXEMPLO", supRetornaProxy(), supRetornaProxyUsuario(), supRetornaProxySenha())

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                If sRet = "" Then

                    supSMsgBox("Não foi possível efetuar a validação. Verifique se existe conexão com a internet e se o usuários e senha estão corretos.", vbExclamation)

                    glfTentativas += 1
                    If glfTentativas >= 3 Then supFechaForm(Form)

                    Exit Sub

                End If

            End If

            ' The restricted access is logged only when a user code is set; if writing the log
            ' fails, confirmation is abandoned and the window stays open.
            If glbCdUsuario <> 0 Then

                sRet = "Tipo de serviço: Acesso a funcionalidade restrita" & vbCrLf
                sRet = sRet & "Token: " & mskToken.Text

                ' The log key joins the option code and menu caption with a § separator after a
                ' system marker.
                If Not supLogAtualizacao("<SISTEMA>" & glfOpcao & "§" & glfCaption, sRet) Then Exit Sub

            End If

            glfConfirmou = True

            supFechaForm(Form)

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    Public Sub cmdCopia_Click()

        Try

            VB6Methods.Clipboard6.Clear()
            VB6Methods.Clipboard6.SetText(txtHash.Text, 1)

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    ''' <summary>
    ''' Switches from password mode to token mode; the button hides itself, so the switch happens
    ''' only once.
    ''' </summary>
    Public Sub cmdToken_Click()

        picSenha.Visible = False
        picToken.Visible = True

        cmdToken.Visible = False

    End Sub


    Public Sub Form_Load()

        Try

            supCentralizaForm(Form)
            supAtribuiIcone(Form)

            ' The Tag keeps the source text, e.g. serial 123, option OPC and button BTN give
            ' "123;OPC;BTN"; the Text shows its digest for the user to copy.
            txtHash.Tag = String.Concat(glfNumeroSerie, ";", glfOpcao, ";", glfBotao)
            txtHash.Text = supCriptografaMD5(txtHash.Tag, "HashKey")

            ' On desktop the password panel is moved over the token panel so both modes occupy the
            ' same place.
            If supAmbienteDesktop() Then picSenha.Move(picToken.Left, picToken.Top)

            If Not supAmbienteDesktop() Then

                cmdToken.Text = "Token"
                cmdConfirma.Text = "Confirma"
                cmdCancela.Text = "Cancela"

            End If

            ' Password mode starts with the password panel and offers the button to switch to
            ' token mode.
            If glfModoSenha Then

                picSenha.Visible = True
                picToken.Visible = False

                cmdToken.Visible = True

            End If

            ' Marker read by Form_Paint so the initial focus is set only on the first paint.
            Form.Tag = "#PRIMEIRAVEZ#"

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    Public Sub Form_Paint()

        Try

            If Form.Tag = "#PRIMEIRAVEZ#" Then

                Form.Tag = ""

                ' Token mode focuses the hash so it can be copied; password mode focuses the user
                ' field.
                supVoltaCampo(If(picToken.Visible, CType(txtHash, Object), CType(mskUsuario, Object)))

            End If

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    Public Sub Form_Resize()

        ' Layout errors are ignored so a resize never interrupts the window.
        On Error Resume Next

        If supAmbienteDesktop() Then

            picMensagem.Top = 0
            picMensagem.Left = 0

            picMensagem.Width = Form.ScaleWidth

        End If

    End Sub


    ''' <summary>
    ''' Selecting the whole hash on focus lets the user copy it in one step.
    ''' </summary>
    Public Sub txtHash_GotFocus()

        supSelecionaCampo(txtHash)

    End Sub


    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub


#Region "Controles LannoLia"

    Public WithEvents cmdCancela As ISUCommandButton
    Public WithEvents cmdCola As ISUCommandButton
    Public WithEvents mskToken As ISUMask
    Public WithEvents cmdConfirma As ISUCommandButton
    Public WithEvents picToken As ISUPictureBox
    Public WithEvents mskUsuario As ISUMask
    Public WithEvents mskSenha As ISUMask
    Public WithEvents txtHash As ISUMask
    Public WithEvents cmdCopia As ISUCommandButton
    Public WithEvents cmdToken As ISUCommandButton
    Public WithEvents picSenha As ISUPictureBox
    Public WithEvents picMensagem As ISUPictureBox

#End Region


End Class
