Imports PrilaLio

''' <summary>
''' Login dialog (frmSenha). A user passes through clsAutenticacao; on success supOKSenha sets up the session and
''' glbInformouSenha becomes nonzero. An expired password enables "Nova Senha", and the next try stores the new one.
''' "Lembrar-me" keeps the last user name in the settings.
''' </summary>
Public Class clrSenha
    Inherits SUControlador

    Private Const SECAO_LOGIN As String = "Login"
    Private Const CHAVE_USUARIO As String = "Usuario"

    Private glfAutenticacao As clsAutenticacao
    Private glfPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Signs the user in: by the Windows account when the parameters allow integrated access, otherwise through the
    ''' dialog. True when a user passed.
    ''' </summary>
    Public Function Autentica() As Boolean
        If Not zzzInicializaAutenticacao() Then Return False

        If zzzAcessoIntegrado() Then
            If glfAutenticacao.Autentica2(supUsuarioComputador(), "", True, "", "") Then
                Call zzzEntradaSistema()
                Return glbInformouSenha <> 0
            End If
        End If

        Form.Show(vbModal)
        Return glbInformouSenha <> 0
    End Function

    ''' <summary>Shows the dialog again for another user (supTrocaUsuario, which handles parAbortaSistema itself).</summary>
    Public Sub TrocaUsuario(ByVal parAbortaSistema As Boolean)
        If Not zzzInicializaAutenticacao() Then Exit Sub

        glfPrimeiraVez = True
        Form.Show(vbModal)
    End Sub

    Public Sub cmdCancela_Click()
        Call supFechaForm(Form)
    End Sub

    Public Sub cmdOK_Click()
        Dim locMensagem As String = ""

        Try
            If Not supCampoPreenchido(mskNmUsuario) Then Exit Sub

            If glfAutenticacao Is Nothing AndAlso Not zzzInicializaAutenticacao() Then Exit Sub

            ' A new password is checked against the password rules before it is sent.
            If mskNovaSenha.Enabled Then
                If Not supCampoPreenchido(mskNovaSenha) Then Exit Sub
                If Not supValidaNovaSenhaUsuario(mskNovaSenha.Text, locMensagem) Then
                    Call supSMsgBox(locMensagem, vbExclamation)
                    Call supVoltaCampo(mskNovaSenha)
                    Exit Sub
                End If
            End If

            If glfAutenticacao.Autentica2(Trim(mskNmUsuario.Text), mskDsSenha.Text, False, If(mskNovaSenha.Enabled, mskNovaSenha.Text, ""), "") Then
                If chkLembrar.Value = VB_TRUE Then
                    Call supSalvaConfiguracao(SECAO_LOGIN, CHAVE_USUARIO, Trim(mskNmUsuario.Text))
                Else
                    Call supSalvaConfiguracao(SECAO_LOGIN, CHAVE_USUARIO, "")
                End If

                Call zzzEntradaSistema()
                Exit Sub
            End If

            Call supLog("ENTRADA MAL SUCEDIDA", Trim(mskNmUsuario.Text))
            Call supSMsgBox(glfAutenticacao.DescricaoErro, vbExclamation)

            Select Case glfAutenticacao.NumeroErro
                Case 3
                    ' Too many attempts: the authentication is abandoned.
                    Call supFechaForm(Form)
                Case 8
                    ' The password expired: a new one must be given with the current one.
                    mskNovaSenha.Enabled = True
                    Call supVoltaCampo(mskNovaSenha)
                Case 1, 4
                    Call supVoltaCampo(mskNmUsuario)
                Case Else
                    mskDsSenha.Text = ""
                    Call supVoltaCampo(mskDsSenha)
            End Select
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        If KeyCode = Keys.Escape Then
            KeyCode = 0
            Call cmdCancela_Click()
        End If
    End Sub

    Public Sub Form_Load()
        Try
            Call supAtribuiIcone(Form)

            Dim locUsuario As String = supRetornaConfiguracao(SECAO_LOGIN, CHAVE_USUARIO, "")
            mskNmUsuario.Text = locUsuario
            mskDsSenha.Text = ""
            mskNovaSenha.Text = ""
            mskNovaSenha.Enabled = False
            chkLembrar.Value = If(locUsuario <> "", VB_TRUE, VB_FALSE)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>On the first paint the caret goes to the password when the user name is already there.</summary>
    Public Sub Form_Paint()
        If Not glfPrimeiraVez Then Exit Sub

        glfPrimeiraVez = False
        If Trim(mskNmUsuario.Text) <> "" Then
            Call supVoltaCampo(mskDsSenha)
        Else
            Call supVoltaCampo(mskNmUsuario)
        End If
    End Sub

    ''' <summary>What a close without a user means is up to the caller (glbInformouSenha stays 0).</summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        glfAutenticacao = Nothing
    End Sub

    Public Sub mskDsSenha_Leave()
        mskDsSenha.Text = Trim(mskDsSenha.Text)
    End Sub

    Public Sub mskNmUsuario_KeyPress(ByRef KeyAscii As Short)
        KeyAscii = CShort(AscW(Char.ToUpper(ChrW(KeyAscii))))
    End Sub

    Public Sub mskNmUsuario_Leave()
        mskNmUsuario.Text = Trim(mskNmUsuario.Text)
    End Sub

    Public Sub mskNovaSenha_Leave()
        mskNovaSenha.Text = Trim(mskNovaSenha.Text)
    End Sub

    Private Function zzzInicializaAutenticacao() As Boolean
        glfAutenticacao = New clsAutenticacao
        If glfAutenticacao.Inicializa(glbDatabase) Then Return True

        Call supSMsgBox(glfAutenticacao.DescricaoErro, vbCritical)
        Return False
    End Function

    Private Function zzzAcessoIntegrado() As Boolean
        Return Val(supValorSQL("SELECT TOP 1 inAcessoIntegrado FROM Parametros", 512, glbDatabase, "inAcessoIntegrado", "0") & "") <> 0
    End Function

    Private Sub zzzEntradaSistema()
        Call supLog("ENTRADA NO SISTEMA")
        Call supOKSenha()
    End Sub

#Region "Generated by SU Wizard"
    Public Sub New(parform As ISUForm)
        MyBase.New(parform)
    End Sub
    Public WithEvents cmdCancela As ISUCommandButton
    Public WithEvents cmdOK As ISUCommandButton
    Public WithEvents mskNovaSenha As ISUMask
    Public WithEvents mskNmUsuario As ISUMask
    Public WithEvents mskDsSenha As ISUMask
    Public WithEvents picCadeado As ISUPictureBox
    Public WithEvents chkLembrar As ISUCheckBox
#End Region
End Class
