' Form that asks another qualified user to authorize access to the option or action identified by
' the form's Tag. Before showing it, the caller sets DuplaCustodiaAcao and, for dual custody,
' AcaoDuplaCustodiaAcao ("Grava" or "Exclui"). These settings choose the message text, the
' permission columns queried and the permission type checked. OK either checks a named user's
' password against the candidates built by zzzSQLUsuarios, storing the authorizer in
' glbCdUsuarioAutorizador, or checks a temporary password through clsSeguranca. After success,
' Cancel or a control-menu close, the form hides rather than unloads.
Partial Public Class frmAutorizacao

    ''' <summary>
    ''' Type codes compared with tpPermissao and tpAutorizador columns: TIPO_USUARIO marks a row
    ''' about a single user, TIPO_GRUPO marks an authorizer that is a user group.
    ''' </summary>
    Private Const TIPO_USUARIO As Short = 1
    Private Const TIPO_GRUPO As Short = 2

    ''' <summary>
    ''' Expected to be "Grava" or "Exclui"; zzzCampoDuplaCustodia maps any value other than "Grava"
    ''' to the Exclusao columns.
    ''' </summary>
    Private glfAcaoDuplaCustodiaAcao As String = ""

    Private glfDuplaCustodiaAcao As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    Public Property AcaoDuplaCustodiaAcao() As String
        Get
            AcaoDuplaCustodiaAcao = glfAcaoDuplaCustodiaAcao
        End Get
        Set(ByVal NewValue As String)
            glfAcaoDuplaCustodiaAcao = NewValue
        End Set
    End Property

    Public Property DuplaCustodiaAcao() As Boolean
        Get
            DuplaCustodiaAcao = glfDuplaCustodiaAcao
        End Get
        Set(ByVal NewValue As Boolean)
            ' The setter also rewrites lblMensagem, so the caption follows whichever mode was set
            ' last ("ação" for dual custody, "opção" otherwise).
            glfDuplaCustodiaAcao = NewValue
            If glfDuplaCustodiaAcao Then
                lblMensagem.Caption = "O acesso a esta ação requer a autorização de um usuário qualificado."
            Else
                lblMensagem.Caption = "O acesso a esta opção requer a autorização de um usuário qualificado."
            End If
        End Set
    End Property

    Private Sub cmdCancela_Click() Handles cmdCancela.Click

        Try

            ' Cancel hides the form without touching glbCdUsuarioAutorizador.
            If cmdCancela.Visible Then cmdCancela.SetFocus()
            Hide()

        Catch e As Exception

            ' When supTrataErro returns True, Stop breaks into the debugger; otherwise the error
            ' is absorbed and the handler ends.
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Sub cmdCancela_MouseDown(ByRef Button As Short, ByRef Shift As Short,
                                     ByRef x As Single, ByRef y As Single) Handles cmdCancela.MouseDown

        supMouseDownBotao(cmdCancela, Button)

    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click

        Dim objSeguranca As clsSeguranca = New clsSeguranca
        Dim tpAutorizacao As suTipoPermissao
        Dim cUsuario As clsContainer = New clsContainer

        Try

            ' Name and password are required only while the temporary password is empty; with a
            ' temporary password filled, both may be blank.
            If Trim(mskNmUsuario.Text) = "" And Trim(mskSenhaTemporaria.Text) = "" Then
                supSMsgBox("O nome do usuário não foi informado.", vbExclamation)
                supVoltaCampo(mskNmUsuario) : Exit Sub
            ElseIf Trim(mskDsSenha.Text) = "" And Trim(mskSenhaTemporaria.Text) = "" Then
                supSMsgBox("A senha do usuário não foi informada.", vbExclamation)
                supVoltaCampo(mskDsSenha) : Exit Sub
            ElseIf mskDsSenha.Text <> "" Then
                ' Loads the typed user under the same filters as the lookup list, so EOF covers an
                ' unknown name, the current user, a denied user or one outside the authorizing
                ' group.
                If Not cUsuario.LoadFromSQL(zzzSQLUsuarios(True), Nothing, 512, False) Then Exit Sub
                If cUsuario.EOF Then
                    supSMsgBox("Este usuário não existe ou não está qualificado para efetuar a autorização.", vbExclamation)
                    If mskNmUsuario.Enabled Then
                        supVoltaCampo(mskNmUsuario)
                    Else
                        supVoltaCampo(mskDsSenha)
                    End If
                    Exit Sub
                ElseIf Not supValidaSenhaUsuario(cUsuario, mskDsSenha.Text) Then
                    supSMsgBox("A senha não confere.", vbExclamation)
                    mskDsSenha.Text = ""
                    supVoltaCampo(mskDsSenha) : Exit Sub
                Else
                    ' Global read after the form hides to know who authorized.
                    glbCdUsuarioAutorizador = cUsuario.Fields("cdUsuario").AsInteger
                End If
            ElseIf Trim(mskSenhaTemporaria.Text) <> "" Then
                ' Maps the mode to a permission type: Grava gives write permission, Exclui gives
                ' delete permission, and a non-dual-custody request gives user permission.
                If glfDuplaCustodiaAcao Then
                    If glfAcaoDuplaCustodiaAcao = "Grava" Then
                        tpAutorizacao = suTipoPermissao.suPermissaoGravacao
                    ElseIf glfAcaoDuplaCustodiaAcao = "Exclui" Then
                        tpAutorizacao = suTipoPermissao.suPermissaoExclusao
                    End If
                Else
                    tpAutorizacao = suTipoPermissao.suPermissaoUsuario
                End If
                ' On rejection the sub returns without Hide, so the form stays open for another
                ' attempt.
                If Not objSeguranca.VerificaAutorizacaoTemporaria(mskSenhaTemporaria.Text, tpAutorizacao, Me.Tag) Then
                    objSeguranca = Nothing : Exit Sub
                End If
            End If

            Hide()
            objSeguranca = Nothing

        Catch e As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    Private Sub cmdOK_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles cmdOK.MouseDown

        supMouseDownBotao(cmdOK, Button)

    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Try

            supMouseDefault()
            ' Centers the form, e.g. screen height 768 and form height 300 give Top 234.
            Top = (VisualBasic6_Support.Screen6.Height - Height) / 2
            Left = (VisualBasic6_Support.Screen6.Width - Width) / 2
            picCadeado.Picture = My.Resources.cadeado

        Catch e As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles MyBase.QueryUnload

        Try

            ' Only a close from the control box is intercepted; Cancel = True keeps the form
            ' loaded and hidden, like the Cancel button, while other unload modes proceed.
            If UnloadMode = vbFormControlMenu Then

                If cmdCancela.Visible Then cmdCancela.SetFocus()
                Hide()
                Cancel = True

            End If

        Catch e As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Sub mskNmUsuario_ButtonClick() Handles mskNmUsuario.ButtonClick

        Try

            ' These globals act as parameters to supConsultaTabela2 and must be set before the
            ' call; glbRetorno makes nmUsuario the returned value.
            glbTituloConsulta = "Usuários com permissão para esta " & _
                                If(glfDuplaCustodiaAcao, "ação", "opção")
            glbConnect = glbDataBaseODBC.Connect
            glbNomeDatabase = ""
            glbCampo = "cdUsuario nmUsuario nmCompletoUsuario"
            glbMensagemConsulta = "Atualmente não existem usuários com permissão " & _
                                  "para esta " & If(glfDuplaCustodiaAcao, "ação", "opção") & "."
            glbRetorno = "nmUsuario"
            glbNomeTabela = ""
            glbNomeColunas = "[Código] [Nome Abreviado] [Nome Completo]"

            supConsultaTabela2("", zzzSQLUsuarios(False), 0, Nothing)

            ' The chosen name comes back in glbItemSelect, which is reset to Null6 so a later
            ' lookup does not reuse it. The password is cleared because it belonged to the
            ' previous name.
            If glbItemSelect <> "" Then
                mskNmUsuario.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                mskDsSenha.Text = ""
                supProximoCampo(Me)
            End If

        Catch e As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Sub mskNmUsuario_KeyPress(ByRef KeyAscii As Short) Handles mskNmUsuario.KeyPress
        ' Allows backspace (8), '.' (46), digits and ASCII letters; any other key is swallowed by
        ' setting it to 0.
        If KeyAscii <> 8 AndAlso KeyAscii <> 46 AndAlso Not (KeyAscii >= 48 And KeyAscii <= 57) AndAlso Not (KeyAscii >= 97 And KeyAscii <= 122) AndAlso Not (KeyAscii >= 65 And KeyAscii <= 90) Then
            KeyAscii = 0
        End If
    End Sub

    Private Sub mskSenhaTemporaria_KeyPress(ByRef KeyAscii As Short) Handles mskSenhaTemporaria.KeyPress
        ' Digits and backspace pass unchanged; other keys are uppercased and kept only if A–Z,
        ' e.g. 'a' (97) becomes 'A' (65).
        If KeyAscii <> 8 AndAlso Not (KeyAscii >= 48 And KeyAscii <= 57) Then
            KeyAscii = Asc(UCase(VBLibrary.VB6VariantMethods.Chr6(KeyAscii)))
            If Not (KeyAscii >= 65 And KeyAscii <= 90) Then
                KeyAscii = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Suffix for per-action columns such as tpAutorizadorGravacao, cdAutorizadorExclusao and
    ''' inGravacaoNegada.
    ''' </summary>
    Private Function zzzCampoDuplaCustodia() As String
        If glfAcaoDuplaCustodiaAcao = "Grava" Then
            zzzCampoDuplaCustodia = "Gravacao"
        Else
            zzzCampoDuplaCustodia = "Exclusao"
        End If
    End Function

    ''' <summary>
    ''' Reads the current user's permission row for this option and returns the authorizer code only
    ''' when that authorizer is a group; otherwise the result stays 0.
    ''' </summary>
    Private Function zzzRetornaGrupoSeExistir() As Short

        Dim rs As VBLibrary.DAORecordset

        If supConsultaSQL("SELECT * FROM PermissaoGravacaoExclusao" & _
                          " WHERE tpPermissao = " & TIPO_USUARIO & _
                          " AND cdUsuario = " & glbCdUsuario & _
                          " AND chOpcao = '" & Me.Tag & "'", 512, Nothing, rs) Then
            If glfDuplaCustodiaAcao Then
                ' For dual custody, the authorizer type and code come from the action-specific
                ' columns; otherwise the generic tpAutorizador and cdUsuarioAutorizador are used.
                If rs("tpAutorizador" & zzzCampoDuplaCustodia()).Value = TIPO_GRUPO Then
                    zzzRetornaGrupoSeExistir = rs("cdAutorizador" & zzzCampoDuplaCustodia()).Value
                End If
            Else
                If rs("tpAutorizador").Value = TIPO_GRUPO Then
                    zzzRetornaGrupoSeExistir = rs("cdUsuarioAutorizador").Value
                End If
            End If
            rs.Close()
        End If

    End Function

    ''' <summary>
    ''' Builds the candidate-user query: the lookup list passes False, OK passes True to narrow it
    ''' to the typed name.
    ''' </summary>
    Private Function zzzSQLUsuarios(ByVal parEspecifico As Boolean) As String

        Dim iCdGrupoUsuario As Short = zzzRetornaGrupoSeExistir()

        zzzSQLUsuarios = "SELECT U.cdUsuario, U.nmUsuario, U.nmCompletoUsuario, U.dsSenha"
        zzzSQLUsuarios = zzzSQLUsuarios & " FROM Usuario U"
        ' A nonzero group code counts as True; the join with alias G is added only then, so every
        ' G condition must stay inside the same test.
        If iCdGrupoUsuario Then
            zzzSQLUsuarios = zzzSQLUsuarios & " INNER JOIN GrupoUsuarios_Usuario G"
            zzzSQLUsuarios = zzzSQLUsuarios & " ON G.cdUsuario = U.cdUsuario"
        End If
        ' The current user (glbCdUsuario) is never a candidate.
        zzzSQLUsuarios = zzzSQLUsuarios & " WHERE U.cdUsuario <> " & glbCdUsuario
        If iCdGrupoUsuario Then
            zzzSQLUsuarios = zzzSQLUsuarios & " AND G.cdGrupoUsuarios = " & iCdGrupoUsuario
        End If
        ' Drops users denied this option in PermissaoNegada.
        zzzSQLUsuarios = zzzSQLUsuarios & " AND U.cdUsuario NOT IN ("
        zzzSQLUsuarios = zzzSQLUsuarios & "  SELECT P.cdUsuario"
        zzzSQLUsuarios = zzzSQLUsuarios & "  FROM PermissaoNegada P"
        zzzSQLUsuarios = zzzSQLUsuarios & "  WHERE P.tpPermissao = " & TIPO_USUARIO
        zzzSQLUsuarios = zzzSQLUsuarios & "  AND P.cdUsuario = U.cdUsuario"
        zzzSQLUsuarios = zzzSQLUsuarios & "  AND P.chOpcao = '" & Me.Tag & "'"
        zzzSQLUsuarios = zzzSQLUsuarios & " )"

        ' For dual custody, also drops users whose in<Gravacao|Exclusao>Negada flag is 'S' for
        ' this option.
        If glfDuplaCustodiaAcao Then

            zzzSQLUsuarios = zzzSQLUsuarios & " AND U.cdUsuario NOT IN ("
            zzzSQLUsuarios = zzzSQLUsuarios & "  SELECT P.cdUsuario"
            zzzSQLUsuarios = zzzSQLUsuarios & "  FROM PermissaoGravacaoExclusao P"
            zzzSQLUsuarios = zzzSQLUsuarios & "  WHERE P.tpPermissao = " & TIPO_USUARIO
            zzzSQLUsuarios = zzzSQLUsuarios & "  AND P.cdUsuario = U.cdUsuario"
            zzzSQLUsuarios = zzzSQLUsuarios & "  AND P.chOpcao = '" & Me.Tag & "'"
            zzzSQLUsuarios = zzzSQLUsuarios & "  AND P.in" & zzzCampoDuplaCustodia() & "Negada = 'S'"
            zzzSQLUsuarios = zzzSQLUsuarios & " )"

        End If

        If parEspecifico Then
            ' Single quotes in the typed name are doubled, e.g. ab'c becomes ab''c, so the name
            ' stays one string literal.
            zzzSQLUsuarios = zzzSQLUsuarios & " AND U.nmUsuario = '" & Replace(Trim(mskNmUsuario.Text), "'", "''") & "'"
            If mskNmUsuario.Enabled Then
                If iCdGrupoUsuario Then
                    zzzSQLUsuarios = zzzSQLUsuarios & " AND G.cdGrupoUsuarios = " & iCdGrupoUsuario
                End If
            End If
        End If

    End Function

End Class
