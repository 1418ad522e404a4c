' Holds the controls and event handlers of a screen that edits user groups and users, plus
' routines that copy permissions and check that an edit leaves access usable. CopiaPermissoes
' clears a destination entity, then reads the denied options, write and delete restrictions and
' access hours of a source entity and inserts them again as type 1 rows for the destination.
' VerificaIntegridade runs a chain of database checks and stops at the first one that fails,
' showing a warning that begins with the caller's text. Many click handlers adjust dependent
' controls and then call zzzHabilitaGrava, while the Enter handlers pass their control to
' zzzControleAtivo. Chosen files, password results, tokens and picture states are kept in the Tag
' of the related control.
Imports PrilaLio
Imports VBLibrary
Imports System.Data.SqlClient
Imports OtpNet
Imports System.Runtime.CompilerServices
Partial Public Class clrGruposUsuarios
    Inherits SUControlador

#Region "Botões de Comando"

#End Region

#Region "Controles do Formulário"

    ''' <summary>
    ''' The handlers below read and set the Value, Checked, Text, Enabled and Tag of these controls
    ''' through their interfaces.
    ''' </summary>
    Public WithEvents chkBloqueiaAcesso As ISUCheckBox
    Public WithEvents chkExpirada As ISUCheckBox
    Public WithEvents optNuncaExpira As ISUOptionButton
    Public WithEvents chkInAcessoIntegrado As ISUCheckBox
    Public WithEvents chkinAdministrador As ISUCheckBox
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents chkInIntegradoAD As ISUCheckBox
    Public WithEvents chkInIntegradoGD As ISUCheckBox
    Public WithEvents chkInIntegradoGP As ISUCheckBox
    Public WithEvents mskFuncionarioGP As ISUMask
    Public WithEvents cmdSincronizaGP As ISUCommandButton
    Public WithEvents mskLocalGP As ISUMask
    Public WithEvents picImagem As ISUPictureBox
    Public WithEvents cmdSenha As ISUCommandButton
    Public WithEvents mskcdUsuario As ISUMask
    Public WithEvents mskNmUsuario As ISUMask
    Public WithEvents mskNmCompletoUsuario As ISUMask
    Public WithEvents mskNrCNPJCPF As ISUMask
    Public WithEvents mskNrMatricula As ISUMask
    Public WithEvents mskDsEmail As ISUMask
    Public WithEvents cmdSelecionaTermo As ISUCommandButton
    Public WithEvents cmdVisualizaTermo As ISUCommandButton
    ''' <summary>
    ''' One dialog serves both the picture and the term selection, so each handler sets its title,
    ''' filter, flags and CancelError again before opening it.
    ''' </summary>
    Public WithEvents dlgArquivo As PrilaLio.SUCommonDialog
    Public WithEvents mskWSelecionaImagem As ISUMask

#End Region

#Region "Funções Públicas Específicas"

    ''' <summary>
    ''' The destination is always written with type 1, whatever parTipoEntidadeOrigem is, so copying
    ''' from an entity of type 2 still produces type 1 rows. Returns False at the first failed query
    ''' or insert, and rows inserted before that failure are not removed here.
    ''' </summary>
    Friend Function CopiaPermissoes(parEntidadeDestino As Short, parEntidadeOrigem As Short, parTipoEntidadeOrigem As Short) As Boolean
        Try
            Dim rs As DAORecordset
            Dim rsGravacaoExclusao As DAORecordset
            Dim rsHorarioAcesso As DAORecordset

            ' The destination's type 1 permissions are cleared first so the copied rows don't pile
            ' up on top of the rows it already had.
            If Not zzzLimpaPermissoes(parEntidadeDestino, 1) Then
                Return False
            End If

            'Permissões Negadas
            If Not supConsultaSQL(("SELECT chOpcao FROM PermissaoNegada" & " WHERE cdUsuario = " & parEntidadeOrigem) & " AND tpPermissao = " & parTipoEntidadeOrigem, 512,
                                  Nothing, rs) Then
                Return False
            End If
            ' Each source row becomes one insert, and the recordset is closed before returning on
            ' a failed insert so it isn't left open.
            Do While Not rs.EOF

                ' chOpcao is wrapped in single quotes as text, while the destination code and the
                ' fixed type 1 go in as bare numbers.
                If Not supExecutaSQL(("INSERT INTO PermissaoNegada (cdUsuario, chOpcao, tpPermissao)" &
                                      " VALUES (" & parEntidadeDestino) & " , '" & rs!chOpcao.Value & "'" & " , " & 1 & ")", 512, Nothing) Then
                    rs.Close()
                    Return False
                End If
                rs.MoveNext()
            Loop
            rs.Close()

            'Permissões de Gravação e Exclusão de Entidades
            If Not supConsultaSQL(("SELECT * FROM PermissaoGravacaoExclusao" & " WHERE cdUsuario = " & parEntidadeOrigem) & " AND tpPermissao = " & parTipoEntidadeOrigem, 512,
                                  Nothing, rsGravacaoExclusao) Then
                Return False
            End If

            Do While Not rsGravacaoExclusao.EOF

                ' Every column is copied. Nullable columns are tested with supIsNull and written
                ' as the SQL word NULL, not an empty value. inGravacaoNegada and inExclusaoNegada
                ' are quoted as text, and inAutorizacao is written unquoted.
                If Not supExecutaSQL("INSERT INTO PermissaoGravacaoExclusao (" &
                                        "  cdUsuario" &
                                        ", chOpcao" &
                                        ", inGravacaoNegada" &
                                        ", inExclusaoNegada" &
                                        ", inAutorizacao" &
                                        ", cdUsuarioAutorizador" &
                                        ", tpPermissao" &
                                        ", tpAutorizador" &
                                        ", inAutorizacaoGravacao" &
                                        ", tpAutorizadorGravacao" &
                                        ", cdAutorizadorGravacao" &
                                        ", inAutorizacaoExclusao" &
                                        ", tpAutorizadorExclusao" &
                                        ", cdAutorizadorExclusao" &
                                        " ) VALUES (" &
                                        parEntidadeDestino &
                                        ", '" & rsGravacaoExclusao!chOpcao.Value & "'" &
                                        ", '" & rsGravacaoExclusao!inGravacaoNegada.Value & "'" &
                                        ", '" & rsGravacaoExclusao!inExclusaoNegada.Value & "'" &
                                        ", " & rsGravacaoExclusao!inAutorizacao.Value &
                                        ", " & If(supIsNull(rsGravacaoExclusao!cdUsuarioAutorizador), "NULL", rsGravacaoExclusao!cdUsuarioAutorizador.Value) &
                                        ", " & 1 &
                                        ", " & If(supIsNull(rsGravacaoExclusao!tpAutorizador), "NULL", rsGravacaoExclusao!tpAutorizador.Value) &
                                        ", " & If(supIsNull(rsGravacaoExclusao!inAutorizacaoGravacao), "NULL", rsGravacaoExclusao!inAutorizacaoGravacao.Value) &
                                        ", " & If(supIsNull(rsGravacaoExclusao!tpAutorizadorGravacao), "NULL", rsGravacaoExclusao!tpAutorizadorGravacao.Value) &
                                        ", " & If(supIsNull(rsGravacaoExclusao!cdAutorizadorGravacao), "NULL", rsGravacaoExclusao!cdAutorizadorGravacao.Value) &
                                        ", " & If(supIsNull(rsGravacaoExclusao!inAutorizacaoExclusao), "NULL", rsGravacaoExclusao!inAutorizacaoExclusao.Value) &
                                        ", " & If(supIsNull(rsGravacaoExclusao!tpAutorizadorExclusao), "NULL", rsGravacaoExclusao!tpAutorizadorExclusao.Value) &
                                        ", " & If(supIsNull(rsGravacaoExclusao!cdAutorizadorExclusao), "NULL", rsGravacaoExclusao!cdAutorizadorExclusao.Value) &
                                        ")", 512, Nothing) Then
                    rsGravacaoExclusao.Close()
                    Return False
                End If
                rsGravacaoExclusao.MoveNext()
            Loop
            rsGravacaoExclusao.Close()

            'Horários de Acesso
            If Not supConsultaSQL(("SELECT vlHorarioAcesso, idDiaSemana FROM HorarioAcesso" &
                                 " WHERE cdGrupoUsuario = " & parEntidadeOrigem) & " AND tpHorarioAcesso = " & parTipoEntidadeOrigem, 512,
                                 Nothing, rsHorarioAcesso) Then
                Return False
            End If

            Do While Not rsHorarioAcesso.EOF

                ' Access hours are keyed by cdGrupoUsuario and tpHorarioAcesso, not cdUsuario.
                ' vlHorarioAcesso is quoted as text and idDiaSemana is written as a number.
                If Not supExecutaSQL(("INSERT INTO HorarioAcesso (tpHorarioAcesso, cdGrupoUsuario, vlHorarioAcesso, idDiaSemana)" &
                                      " VALUES (" & 1) & " ," & parEntidadeDestino & " ,'" & rsHorarioAcesso![vlHorarioAcesso].Value & "'" & " ," & rsHorarioAcesso![idDiaSemana].Value & " )", 512, Nothing) Then
                    rsHorarioAcesso.Close()
                    Return False
                End If
                rsHorarioAcesso.MoveNext()
            Loop
            rsHorarioAcesso.Close()

            Return True
        Catch objException As Exception
            ' Errors are handed to supTrataErro, which only stops in the debugger when it returns
            ' True. The function then reports False.
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the form modally only when supAmbienteDesktop is True. Otherwise it does nothing here.
    ''' </summary>
    Friend Sub MostraJanela()
        If supAmbienteDesktop() Then
            Form.Show(VBRUN.FormShowConstants.vbModal)
        End If
    End Sub

    ''' <summary>
    ''' parInicioMensagem is the first half of each warning, and every failure appends a reason
    ''' beginning with " porque". The checks run in a fixed order: the current user still exists, an
    ''' administrator group (inAdministrador = -1) exists, someone can still write in
    ''' GruposUsuarios, and then the group and user checks.
    ''' </summary>
    Friend Function VerificaIntegridade(parInicioMensagem As String) As Boolean
        Try
            Dim inGruposUsuarios As Integer
            Dim inUsuarios As Integer
            Dim inUsuariosGravacaoExclusao As Integer

            If Not supExisteSQL("SELECT nmUsuario FROM Usuario WHERE cdUsuario = " & glbCdUsuario, 512, Nothing) Then
                supSMsgBox(parInicioMensagem & " porque, após isso, o usuário corrente não estaria presente no banco de dados.", vbExclamation)
                Return False
            End If

            If Not supExisteSQL("SELECT cdGrupoUsuarios FROM GrupoUsuarios WHERE inAdministrador = -1", 512, Nothing) Then
                supSMsgBox(parInicioMensagem & " porque é preciso que haja, ao menos, um grupo de usuários administradores.", vbExclamation)
                Return False
            End If

            ' COUNT returns 0 rather than failing on empty tables, and 0 is also the default
            ' passed for a missing value.
            inUsuarios = supValorSQL("SELECT COUNT(cdUsuario) As Total FROM Usuario", 512, Nothing, "Total", 0)
            inGruposUsuarios = supValorSQL(("SELECT COUNT(cdUsuario) AS Total FROM PermissaoNegada" &
                                            " WHERE PermissaoNegada.tpPermissao = " & 1) &
                                           " AND PermissaoNegada.chOpcao = 'GruposUsuarios'", 512,
                                           Nothing, "Total", 0)
            ' The NOT IN subquery leaves out users already counted as denied, so a user who is
            ' both denied and write denied counts only once in the sum below.
            inUsuariosGravacaoExclusao = supValorSQL(("SELECT COUNT(cdUsuario) AS Total FROM PermissaoGravacaoExclusao" &
                                                      " WHERE PermissaoGravacaoExclusao.tpPermissao = " & 1) &
                                                     " AND PermissaoGravacaoExclusao.chOpcao = 'GruposUsuarios'" &
                                                     " AND PermissaoGravacaoExclusao.inGravacaoNegada = 'S'" &
                                                     " AND PermissaoGravacaoExclusao.cdUsuario NOT IN (SELECT cdUsuario FROM PermissaoNegada" &
                                                     " WHERE tpPermissao = 1 AND chOpcao = 'GruposUsuarios')", 512,
                                                     Nothing, "Total", 0)

            ' Every user listed as denied the GruposUsuarios option, plus every other user with
            ' writing denied there, is counted. If those add up to all users, nobody could still edit
            ' groups. Example: 10 users, 7 denied and 3 with writing denied gives 10 = 7 + 3, so
            ' the change is rejected.
            If inUsuarios = inGruposUsuarios + inUsuariosGravacaoExclusao Then
                supSMsgBox(parInicioMensagem & " porque, após isso, não haverá usuários com possibilidade de gravação na opção de Grupos de Usuários.", vbExclamation)
                Return False
            End If

            ' The group and user checks run only after all the general checks above have passed.
            If Not zzzVerificaIntegridadeGrupos(parInicioMensagem) Then
                Return False
            End If

            If Not zzzVerificaIntegridadeUsuarios(parInicioMensagem) Then
                Return False
            End If

            Return True
        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

#End Region

#Region "Tratamento de Comandos"

    Sub chkBloqueiaAcesso_Click()
        zzzHabilitaGrava()
    End Sub

    Sub chkBloqueiaAcesso_Enter()
        zzzControleAtivo(chkBloqueiaAcesso)
    End Sub

    ''' <summary>
    ''' Ticking Expirada always enables Bloqueia. Unticking it disables and clears Bloqueia only
    ''' when "never expires" is selected. With another expiry option, Bloqueia keeps its state.
    ''' </summary>
    Sub chkExpirada_Click()
        Try
            If chkExpirada.Value Then
                chkBloqueiaAcesso.Enabled = True
            Else
                If optNuncaExpira.Value Then
                    chkBloqueiaAcesso.Enabled = False
                    chkBloqueiaAcesso.Value = 0
                End If
            End If
            zzzHabilitaGrava()
        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Sub chkExpirada_Enter()
        zzzControleAtivo(chkExpirada)
    End Sub

    Sub chkInAcessoIntegrado_Click()
        zzzHabilitaDesabilitaUsuarioIntegrado()
        zzzHabilitaGrava()
    End Sub

    Sub chkInAcessoIntegrado_Enter()
        zzzControleAtivo(chkInAcessoIntegrado)
    End Sub

    ''' <summary>
    ''' Only unticking is checked. The query counts administrator groups other than the one whose
    ''' code is in glfNodeAnterior.Tag. If that count is 0, the box is ticked again and the handler
    ''' exits before enabling save.
    ''' </summary>
    Sub chkinAdministrador_Click()
        Dim rs As DAORecordset

        Try
            If chkinAdministrador.Value = 0 Then
                If Not supConsultaSQL("SELECT Count(*) As Total FROM GrupoUsuarios" &
                                  " WHERE inAdministrador = -1" &
                                  " AND cdGrupoUsuarios <> " & glfNodeAnterior.Tag, 512,
                                  Nothing, rs) Then Exit Sub

                If rs!Total.Value = 0 Then
                    rs.Close()
                    supSMsgBox("É preciso que haja, ao menos, um grupo de usuários administradores.", vbExclamation)
                    ' glfAtualizacao is True only while the box is ticked again in code, so
                    ' handlers that test that flag skip their work during the reset.
                    glfAtualizacao = True
                    chkinAdministrador.Value = 1
                    glfAtualizacao = False
                    Exit Sub
                Else
                    rs.Close()
                End If
            End If

            ' The permissions button is available only for groups that are not administrators.
            sbbButtonBar.Buttons(BOTAO_PERMISSOES).Enabled = (chkinAdministrador.Value = 0)
            zzzHabilitaGrava()
        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Sub chkinAdministrador_Enter()
        zzzControleAtivo(chkinAdministrador)
    End Sub

    Sub chkInIntegradoAD_Click()
        zzzHabilitaDesabilitaUsuarioIntegrado()
        zzzHabilitaGrava()
    End Sub

    Sub chkInIntegradoAD_Enter()
        zzzControleAtivo(chkInIntegradoAD)
    End Sub


    Sub chkInIntegradoGD_Click()
        Try
            ' Changes made in code while glfAtualizacao is True are ignored, so setting Checked
            ' programmatically doesn't reopen the registration window.
            If glfAtualizacao Then Exit Sub
            ' Save is enabled before validation, so it stays enabled even if the box is unticked
            ' again below.
            zzzHabilitaGrava()
            'Valida se há dados suficientes para executar a integração:
            If chkInIntegradoGD.Checked Then
                ' A valid CPF/CNPJ and a valid e-mail are both required before the registration
                ' window opens. If either check fails, the box is unticked.
                If Not zzzValidaCPF(mskNrCNPJCPF) Then
                    chkInIntegradoGD.Checked = False
                    Exit Sub
                End If

                If Not zzzValidaEmail(mskDsEmail) Then
                    chkInIntegradoGD.Checked = False
                    Exit Sub
                End If

                Dim cn As New clsContainer
                cn.Fields("email").AsString = mskDsEmail.Text
                cn.Fields("nome").AsString = mskNmCompletoUsuario.Text
                cn.Fields("cpfCnpj").AsString = mskNrCNPJCPF.Text

                Dim cntRetorno As New clsContainer

                ' The Tag holds the entry token returned by the registration window. A cancelled
                ' window unticks the box and empties the Tag, which is also how "not integrated"
                ' is stored.
                If clrCadastroGD.MostraJanela(cn, cntRetorno) Then
                    chkInIntegradoGD.Tag = cntRetorno.Fields("usuario_token_entrada").AsString
                Else
                    chkInIntegradoGD.Checked = False
                    chkInIntegradoGD.Tag = ""
                End If
            Else
                chkInIntegradoGD.Tag = "" 'Não integrado
            End If
        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Sub chkInIntegradoGD_Enter()
        zzzControleAtivo(chkInIntegradoGD)
    End Sub

    Sub chkInIntegradoGP_Click()
        ' The employee, the location and the sync button are enabled only while the box Value is
        ' exactly 1.
        mskFuncionarioGP.Enabled = chkInIntegradoGP.Value = 1
        cmdSincronizaGP.Enabled = mskFuncionarioGP.Enabled
        mskLocalGP.Enabled = mskFuncionarioGP.Enabled
        zzzHabilitaGrava()
    End Sub

    Sub chkInIntegradoGP_Enter()
        zzzControleAtivo(chkInIntegradoGP)
    End Sub

    ''' <summary>
    ''' "Limpa" in the Tag marks the picture as removed. Only outside the desktop does this also
    ''' enable saving and clear the picture text field.
    ''' </summary>
    Sub cmdLimpaImagem_Click()
        picImagem.Picture = Nothing
        picImagem.Tag = "Limpa"
        If Not supAmbienteDesktop() Then
            zzzHabilitaGrava()
            mskWSelecionaImagem.Text = String.Empty
        End If
    End Sub

    Sub cmdSelecionaImagem_Click()
        On Error GoTo TrataErro

        Const cINTWIDTHIMAGEM = 64
        Const cINTHEIGHTIMAGEM = 64

        dlgArquivo.DialogTitle = "Selecione uma imagem"
        dlgArquivo.Filter = "Imagens|*.bmp;*.gif;*.jpg;*.png|Todos os arquivos (*.*)|*.*"
        dlgArquivo.Flags = 4096
        ' With CancelError on, cancelling the dialog raises an error. Resume Next lets Err.Number
        ' catch that and exit quietly instead of reaching TrataErro.
        dlgArquivo.CancelError = True
        On Error Resume Next
        dlgArquivo.ShowOpen()

        If Err.Number Then Exit Sub

        ' Error handling goes back to TrataErro so that failures while loading the picture are
        ' reported.
        On Error GoTo TrataErro
        Dim imgOriginal As System.Drawing.Image = VB6Methods.LoadPicture6(dlgArquivo.FileName, Nothing, Nothing, Nothing, Nothing)
        ' The thumbnail is forced to 64 by 64 without keeping the aspect ratio, so a 128 by 64
        ' picture comes out squashed to 64 by 64. The callback argument is required by
        ' GetThumbnailImage, and this one just returns False.
        picImagem.Picture = imgOriginal.GetThumbnailImage(cINTWIDTHIMAGEM, cINTHEIGHTIMAGEM, Function() False, IntPtr.Zero)
        ' The full-size image is disposed once the thumbnail exists, because only the thumbnail is
        ' kept. "Nova" in the Tag marks a newly chosen picture. This handler doesn't call
        ' zzzHabilitaGrava.
        imgOriginal.Dispose()
        picImagem.Tag = "Nova"
        Exit Sub

TrataErro:
        If supTrataErro(Err, "") Then Stop
    End Sub

    Sub cmdSelecionaTermo_Click()
        Try
            dlgArquivo.DialogTitle = "Selecione o arquivo"
            dlgArquivo.Filter = "Arquivos|*.pdf;*.jpg;*.png|Todos os arquivos (*.*)|*.*"
            dlgArquivo.Flags = 4096
            dlgArquivo.CancelError = True

            ' The inner Try catches the error that CancelError raises on cancel and leaves
            ' silently, so the outer handler only reports real failures.
            Try
                dlgArquivo.ShowOpen()
            Catch objException As Exception
                Exit Sub
            End Try
            ' The chosen path is kept in the Tag, where cmdVisualizaTermo_Click checks it before
            ' any stored file.
            cmdSelecionaTermo.Tag = dlgArquivo.FileName
            cmdVisualizaTermo.Enabled = True
            zzzHabilitaGrava()
        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Sub cmdSenha_Click()
        Try
            Dim frmSenha As clrAlteracaoSenha = supInicializaFormModal(Of frmAlteracaoSenha, clrAlteracaoSenha)()

            ' Outside the desktop, the password window gets the user code and the rules from the
            ' first row of Parametros. Abs6 turns a negative stored length such as -8 into 8.
            If Not supAmbienteDesktop() Then
                frmSenha.CdUsuario = mskcdUsuario.Text
                Dim parametros As New clsContainer
                parametros.LoadFromSQL("SELECT TOP 1 nrTamanhoSenha, inSenhaForte FROM Parametros", Nothing, 0, False)
                frmSenha.TamanhoSenha = VB6Methods.Abs6(parametros.Fields("nrTamanhoSenha").AsInteger)
                frmSenha.SenhaForte = parametros.Fields("inSenhaForte").AsBoolean
            End If

            supAbreFormModal(frmSenha, "", True)

            ' An empty Senha after the window closes means nothing was changed. The desktop keeps
            ' the result of supCriptografaSenhaUsuarioForte for this user code, and other
            ' environments keep the password in upper case.
            If frmSenha.Senha <> "" Then
                If supAmbienteDesktop() Then
                    cmdSenha.Tag = supCriptografaSenhaUsuarioForte(mskcdUsuario.Text, frmSenha.Senha)
                Else
                    cmdSenha.Tag = frmSenha.Senha.ToUpper
                End If
                ' The save button is enabled directly here instead of through zzzHabilitaGrava.
                sbbButtonBar.Buttons(BOTAO_GRAVA).Enabled = True
            End If
            supVoltaCampo(mskNmUsuario)
        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Sub cmdSenha_Enter()
        zzzControleAtivo(cmdSenha)
    End Sub

    ''' <summary>
    ''' Copies the GP employee name into the full name, and copies the values held in the Tags of
    ''' the CPF/CNPJ and registration masks into their text. Each copy happens only when the source
    ''' isn't empty and differs from the current value.
    ''' </summary>
    Sub cmdSincronizaGP_Click()
        Dim blnAlteracao As Boolean

        If mskFuncionarioGP.Text <> "" Then
            If mskNmCompletoUsuario.Text <> mskFuncionarioGP.Text Then
                mskNmCompletoUsuario.Text = mskFuncionarioGP.Text
                blnAlteracao = True
            End If
        End If

        If mskNrCNPJCPF.Tag <> "" Then
            ' The text goes through Val before the comparison, so a Tag of 12345 and a text of
            ' 12345 count as equal and nothing is copied.
            If Val(mskNrCNPJCPF.Text) <> mskNrCNPJCPF.Tag Then
                mskNrCNPJCPF.Text = mskNrCNPJCPF.Tag
                blnAlteracao = True
            End If
        End If

        If mskNrMatricula.Tag <> "" Then
            If Val(mskNrMatricula.Text) <> mskNrMatricula.Tag Then
                mskNrMatricula.Text = mskNrMatricula.Tag
                blnAlteracao = True
            End If
        End If

        ' Save is enabled only if at least one field changed. Otherwise the user is told that
        ' nothing needed syncing.
        If blnAlteracao Then
            zzzHabilitaGrava()
        Else
            supSMsgBox("Nenhuma alteração efetuada. Não há dados a serem sincronizados ou eles já estão sincronizados.", vbInformation)
        End If

        ' Focus returns to the full name whether or not anything changed.
        supVoltaCampo(mskNmCompletoUsuario)
    End Sub

    Sub cmdSincronizaGP_Enter()
        zzzControleAtivo(cmdSincronizaGP)
    End Sub

    Sub cmdVisualizaTermo_Click()
        Try
            ' A newly chosen file that still exists on disk is opened first and takes precedence
            ' over the one held for the record.
            If Not String.IsNullOrEmpty(cmdSelecionaTermo.Tag) AndAlso supArquivoExiste(cmdSelecionaTermo.Tag) Then
                supAbreArquivo(Form, cmdSelecionaTermo.Tag)
                Exit Sub
            End If

            If Not String.IsNullOrEmpty(cmdVisualizaTermo.Tag) Then
                ' A numeric Tag is treated as the code of a file stored in the database. The file
                ' is exported to a new "termo-" plus GUID path under the temp folder.
                If IsNumeric(cmdVisualizaTermo.Tag) Then
                    Dim strCaminho As String = supPathCombine(supGetTempPath(), "termo-" & supGeraGUID())
                    Dim strArquivoExportado As String

                    strArquivoExportado = supExportaArquivoBanco(cmdVisualizaTermo.Tag, strCaminho)

                    If Not String.IsNullOrEmpty(strArquivoExportado) Then
                        ' After a successful export, the Tag holds the exported path, so later
                        ' clicks find a path instead of a number and open that file without
                        ' exporting again.
                        cmdVisualizaTermo.Tag = strArquivoExportado
                    End If
                End If

                If supArquivoExiste(cmdVisualizaTermo.Tag) Then supAbreArquivo(Form, cmdVisualizaTermo.Tag)
            End If
        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' The cmdW buttons only forward to the matching menu handlers, so both entry points run the
    ''' same code.
    ''' </summary>
    Sub cmdWAssociarUsuarioGrupo_Click()
        mnuAssociarUsuarioGrupo_Click()
    End Sub

    Sub cmdWCombinarPermissoes_Click()
        mnuCombinarPermissoes_Click()
    End Sub

    Sub cmdWDuplicarGrupoUsuarios_Click()
        mnuDuplicarGrupoUsuarios_Click()
    End Sub

    Sub cmdWDuplicarUsuario_Click()
        mnuDuplicarUsuario_Click()
    End Sub

    Sub cmdWImportaUsuarioAD_Click()
        mnuImportaUsuarioAD_Click()
    End Sub

#End Region

End Class
