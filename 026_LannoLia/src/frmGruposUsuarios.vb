''' <summary>
''' The form holds no logic of its own. Each handler forwards its event, unchanged, to the
''' controller returned by Controlador.
''' </summary>
Friend Class frmGruposUsuarios
    Implements ISUFormControlado(Of clrGruposUsuarios)

    ''' <summary>
    ''' The designer code runs through the InitializeComponents override, so ObjectIsInitializing is
    ''' True for exactly as long as InitializeComponent runs.
    ''' </summary>
    <DebuggerNonUserCodeAttribute()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponents()
    End Sub

    <DebuggerNonUserCodeAttribute()> Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

#Region " Declaração de objetos "
    ''' <summary>
    ''' This stays Nothing until the first read of Controlador.
    ''' </summary>
    Private glfControlador As clrGruposUsuarios

#End Region

#Region " Controladores e gancho para os controladores "

    ''' <summary>
    ''' Every handler reaches the controller through this property, so the first event to fire
    ''' creates it. Read glfControlador directly and you may get Nothing before that.
    ''' </summary>
    Public ReadOnly Property Controlador As clrGruposUsuarios Implements ISUFormControlado(Of clrGruposUsuarios).Controlador
        Get
            ' The controller is built once and then reused. Later events therefore share whatever
            ' state the controller keeps about the current selection.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new controller. Only the instance stored by Controlador receives the
    ''' form's events, so calling this directly gives a second controller that nothing drives.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrGruposUsuarios Implements ISUFormControlado(Of clrGruposUsuarios).CriaAssociaControlador   'Associando o controlador ao formulário, e vice-versa
        ' The controls are handed over as references when the controller is built. All of them are
        ' created at the start of InitializeComponent. A control added to the form must also be
        ' listed here, or the controller will not see it.
        Return New clrGruposUsuarios(Me) With _
        {.chkBloqueiaAcesso = chkBloqueiaAcesso, .chkExpirada = chkExpirada, .optNuncaExpira = optNuncaExpira, .chkInAcessoIntegrado = chkInAcessoIntegrado, _
         .chkinAdministrador = chkinAdministrador, .sbbButtonBar = sbbButtonBar, .chkInIntegradoAD = chkInIntegradoAD, .chkInIntegradoGD = chkInIntegradoGD, _
         .chkInIntegradoGP = chkInIntegradoGP, .mskFuncionarioGP = mskFuncionarioGP, .cmdSincronizaGP = cmdSincronizaGP, .mskLocalGP = mskLocalGP, _
         .cmdLimpaImagem = cmdLimpaImagem, .picImagem = picImagem, .cmdSelecionaImagem = cmdSelecionaImagem, .dlgArquivo = dlgArquivo, .cmdSenha = cmdSenha, _
         .mskcdUsuario = mskcdUsuario, .mskNmUsuario = mskNmUsuario, .mskNmCompletoUsuario = mskNmCompletoUsuario, .mskNrCNPJCPF = mskNrCNPJCPF, _
         .mskNrMatricula = mskNrMatricula, .fraGrupoUsuario = fraGrupoUsuario, .fraUsuario = fraUsuario, .mnuAlterarSenha = mnuAlterarSenha, _
         .mnuAssociarUsuarioGrupo = mnuAssociarUsuarioGrupo, .tvwGruposUsuarios = tvwGruposUsuarios, .mnuCombinarPermissoes = mnuCombinarPermissoes, _
         .mnuDuplicarGrupoUsuarios = mnuDuplicarGrupoUsuarios, .mnuNovoGrupoUsuarios = mnuNovoGrupoUsuarios, .mnuDuplicarUsuario = mnuDuplicarUsuario, _
         .mnuNovoUsuario = mnuNovoUsuario, .mnuImportaUsuarioAD = mnuImportaUsuarioAD, .mskDsEmail = mskDsEmail, _
         .mskNmUsuarioAcessoIntegrado = mskNmUsuarioAcessoIntegrado, .mnuNovoUsuarioSemNumeracaoAutomatica = mnuNovoUsuarioSemNumeracaoAutomatica, _
         .mnuPermissoes = mnuPermissoes, .mnuRemoverGrupoUsuarios = mnuRemoverGrupoUsuarios, .mnuRemoverUsuario = mnuRemoverUsuario, _
         .mskcdGrupoUsuario = mskcdGrupoUsuario, .mskdsGrupoUsuario = mskdsGrupoUsuario, .mskDsObservacoes = mskDsObservacoes, _
         .mskAutorizador = mskAutorizador, .cmdSelecionaTermo = cmdSelecionaTermo, .cmdVisualizaTermo = cmdVisualizaTermo, .mskFiltro = mskFiltro, _
         .msknmGrupoUsuario = msknmGrupoUsuario, .mskNrCelular = mskNrCelular, .mskNrDiasExpiracao = mskNrDiasExpiracao, .optExpiraEm = optExpiraEm, _
         .mnuGrupoUsuarios = mnuGrupoUsuarios, .timDragDrop = timDragDrop, .timPopUp = timPopUp, .mnuTraco1 = mnuTraco1, .mnuTraco2 = mnuTraco2, _
         .mnuTraco3 = mnuTraco3, .imlIcones = imlIcones, .fraPropriedades = fraPropriedades, .cmdSincronizaAD = cmdSincronizaAD, .Label1 = Label1}
    End Function


    'Controladores: 
    Private Sub chkBloqueiaAcesso_Click() Handles chkBloqueiaAcesso.Click  'Evento associado a um controle que sofre alterações
        Controlador.chkBloqueiaAcesso_Click()
    End Sub

    Private Sub chkBloqueiaAcesso_Enter() Handles chkBloqueiaAcesso.Enter
        Controlador.chkBloqueiaAcesso_Enter()
    End Sub

    Private Sub chkExpirada_Click() Handles chkExpirada.Click  'Evento associado a um controle que sofre alterações
        Controlador.chkExpirada_Click()
    End Sub

    Private Sub chkExpirada_Enter() Handles chkExpirada.Enter
        Controlador.chkExpirada_Enter()
    End Sub

    Private Sub chkInAcessoIntegrado_Click() Handles chkInAcessoIntegrado.Click  'Evento associado a um controle que sofre alterações
        Controlador.chkInAcessoIntegrado_Click()
    End Sub

    Private Sub chkInAcessoIntegrado_Enter() Handles chkInAcessoIntegrado.Enter
        Controlador.chkInAcessoIntegrado_Enter()
    End Sub

    Private Sub chkinAdministrador_Click() Handles chkinAdministrador.Click  'Evento associado a um controle que sofre alterações
        Controlador.chkinAdministrador_Click()
    End Sub

    Private Sub chkinAdministrador_Enter() Handles chkinAdministrador.Enter
        Controlador.chkinAdministrador_Enter()
    End Sub


    Private Sub chkInIntegradoGD_Click() Handles chkInIntegradoGD.Click  'Evento associado a um controle que sofre alterações
        Controlador.chkInIntegradoGD_Click()
    End Sub

    Private Sub chkInIntegradoGD_Enter() Handles chkInIntegradoGD.Enter
        Controlador.chkInIntegradoGD_Enter()
    End Sub


    Private Sub chkInIntegradoAD_Click() Handles chkInIntegradoAD.Click  'Evento associado a um controle que sofre alterações
        Controlador.chkInIntegradoAD_Click()
    End Sub

    Private Sub chkInIntegradoAD_Enter() Handles chkInIntegradoAD.Enter
        Controlador.chkInIntegradoAD_Enter()
    End Sub


    Private Sub chkInIntegradoGP_Click() Handles chkInIntegradoGP.Click  'Evento associado a um controle que sofre alterações
        Controlador.chkInIntegradoGP_Click()
    End Sub

    Private Sub chkInIntegradoGP_Enter() Handles chkInIntegradoGP.Enter
        Controlador.chkInIntegradoGP_Enter()
    End Sub

    Private Sub cmdLimpaImagem_Click() Handles cmdLimpaImagem.Click  'Evento associado a um controle que sofre alterações
        Controlador.cmdLimpaImagem_Click()
    End Sub

    Private Sub cmdSelecionaImagem_Click() Handles cmdSelecionaImagem.Click  'Evento associado a um controle que sofre alterações
        Controlador.cmdSelecionaImagem_Click()
    End Sub

    Private Sub cmdSelecionaTermo_Click() Handles cmdSelecionaTermo.Click  'Evento associado a um controle que sofre alterações
        Controlador.cmdSelecionaTermo_Click()
    End Sub

    Private Sub cmdSenha_Click() Handles cmdSenha.Click  'Evento associado a um controle que sofre alterações
        Controlador.cmdSenha_Click()
    End Sub

    Private Sub cmdSenha_Enter() Handles cmdSenha.Enter
        Controlador.cmdSenha_Enter()
    End Sub

    Private Sub cmdSincronizaGP_Click() Handles cmdSincronizaGP.Click  'Evento associado a um controle que sofre alterações
        Controlador.cmdSincronizaGP_Click()
    End Sub

    Private Sub cmdSincronizaGP_Enter() Handles cmdSincronizaGP.Enter
        Controlador.cmdSincronizaGP_Enter()
    End Sub

    Private Sub cmdVisualizaTermo_Click() Handles cmdVisualizaTermo.Click  'Evento associado a um controle que sofre alterações
        Controlador.cmdVisualizaTermo_Click()
    End Sub

    Private Sub Form_Load() Handles Me.Load  'Evento chamado quando o form é carregado
        ' The controller's load runs first, before the frame colours and positions below are
        ' changed.
        Controlador.Form_Load()
        'Estes frames não aparecem, e as cores são diferentes. Manipulados no load para não afetar o designer
        Try
            ' In the designer the two frames have different background colours, which set them
            ' apart while editing. At run time both take the system control colour.
            fraGrupoUsuario.BackColor = System.Drawing.SystemColors.Control
            fraUsuario.BackColor = System.Drawing.SystemColors.Control

            ' The user frame is placed exactly over the group frame, so the two share one spot in
            ' the properties area. This holds even if one is moved in the designer.
            fraUsuario.Top = fraGrupoUsuario.Top
            fraUsuario.Left = fraGrupoUsuario.Left
        Catch
            ' Stop only runs when supTrataErro returns True. It pauses in the debugger, and the
            ' load continues past it.
            If supTrataErro(Err(), "") Then Stop
        End Try
    End Sub

    Private Sub Form_Paint() Handles Me.Paint  'Evento chamado quando o form é pintado
        Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
        ' Cancel is passed by reference so a value set by the controller reaches the caller
        ' deciding the unload.
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mnuAlterarSenha_Click() Handles mnuAlterarSenha.Click  'Evento associado a um menu
        Controlador.mnuAlterarSenha_Click()
    End Sub

    Private Sub mnuAssociarUsuarioGrupo_Click() Handles mnuAssociarUsuarioGrupo.Click  'Evento associado a um menu
        Controlador.mnuAssociarUsuarioGrupo_Click()
    End Sub

    Private Sub mnuCombinarPermissoes_Click() Handles mnuCombinarPermissoes.Click  'Evento associado a um menu
        Controlador.mnuCombinarPermissoes_Click()
    End Sub

    Private Sub mnuDuplicarGrupoUsuarios_Click() Handles mnuDuplicarGrupoUsuarios.Click  'Evento associado a um menu
        Controlador.mnuDuplicarGrupoUsuarios_Click()
    End Sub

    Private Sub mnuDuplicarUsuario_Click() Handles mnuDuplicarUsuario.Click  'Evento associado a um menu
        Controlador.mnuDuplicarUsuario_Click()
    End Sub

    Private Sub mnuImportaUsuarioAD_Click() Handles mnuImportaUsuarioAD.Click  'Evento associado a um menu
        Controlador.mnuImportaUsuarioAD_Click()
    End Sub

    Private Sub mnuNovoGrupoUsuarios_Click() Handles mnuNovoGrupoUsuarios.Click  'Evento associado a um menu
        Controlador.mnuNovoGrupoUsuarios_Click()
    End Sub

    Private Sub mnuNovoUsuario_Click() Handles mnuNovoUsuario.Click  'Evento associado a um menu
        Controlador.mnuNovoUsuario_Click()
    End Sub

    Private Sub mnuNovoUsuarioSemNumeracaoAutomatica_Click() Handles mnuNovoUsuarioSemNumeracaoAutomatica.Click  'Evento associado a um menu
        Controlador.mnuNovoUsuarioSemNumeracaoAutomatica_Click()
    End Sub

    Private Sub mnuPermissoes_Click() Handles mnuPermissoes.Click  'Evento associado a um menu
        Controlador.mnuPermissoes_Click()
    End Sub

    Private Sub mnuRemoverGrupoUsuarios_Click() Handles mnuRemoverGrupoUsuarios.Click  'Evento associado a um menu
        Controlador.mnuRemoverGrupoUsuarios_Click()
    End Sub

    Private Sub mnuRemoverUsuario_Click() Handles mnuRemoverUsuario.Click  'Evento associado a um menu
        Controlador.mnuRemoverUsuario_Click()
    End Sub

    Public Sub mskAutorizador_ButtonClick() Handles mskAutorizador.ButtonClick
        Controlador.mskAutorizador_ButtonClick()
    End Sub

    Public Sub mskAutorizador_Enter() Handles mskAutorizador.Enter
        Controlador.mskAutorizador_Enter()
    End Sub

    ''' <summary>
    ''' The code field has Locked6 set and TabStop off, so its Change events come from code setting
    ''' the value rather than from typing.
    ''' </summary>
    Private Sub mskcdGrupoUsuario_Change() Handles mskcdGrupoUsuario.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskcdGrupoUsuario_Change()
    End Sub

    Private Sub mskcdGrupoUsuario_Enter() Handles mskcdGrupoUsuario.Enter
        Controlador.mskcdGrupoUsuario_Enter()
    End Sub

    Private Sub mskcdUsuario_Enter() Handles mskcdUsuario.Enter
        Controlador.mskcdUsuario_Enter()
    End Sub

    Private Sub mskDsEmail_Change() Handles mskDsEmail.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskDsEmail_Change()
    End Sub

    Private Sub mskDsEmail_Enter() Handles mskDsEmail.Enter
        Controlador.mskDsEmail_Enter()
    End Sub

    Private Sub mskDsEmail_Leave() Handles mskDsEmail.Leave
        Controlador.mskDsEmail_Leave()
    End Sub

    Private Sub mskdsGrupoUsuario_Change() Handles mskdsGrupoUsuario.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskdsGrupoUsuario_Change()
    End Sub

    Private Sub mskdsGrupoUsuario_Enter() Handles mskdsGrupoUsuario.Enter
        Controlador.mskdsGrupoUsuario_Enter()
    End Sub

    ''' <summary>
    ''' KeyAscii is passed by reference so the controller can replace or drop the typed character
    ''' before the field receives it.
    ''' </summary>
    Private Sub mskdsGrupoUsuario_KeyPress(ByRef KeyAscii As Short) Handles mskdsGrupoUsuario.KeyPress
        Controlador.mskdsGrupoUsuario_KeyPress(KeyAscii)
    End Sub

    Private Sub mskdsGrupoUsuario_Leave() Handles mskdsGrupoUsuario.Leave
        Controlador.mskdsGrupoUsuario_Leave()
    End Sub

    Private Sub mskDsObservacoes_Change() Handles mskDsObservacoes.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskDsObservacoes_Change()
    End Sub

    Private Sub mskDsObservacoes_Enter() Handles mskDsObservacoes.Enter
        Controlador.mskDsObservacoes_Enter()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are passed by reference so the controller can change or swallow the key in
    ''' the filter box.
    ''' </summary>
    Private Sub mskFiltro_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskFiltro.KeyDown
        Controlador.mskFiltro_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub mskFuncionarioGP_ButtonClick() Handles mskFuncionarioGP.ButtonClick
        Controlador.mskFuncionarioGP_ButtonClick()
    End Sub

    Private Sub mskFuncionarioGP_Enter() Handles mskFuncionarioGP.Enter
        Controlador.mskFuncionarioGP_Enter()
    End Sub

    Private Sub mskLocalGP_Enter() Handles mskLocalGP.Enter
        Controlador.mskLocalGP_Enter()
    End Sub


    Private Sub mskNmCompletoUsuario_Change() Handles mskNmCompletoUsuario.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskNmCompletoUsuario_Change()
    End Sub

    Private Sub mskNmCompletoUsuario_Enter() Handles mskNmCompletoUsuario.Enter
        Controlador.mskNmCompletoUsuario_Enter()
    End Sub

    Private Sub msknmCompletoUsuario_KeyPress(ByRef KeyAscii As Short) Handles mskNmCompletoUsuario.KeyPress
        Controlador.msknmCompletoUsuario_KeyPress(KeyAscii)
    End Sub

    Private Sub mskNmCompletoUsuario_Leave() Handles mskNmCompletoUsuario.Leave
        Controlador.mskNmCompletoUsuario_Leave()
    End Sub


    Private Sub msknmGrupoUsuario_Change() Handles msknmGrupoUsuario.Change  'Evento associado a um controle que sofre alterações
        Controlador.msknmGrupoUsuario_Change()
    End Sub

    Private Sub msknmGrupoUsuario_Enter() Handles msknmGrupoUsuario.Enter
        Controlador.msknmGrupoUsuario_Enter()
    End Sub

    Private Sub msknmGrupoUsuario_KeyPress(ByRef KeyAscii As Short) Handles msknmGrupoUsuario.KeyPress
        Controlador.msknmGrupoUsuario_KeyPress(KeyAscii)
    End Sub

    Private Sub msknmGrupoUsuario_Leave() Handles msknmGrupoUsuario.Leave
        Controlador.msknmGrupoUsuario_Leave()
    End Sub

    ''' <summary>
    ''' Visual Basic names are not case-sensitive, and the Handles clause does the binding. A
    ''' differently cased Sub name such as this one stays attached to mskNmUsuario.
    ''' </summary>
    Private Sub msknmUsuario_Change() Handles mskNmUsuario.Change  'Evento associado a um controle que sofre alterações
        Controlador.msknmUsuario_Change()
    End Sub

    Private Sub msknmUsuario_Enter() Handles mskNmUsuario.Enter
        Controlador.msknmUsuario_Enter()
    End Sub

    Private Sub mskNmUsuario_KeyPress(ByRef KeyAscii As Short) Handles mskNmUsuario.KeyPress
        Controlador.mskNmUsuario_KeyPress(KeyAscii)
    End Sub

    Private Sub msknmUsuario_Leave() Handles mskNmUsuario.Leave
        Controlador.msknmUsuario_Leave()
    End Sub

    Private Sub mskNmUsuarioAcessoIntegrado_Change() Handles mskNmUsuarioAcessoIntegrado.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskNmUsuarioAcessoIntegrado_Change()
    End Sub

    Private Sub mskNmUsuarioAcessoIntegrado_ButtonClick() Handles mskNmUsuarioAcessoIntegrado.ButtonClick
        Controlador.mskNmUsuarioAcessoIntegrado_ButtonClick()
    End Sub

    Private Sub mskNmUsuarioAcessoIntegrado_Enter() Handles mskNmUsuarioAcessoIntegrado.Enter
        Controlador.mskNmUsuarioAcessoIntegrado_Enter()
    End Sub

    Private Sub mskNmUsuarioAcessoIntegrado_Leave() Handles mskNmUsuarioAcessoIntegrado.Leave
        Controlador.mskNmUsuarioAcessoIntegrado_Leave()
    End Sub

    Private Sub mskNrCelular_Change() Handles mskNrCelular.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskNrCelular_Change()
    End Sub

    Private Sub mskNrCelular_Enter() Handles mskNrCelular.Enter
        Controlador.mskNrCelular_Enter()
    End Sub

    Private Sub mskNrCelular_Leave() Handles mskNrCelular.Leave
        Controlador.mskNrCelular_Leave()
    End Sub

    ''' <summary>
    ''' The field's tooltip states that only blocked users may have a blank or duplicate CPF. The
    ''' mask expects 11 digits as 000.000.000-00, and ConsiderNumberAsString is set.
    ''' </summary>
    Private Sub mskNrCNPJCPF_Change() Handles mskNrCNPJCPF.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskNrCNPJCPF_Change()
    End Sub

    Private Sub mskNrCNPJCPF_ButtonClick() Handles mskNrCNPJCPF.ButtonClick
        Controlador.mskNrCNPJCPF_ButtonClick()
    End Sub

    Private Sub mskNrCNPJCPF_Enter() Handles mskNrCNPJCPF.Enter
        Controlador.mskNrCNPJCPF_Enter()
    End Sub

    Private Sub mskNrCNPJCPF_Leave() Handles mskNrCNPJCPF.Leave
        Controlador.mskNrCNPJCPF_Leave()
    End Sub

    Private Sub mskNrDiasExpiracao_Change() Handles mskNrDiasExpiracao.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskNrDiasExpiracao_Change()
    End Sub

    Private Sub mskNrDiasExpiracao_Enter() Handles mskNrDiasExpiracao.Enter
        Controlador.mskNrDiasExpiracao_Enter()
    End Sub

    Private Sub mskNrDiasExpiracao_Leave() Handles mskNrDiasExpiracao.Leave
        Controlador.mskNrDiasExpiracao_Leave()
    End Sub

    Private Sub mskNrMatricula_Change() Handles mskNrMatricula.Change  'Evento associado a um controle que sofre alterações
        Controlador.mskNrMatricula_Change()
    End Sub

    Private Sub mskNrMatricula_Enter() Handles mskNrMatricula.Enter
        Controlador.mskNrMatricula_Enter()
    End Sub

    Private Sub mskNrMatricula_Leave() Handles mskNrMatricula.Leave
        Controlador.mskNrMatricula_Leave()
    End Sub

    ''' <summary>
    ''' The days field starts disabled and Required, and Nunca expira starts checked. The days value
    ''' only applies once Expira em is chosen.
    ''' </summary>
    Private Sub optExpiraEm_Click() Handles optExpiraEm.Click  'Evento associado a um controle que sofre alterações
        Controlador.optExpiraEm_Click()
    End Sub

    Private Sub optExpiraEm_Enter() Handles optExpiraEm.Enter
        Controlador.optExpiraEm_Enter()
    End Sub

    ''' <summary>
    ''' Nunca expira is the option checked in the designer, so this is the default state of a user
    ''' shown before the controller changes it.
    ''' </summary>
    Private Sub optNuncaExpira_Click() Handles optNuncaExpira.Click  'Evento associado a um controle que sofre alterações
        Controlador.optNuncaExpira_Click()
    End Sub

    Private Sub optNuncaExpira_Enter() Handles optNuncaExpira.Enter
        Controlador.optNuncaExpira_Enter()
    End Sub

    Private Sub picImagem_Change() Handles picImagem.Change  'Evento associado a um controle que sofre alterações
        Controlador.picImagem_Change()
    End Sub

    ''' <summary>
    ''' The Exclui button starts disabled and has CausesValidation off, so deleting does not first
    ''' validate the field being left.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui  'Exclui um item do banco de dados
        Controlador.sbbButtonBar_Exclui()
    End Sub

    ''' <summary>
    ''' The Grava button starts disabled, so this event only comes after the controller enables it.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava  'Insere ou atualiza um item no banco de dados
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime  'Imprime um relatório associado a tabela
        Controlador.sbbButtonBar_Imprime()
    End Sub

    ''' <summary>
    ''' parEvento is passed through as a string. The controller decides what each value means.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    ''' <summary>
    ''' timDragDrop starts disabled with a 100 ms interval, so it ticks only after the controller
    ''' enables it.
    ''' </summary>
    Private Sub timDragDrop_Timer() Handles timDragDrop.Timer  'Evento associado ao início de uma movimentação nos nodos
        Controlador.timDragDrop_Timer()
    End Sub

    ''' <summary>
    ''' timPopUp starts disabled with a 60 ms interval. Like the drag timer, it ticks only after the
    ''' controller enables it.
    ''' </summary>
    Private Sub timPopUp_Timer() Handles timPopUp.Timer  'Evento associado ao popup que cobre a tela durante uma execução
        Controlador.timPopUp_Timer()
    End Sub


    Private Sub tvwGruposUsuarios_Collapse(ByVal Node As VBLibrary.VB6Node) Handles tvwGruposUsuarios.Collapse
        Controlador.tvwGruposUsuarios_Collapse(Node)
    End Sub


    ''' <summary>
    ''' Source and the coordinates are passed by reference, as the tree control declares them.
    ''' </summary>
    Private Sub tvwGruposUsuarios_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single) Handles tvwGruposUsuarios.DragDrop
        Controlador.tvwGruposUsuarios_DragDrop(Source, x, y)
    End Sub

    ''' <summary>
    ''' State is passed by reference with the coordinates, so the controller receives the drag state
    ''' the tree reports.
    ''' </summary>
    Private Sub tvwGruposUsuarios_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Short) Handles tvwGruposUsuarios.DragOver
        Controlador.tvwGruposUsuarios_DragOver(Source, x, y, State)
    End Sub


    Private Sub tvwGruposUsuarios_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwGruposUsuarios.MouseDown
        Controlador.tvwGruposUsuarios_MouseDown(Button, Shift, x, y)
    End Sub

    Private Sub tvwGruposUsuarios_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwGruposUsuarios.MouseMove
        Controlador.tvwGruposUsuarios_MouseMove(Button, Shift, x, y)
    End Sub

    Private Sub tvwGruposUsuarios_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwGruposUsuarios.MouseUp
        Controlador.tvwGruposUsuarios_MouseUp(Button, Shift, x, y)
    End Sub

    ''' <summary>
    ''' Switching between group and user detail is handled by the controller here. The form only
    ''' stacks the two frames in Form_Load.
    ''' </summary>
    Private Sub tvwGruposUsuarios_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles tvwGruposUsuarios.NodeClick
        Controlador.tvwGruposUsuarios_NodeClick(Node)
    End Sub


#End Region

#Region "Evento de load do formulário"

#End Region


#Region "Eventos de alteração na interface gráfica"

#End Region


#Region "Botões, menus e afins"

#End Region

End Class
