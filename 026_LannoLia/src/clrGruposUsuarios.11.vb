' When a node in the users-and-groups tree is clicked, the handler works out from the node's
' position whether it is the root, a group or a user, queries the database for that record and
' fills the matching frame. Group nodes are refreshed from GrupoUsuarios, and the images of their
' child nodes follow the administrator flag. User nodes are read through a join on
' GrupoUsuarios_Usuario, using a group code taken from the node key. The node's Tag, Text, Key and
' Image are rewritten from each query, so later clicks and key lookups use the refreshed values.
' After either branch, buttons and edit controls are enabled from the menu state,
' glfLoginUnificado and a code-range rule tied to glbGenericas.SiglaSistema.
Imports PrilaLio
Imports System.IO.Compression
Imports LannoLia.modTALMERIA
Imports Newtonsoft.Json
Imports VBLibrary


Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    ''' <summary>
    ''' Node is received untyped, so Parent, Key, Tag, Text and Image are all resolved late-bound at
    ''' run time and must exist on whatever node object the tree passes in.
    ''' </summary>
    Public Sub tvwGruposUsuarios_NodeClick(<SUTipo(GetType(ISUTreeViewNode))> ByVal Node)
        ' -------------------------------------------------------------------------------
        ' Funçao.....: Processa o evento clique do treeView.
        ' Retorno....: Nenhum
        ' -------------------------------------------------------------------------------

        Dim objNode As Object
        Dim strSQL As String
        Dim RecordSet_GruposUsuarios As DAORecordset
        Dim RecordSet_Usuarios As DAORecordset
        ' Path of a temporary file; the stored user image is written to it before it is loaded
        ' into picImagem.
        Dim strArqBMP As String = ""
        ' Cleaned cell phone text; its length decides which input mask is applied.
        Dim strTelefone As String = ""

        Try

            '-----------------------------------------------------------------------------------
            '-> Guarda o último nó carregado
            '-----------------------------------------------------------------------------------
            glfNodeAnterior = Node

            '-----------------------------------------------------------------------------------
            '-> Ajusta as ações do menu PopUp
            '-----------------------------------------------------------------------------------
            If Not supAmbienteDesktop() Then
                zzzAjustaAcoesPopUp(Node.Key)
            End If

            ' A node without a parent is the tree root, which has no record; only the placeholder
            ' label is shown, and permission and delete are disabled so they cannot act on a
            ' missing selection.
            If Node.Parent Is Nothing Then
                '-----------------------------------------------------------------------------------
                '-> Informações não carregadas
                '-----------------------------------------------------------------------------------
                Me.Label1.Visible = True
                Me.fraGrupoUsuario.Visible = False
                Me.fraUsuario.Visible = False

                '-----------------------------------------------------------------------------------
                '-> Ajusta os botões de ações
                '-----------------------------------------------------------------------------------
                sbbButtonBar.Buttons(BOTAO_PERMISSOES).Enabled = False
                sbbButtonBar.Buttons(BOTAO_EXCLUI).Enabled = False

                Exit Sub
            End If

            '-----------------------------------------------------------------------------------
            '-> Informações cadastrais do grupo de usuários: Sem Grupos de usuários, Sem nome
            '-----------------------------------------------------------------------------------
            If Node.Parent.Text = "Grupos de usuários" Then
                '-----------------------------------------------------------------------------------
                '-> Evita conflito com a área de senhas
                '-----------------------------------------------------------------------------------
                Me.fraGrupoUsuario.Enabled = True
                '-----------------------------------------------------------------------------------
                '-> Grupo de usuários
                '-----------------------------------------------------------------------------------
                strSQL = "SELECT cdGrupoUsuarios, nmGrupoUsuarios, dsGrupoUsuarios, inAdministrador" _
                       & " FROM GrupoUsuarios" _
                       & " WHERE cdGrupoUsuarios = " & Val(Node.Tag)

                '-----------------------------------------------------------------------------------
                '-> Executa o SQL
                '-----------------------------------------------------------------------------------
                If Not supConsultaSQL(strSQL, 512, Nothing, RecordSet_GruposUsuarios) Then
                    ' The group code comes from Val(Node.Tag), so a non-numeric Tag queries code
                    ' 0; if the query cannot run, the handler leaves and the previous screen state
                    ' stays as it was.
                    Exit Sub
                End If

                '-----------------------------------------------------------------------------------
                '-> Verifica se o RecordSet é vazio
                '-----------------------------------------------------------------------------------
                If RecordSet_GruposUsuarios.EOF Then
                    ' No row means the group code is gone from GrupoUsuarios; the recordset is
                    ' closed before the tree is changed.
                    RecordSet_GruposUsuarios.Close()
                    ' The "Usuários sem grupo" node has no row of its own, so it is kept and
                    ' filled with code 0 and a fixed description; any other missing group is
                    ' removed from the tree.
                    If Not (Node.Key = "Grupo: Usuários sem grupo") Then
                        Me.tvwGruposUsuarios.Nodes.Remove(Node.Key)
                    End If

                    ' glfAtualizacao is held True only while fields are filled by code and reset
                    ' right after, here and in the other loading blocks.
                    glfAtualizacao = True
                    Me.mskCdGrupoUsuario.Text = "0"
                    Me.mskNmGrupoUsuario.Text = USUARIO_SEM_GRUPO
                    Me.mskDsGrupoUsuario.Text = "Esse grupo é destinado a todos os usuários que não tem um grupo cadastrado."
                    Me.chkInAdministrador.Value = 0
                    glfAtualizacao = False

                    Me.Label1.Visible = False
                    Me.fraGrupoUsuario.Visible = True
                    Me.fraUsuario.Visible = False
                    ' The frame is shown but disabled, so the fixed values of the pseudo group
                    ' cannot be edited. Leaving here skips the button-bar update at the end, so
                    ' those buttons keep their previous state.
                    Me.fraGrupoUsuario.Enabled = False


                    Exit Sub
                End If

                '-----------------------------------------------------------------------------------
                '-> Atualiza as informações do "Agrupamento" de usuários
                '-----------------------------------------------------------------------------------
                Node.Tag = RecordSet_GruposUsuarios("cdGrupoUsuarios").Value
                ' Text and Key are rebuilt from the current name, e.g. "Grupo: Financeiro", so a
                ' rename shows in the tree and in later key lookups.
                Node.Text = RecordSet_GruposUsuarios("nmGrupoUsuarios").Value
                Node.Key = "Grupo: " & RecordSet_GruposUsuarios("nmGrupoUsuarios").Value
                ' The group image records the administrator flag; the child loop below and the
                ' user branch both read this image, not the database flag.
                Node.Image = If(CBool(RecordSet_GruposUsuarios("inAdministrador").Value), "Administradores", "Grupo de Usuários")

                '-----------------------------------------------------------------------------------
                '-> Carrega os dados do grupo selecionado
                '-----------------------------------------------------------------------------------
                glfAtualizacao = True
                Me.mskCdGrupoUsuario.Text = RecordSet_GruposUsuarios("cdGrupoUsuarios").Value
                Me.mskNmGrupoUsuario.Text = RecordSet_GruposUsuarios("nmGrupoUsuarios").Value
                Me.mskDsGrupoUsuario.Text = RecordSet_GruposUsuarios("dsGrupoUsuarios").Value
                ' Abs6 maps a stored True of -1 to the checkbox value 1, while 0 stays 0.
                Me.chkInAdministrador.Value = VB6Methods.Abs6(RecordSet_GruposUsuarios("inAdministrador").Value)
                glfAtualizacao = False

                RecordSet_GruposUsuarios.Close()

                '-----------------------------------------------------------------------------------
                '-> Alterna os "Menus"
                '-----------------------------------------------------------------------------------
                Me.mnuPermissoes.Enabled = Not Me.chkInAdministrador.Value * -1
                ' The line above multiplies the checkbox by -1, so a checked 1 becomes -1 and Not
                ' gives False, while an unchecked 0 gives Not 0 = -1, True. Permission menus are
                ' therefore off for administrator groups, and these two menus copy that state.
                Me.mnuCombinarPermissoes.Enabled = Me.mnuPermissoes.Enabled
                Me.mnuAssociarUsuarioGrupo.Enabled = Me.mnuPermissoes.Enabled

                '-----------------------------------------------------------------------------------
                '-> Atualiza as imagens dos filhos do grupo selecionado
                '-----------------------------------------------------------------------------------
                For Each objNode In Me.tvwGruposUsuarios.Nodes
                    ' Every node in the tree is scanned and the root is skipped. Children are
                    ' matched on the parent's key, which already holds the value rewritten above.
                    If Not objNode.Parent Is Nothing Then
                        If objNode.Parent.Key = Node.Key Then
                            objNode.Image = If(Node.Image = "Administradores", "Administrador", "Usuário")
                        End If
                    End If
                Next

                ' Only the group frame stays visible, replacing the placeholder and any user data
                ' shown before.
                Me.Label1.Visible = False
                Me.fraGrupoUsuario.Visible = True
                Me.fraUsuario.Visible = False
            Else
                '-----------------------------------------------------------------------------------
                '-> Informações cadastrais do usuário
                '-----------------------------------------------------------------------------------

                '-----------------------------------------------------------------------------------
                '-> Inicializa a tela
                '-----------------------------------------------------------------------------------
                Me.fraUsuario.Enabled = True

                '-----------------------------------------------------------------------------------
                '-> Recupera os dados do usuário
                '-----------------------------------------------------------------------------------
                strSQL = "SELECT Usuario.cdUsuario, Usuario.nmUsuario, Usuario.dsSenha, Usuario.nmCompletoUsuario," _
                       & " Usuario.nrCPFCGC, Usuario.nrMatricula, Usuario.dsEmail, Usuario.nrCelular, Usuario.nrDiasExpiracao," _
                       & " Usuario.dtExpiracaoAnterior, Usuario.inAcessoIntegrado, Usuario.inIntegradoAD," _
                       & " Usuario.nmUsuarioAcessoIntegrado, Usuario.nmUsuarioAcessoIntegrado, Usuario.sbImagem," _
                       & " Usuario.inIntegradoGP, Usuario.cdEmpresaGP, Usuario.cdMatriculaGP, Usuario.sqContratoGP," _
                       & " Usuario.inIntegradoGD, Usuario.dsTokenGD," _
                       & " Usuario.cdAutorizador, Usuario.cdArquivoTermo," _
                       & " Usuario.dsObservacoes, GrupoUsuarios_Usuario.cdGrupoUsuarios" _
                       & " FROM Usuario INNER JOIN GrupoUsuarios_Usuario ON Usuario.cdUsuario = GrupoUsuarios_Usuario.cdUsuario" _
                       & " WHERE Usuario.cdUsuario = " & Val(Node.Tag) _
                       & " AND GrupoUsuarios_Usuario.cdGrupoUsuarios = " & Val(zzzRetornaCodigoGrupo(Node.Key))

                '-----------------------------------------------------------------------------------
                '-> Executa o SQL
                '-----------------------------------------------------------------------------------
                If Not supConsultaSQL(strSQL, 512, Nothing, RecordSet_Usuarios) Then
                    ' The query needs both the user code from Tag and a group code taken from the
                    ' node key (built below as "Usuário: name|group"), so it only matches while
                    ' that membership row exists; on query failure the handler leaves unchanged.
                    Exit Sub
                End If

                '-----------------------------------------------------------------------------------
                '-> Verifica se o RecordSet é vazio
                '-----------------------------------------------------------------------------------
                If RecordSet_Usuarios.EOF Then
                    ' When the membership row is gone, a second query built from the user code
                    ' alone is tried. Only if that also finds nothing is the user treated as
                    ' deleted.
                    RecordSet_Usuarios.Close()

                    If supConsultaSQL(xxxRetorna_Consulta_Usuario_Sem_Grupo(Node.Tag), 512, Nothing, RecordSet_Usuarios) Then
                        If RecordSet_Usuarios.EOF Then
                            ' 48 is the exclamation style of a VB message box; the node is removed
                            ' after the recordset is closed.
                            supSMsgBox("O usuário foi removido por outro usuário.", 48)
                            RecordSet_Usuarios.Close()
                            Me.tvwGruposUsuarios.Nodes.Remove(Node.Key)
                            Exit Sub
                        End If
                    End If
                End If

                '-----------------------------------------------------------------------------------
                '-> Atualiza as informações do usuário
                '-----------------------------------------------------------------------------------
                Node.Tag = RecordSet_Usuarios("cdUsuario").Value
                Node.Text = RecordSet_Usuarios("nmUsuario").Value
                ' The group code is added after "|", so the same user under two groups gets two
                ' distinct keys, e.g. "Usuário: oper|3" and "Usuário: oper|5".
                Node.Key = "Usuário: " & RecordSet_Usuarios("nmUsuario").Value & "|" & RecordSet_Usuarios("cdGrupoUsuarios").Value
                ' A user inherits the administrator look from its parent group's image, not from
                ' its own data.
                Node.Image = If(Node.Parent.Image = "Administradores", "Administrador", "Usuário")

                '-----------------------------------------------------------------------------------
                ' Carrega os dados do usuário selecionado
                '-----------------------------------------------------------------------------------
                glfAtualizacao = True
                Me.mskCdUsuario.Text = RecordSet_Usuarios("cdUsuario").Value
                Me.mskNmUsuario.Text = RecordSet_Usuarios("nmUsuario").Value
                Me.mskNmCompletoUsuario.Text = RecordSet_Usuarios("nmCompletoUsuario").Value

                ' A Null document number is shown as empty text; the registration field is enabled
                ' in both cases.
                If supIsNull(RecordSet_Usuarios("nrCPFCGC")) Then
                    Me.mskNrCNPJCPF.Text = ""
                    Me.mskNrMatricula.Enabled = True
                Else
                    Me.mskNrCNPJCPF.Text = RecordSet_Usuarios("NrCPFCGC").Value
                    Me.mskNrMatricula.Enabled = True
                End If

                ' Adding "" turns a Null field into an empty string before Trim, so Null columns
                ' never reach the control; the same pattern is used below.
                Me.mskNrMatricula.Text = Trim(RecordSet_Usuarios("nrMatricula").Value & "")
                Me.mskDsEmail.Text = Trim(RecordSet_Usuarios("dsEmail").Value & "")
                ' The Tag keeps the e-mail exactly as loaded.
                Me.mskDsEmail.Tag = Me.mskDsEmail.Text

                strTelefone = Trim(RecordSet_Usuarios("nrCelular").Value & "")
                ' Under 11 characters the mask is "(00) 0000-0000"; 11 or more adds a digit, e.g.
                ' an 11-character number gets "(00) 00000-0000".
                Me.mskNrCelular.Mask = "(00) " & If(VB6Methods.Len6(strTelefone) < 11, "", "0") & "0000-0000"
                Me.mskNrCelular.Text = strTelefone

                Me.mskDsObservacoes.Text = Trim(RecordSet_Usuarios("dsObservacoes").Value & "")

                ' Val of a Null field gives 0, and Abs6 turns a stored -1 into the checked value
                ' 1.
                Me.chkInAcessoIntegrado.Value = VB6Methods.Abs6(Val(RecordSet_Usuarios("inAcessoIntegrado").Value & ""))

                ' The box is checked when the stored flag is nonzero, or whenever its Tag is "2",
                ' whatever the database holds.
                Me.chkInIntegradoAD.Value = If(CBool(Val(RecordSet_Usuarios("inIntegradoAD").Value & "")) Or CStr(chkInIntegradoAD.Tag) = "2", 1, 0)

                If supIsNull(RecordSet_Usuarios("nmUsuarioAcessoIntegrado")) Then
                    Me.mskNmUsuarioAcessoIntegrado.Text = ""
                    Me.mskNmUsuarioAcessoIntegrado.Tag = ""
                Else
                    ' The stored integrated-access name is decoded with the user code as the
                    ' second argument; the Tag keeps the decoded value as loaded.
                    Me.mskNmUsuarioAcessoIntegrado.Text = supDescriptografaXOR(RecordSet_Usuarios("nmUsuarioAcessoIntegrado").Value, RecordSet_Usuarios("cdUsuario").Value)
                    Me.mskNmUsuarioAcessoIntegrado.Tag = Me.mskNmUsuarioAcessoIntegrado.Text
                End If

                ' Called only after the integrated-access checkbox and name are filled, so it sees
                ' this user's values.
                zzzHabilitaDesabilitaUsuarioIntegrado()

                ' The sign of nrDiasExpiracao carries the block flag and 9999 means no expiry: -30
                ' shows 30, 30 shows 30, and 9999 (or -9999) shows 0.
                Me.mskNrDiasExpiracao.Text = VB6Methods.Abs6(If(VB6Methods.Abs6(RecordSet_Usuarios("nrDiasExpiracao").Value) = 9999, 0, RecordSet_Usuarios("NrDiasExpiracao").Value))
                ' The stored password value is kept in the button's Tag, with Null turned into an
                ' empty string.
                Me.cmdSenha.Tag = RecordSet_Usuarios("dsSenha").Value & ""
                ' Reset for every user; the expiration check near the end may set it again.
                Me.chkExpirada.Value = 0
                '-----------------------------------------------------------------------------------
                '-> A Senha nunca expira ?
                '-----------------------------------------------------------------------------------

                If Val(Me.mskNrDiasExpiracao.Text) > 0 Then
                    ' Any positive day count selects "expires in"; a negative stored value, e.g.
                    ' -30, also checks the block box.
                    Me.optExpiraEm.Value = True
                    Me.mskNrDiasExpiracao.Enabled = True
                    Me.chkBloqueiaAcesso.Value = If(RecordSet_Usuarios("nrDiasExpiracao").Value < 0, 1, 0)
                Else
                    ' Zero days means the password never expires, so blocking is cleared and
                    ' cannot be switched on.
                    Me.optNuncaExpira.Value = True
                    Me.chkBloqueiaAcesso.Value = 0
                    Me.chkBloqueiaAcesso.Enabled = False
                End If

                'Integração com GP
                Me.chkInIntegradoGP.Value = If(CBool(Val(RecordSet_Usuarios("inIntegradoGP").Value & "")) Or CStr(chkInIntegradoGP.Tag) = "2", 1, 0)
                ' The GP lookup controls are usable only while the GP checkbox is 1; the next two
                ' lines copy that state.
                mskFuncionarioGP.Enabled = Me.chkInIntegradoGP.Value = 1
                cmdSincronizaGP.Enabled = mskFuncionarioGP.Enabled
                mskLocalGP.Enabled = mskFuncionarioGP.Enabled
                glfCdEmpresaGP = CInt(Val(RecordSet_Usuarios("cdEmpresaGP").Value & ""))
                glfCdMatriculaGP = CInt(Val(RecordSet_Usuarios("cdMatriculaGP").Value & ""))
                ' Null becomes 0 through Val; a value outside -32768..32767 makes CShort raise an
                ' overflow, which lands in the Catch block.
                glfSqContratoGP = CShort(Val(RecordSet_Usuarios("sqContratoGP").Value & ""))

                'Integração com GD
                Me.chkInIntegradoGD.Checked = CBool(Val(RecordSet_Usuarios("inIntegradoGD").Value & ""))
                ' The GD token is kept in the Tag only when integration is checked; otherwise the
                ' Tag is cleared.
                chkInIntegradoGD.Tag = If(chkInIntegradoGD.Checked, RecordSet_Usuarios("dsTokenGD").Value & "", "")

                ' It runs after the GP codes above are stored; if it returns False, both GP text
                ' fields are blanked.
                If Not zzzCarregaFuncionarioGP() Then
                    mskFuncionarioGP.Text = ""
                    mskLocalGP.Text = ""
                End If

                Me.mskAutorizador.Clear()
                ' A Null authorizer becomes "0", and the name lookup below runs only for a
                ' positive code.
                Me.mskAutorizador.Tag = CStr(Val(RecordSet_Usuarios("cdAutorizador").Value & ""))

                ' Termo de responsabilidade
                If Val(Me.mskAutorizador.Tag) > 0 Then
                    Me.mskAutorizador.Text = xxxRetorna_Usuario_nmUsuario(Me.mskAutorizador.Tag)
                End If
                ' Termo de responsabilidade
                Me.cmdSelecionaTermo.Tag = ""
                ' The term file code is kept as text, and viewing is possible only when that code
                ' is above 0.
                Me.cmdVisualizaTermo.Tag = CStr(Val(RecordSet_Usuarios("cdArquivoTermo").Value & ""))
                Me.cmdVisualizaTermo.Enabled = Val(Me.cmdVisualizaTermo.Tag) > 0

                ' Picture and Tag are reset first, so a user without a stored image does not keep
                ' the previous user's picture.
                Me.picImagem.Tag = ""
                Me.picImagem.Picture = Nothing

                If Not supAmbienteDesktop() Then
                    Me.mskWSelecionaImagem.Text = ""
                End If

                strArqBMP = supGeraNomeTemporario("img", -1)

                ' The image column is written to the temporary file, and the picture is loaded
                ' only when that write reports success.
                If supLeArquivoBanco(strArqBMP, RecordSet_Usuarios("sbImagem")) Then
                    picImagem.Picture = VB6Methods.LoadPicture6(strArqBMP, Nothing, Nothing, Nothing, Nothing)
                End If

                ' The temporary file is deleted whether or not an image was loaded.
                supExcluiArquivo(strArqBMP)
                glfAtualizacao = False

                If Not supAmbienteDesktop() Then
                    HabilitaGravacaoWeb = False
                End If

                ' Freshly loaded data has nothing to save, so the save button starts disabled.
                sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled = False

                If Not VB6VariantMethods.IsNull6(RecordSet_Usuarios("dtExpiracaoAnterior").Value) Then
                    If RecordSet_Usuarios("nrDiasExpiracao").Value < 0 Then
                        ' Expired when the previous date plus the absolute day count is on or
                        ' before today, e.g. previous date 1 March with -30 expires from 31 March;
                        ' only negative counts with a non-null date are checked.
                        If VB6VariantMethods.DateAdd6("d", VB6Methods.Abs6(RecordSet_Usuarios("nrDiasExpiracao").Value), RecordSet_Usuarios("dtExpiracaoAnterior").Value) <= Today Then
                            glfAtualizacao = True
                            Me.chkExpirada.Checked = True
                            Me.chkBloqueiaAcesso.Checked = True
                            glfAtualizacao = False
                        End If
                    End If

                End If

                ' Closed only after the expiration check, which still reads from this recordset.
                RecordSet_Usuarios.Close()

                '-----------------------------------------------------------------------------------
                '-> Alterna os "Menus"
                '-----------------------------------------------------------------------------------
                Me.mnuPermissoes.Enabled = If(Node.Parent.Image = "Administradores", False, True)
                ' Users under an administrator group get permission menus disabled, mirroring the
                ' group branch.
                Me.mnuCombinarPermissoes.Enabled = Me.mnuPermissoes.Enabled
                Me.mnuAssociarUsuarioGrupo.Enabled = Me.mnuPermissoes.Enabled
                Me.Label1.Visible = False
                Me.fraGrupoUsuario.Visible = False
                Me.fraUsuario.Visible = True

            End If
            'Fim do else

            sbbButtonBar.Buttons(BOTAO_PERMISSOES).Enabled = Me.mnuPermissoes.Enabled
            ' Delete is off under unified login; the rule below can also turn it off.
            sbbButtonBar.Buttons(BOTAO_EXCLUI).Enabled = Not glfLoginUnificado
            sbbButtonBar.Buttons(BOTAO_IMPRIME).Enabled = True

            ' Group nodes are always editable. A user node is editable when Tag is outside
            ' 900..999 and the system is neither "CIcetil" nor "IGcetil", or Tag is 900..949 under
            ' "CIcetil", or Tag is 950..999 under "IGcetil". For example, user 920 is editable
            ' only under "CIcetil", and user 1200 is read-only under "CIcetil".
            If (Node.Parent.Text <> "Grupos de usuários" And Not (((Node.Tag <= 899 Or Node.Tag >= 1000) And (glbGenericas.SiglaSistema <> "CIcetil") And (glbGenericas.SiglaSistema <> "IGcetil")) Or ((Node.Tag >= 900 And Node.Tag <= 949) And (glbGenericas.SiglaSistema = "CIcetil")) Or ((Node.Tag >= 950 And Node.Tag <= 999) And (glbGenericas.SiglaSistema = "IGcetil")))) Then
                '-----------------------------------------------------------------------------------
                '-> Desabilita tudo menos a troca de senha
                '-----------------------------------------------------------------------------------
                Me.mskNmUsuario.Enabled = False
                Me.mskNrCNPJCPF.Enabled = False
                Me.mskNrDiasExpiracao.Enabled = False
                Me.optNuncaExpira.Enabled = False
                Me.optExpiraEm.Enabled = False
                Me.mskNmCompletoUsuario.Enabled = False
                Me.mskNrMatricula.Enabled = False
                Me.chkBloqueiaAcesso.Enabled = False
                Me.cmdSenha.Enabled = False
                ' In this read-only branch the user also cannot be deleted.
                sbbButtonBar.Buttons(BOTAO_EXCLUI).Enabled = False
            Else
                '-----------------------------------------------------------------------------------
                '-> Habilita tudo menos a troca da senha, se estiver no AD
                '-----------------------------------------------------------------------------------
                Me.mskNmUsuario.Enabled = Not glfLoginUnificado
                Me.mskNrCNPJCPF.Enabled = Not glfLoginUnificado
                Me.mskDsEmail.Enabled = Not glfLoginUnificado
                Me.optNuncaExpira.Enabled = True
                Me.optExpiraEm.Enabled = True
                Me.mskNmCompletoUsuario.Enabled = Not glfLoginUnificado
                ' The password button needs both a save button whose PermissionDenied is not set
                ' (read late-bound through CObj) and no unified login.
                Me.cmdSenha.Enabled = Not CObj(sbbButtonBar.Buttons(BOTAO_GRAVA)).PermissionDenied AndAlso Not glfLoginUnificado
                Me.mnuAlterarSenha.Enabled = Not glfLoginUnificado
                Me.mnuDuplicarUsuario.Enabled = Not glfLoginUnificado
                Me.mnuRemoverUsuario.Enabled = Not glfLoginUnificado
            End If

        Catch ex As Exception

            ' supTrataErro receives the VB Err object; when it returns True, Stop halts execution
            ' there.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

End Class
