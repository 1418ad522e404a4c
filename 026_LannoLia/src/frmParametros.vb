' Forwards every control and form event of this parameters screen to one controller object, so the
' form itself holds no settings logic. The controller is created on first access to Controlador.
' CriaAssociaControlador builds it from the form instance and the form's controls, which lets the
' controller read and change those controls directly. Each handler in the forwarding region only
' calls the controller method of the same name. Arguments are passed straight through where the
' event has them, which is only for KeyUp and NodeClick.
Imports VBLibrary

Partial Friend Class frmParametros
    Implements ISUFormControlado(Of clrParametros)

    ''' <summary>
    ''' The constructor only runs InitializeComponents. That override sets ObjectIsInitializing to
    ''' True just for the duration of the designer's InitializeComponent, so any code that reads the
    ''' flag can tell designer setup apart from later changes. DebuggerNonUserCode makes the
    ''' debugger step over these two methods.
    ''' </summary>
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

#Region "Código Controler"

    ''' <summary>
    ''' Cached controller. It stays Nothing until Controlador is first read and is never cleared, so
    ''' one form instance keeps a single controller for its whole lifetime.
    ''' </summary>
    Private glfControlador As clrParametros
    ''' <summary>
    ''' Implements the interface's Controlador. Every forwarding handler below goes through this
    ''' property, so whichever event fires first creates the controller.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrParametros Implements ISUFormControlado(Of clrParametros).Controlador
        Get
            ' Nothing is the only signal that the controller is missing. Later reads return the
            ' cached instance and do not call CriaAssociaControlador again.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            ' Returns the same instance on every call after the first, so state kept by the
            ' controller carries across events.
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Public, and it does not touch glfControlador. Calling it directly returns a new controller
    ''' that is separate from the one Controlador caches, with its own references to the same
    ''' controls.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrParametros Implements ISUFormControlado(Of clrParametros).CriaAssociaControlador
        ' The object initializer assigns the members only after the clrParametros constructor has
        ' returned. That constructor receives the form but sees none of these control members set
        ' yet. A control the controller needs must be listed here, with a matching member on
        ' clrParametros, or the controller will not reach it.
        Return New clrParametros(Me) With {
            .cboDriver = cboDriver,
            .cboDSN = cboDSN,
            .lblDriver = lblDriver,
            .mskServer = mskServer,
            .chkEnterComoTab = chkEnterComoTab,
            .chkInAcessoEstendido = chkInAcessoEstendido,
            .chkInAcessoIntegrado = chkInAcessoIntegrado,
            .chkInAutenticacaoCPF = chkInAutenticacaoCPF,
            .chkInBloqueioDocumentoFD = chkInBloqueioDocumentoFD,
            .chkInDesativada = chkInDesativada,
            .chkInIntegradoAD = chkInIntegradoAD,
            .chkInIntegradoADExclusivo = chkInIntegradoADExclusivo,
            .chkInIntegradoGP = chkInIntegradoGP,
            .chkInIntegradoGPExclusivo = chkInIntegradoGPExclusivo,
            .chkInLimpezaAutomatica = chkInLimpezaAutomatica,
            .mskNrDias = mskNrDias,
            .chkInSenhaForte = chkInSenhaForte,
            .chkInSubstituiArquivo = chkInSubstituiArquivo,
            .chkInUtilizacaoLog = chkInUtilizacaoLog,
            .lblNrDias = lblNrDias,
            .chkNrTamanhoSenha = chkNrTamanhoSenha,
            .mskNrTamanhoSenha = mskNrTamanhoSenha,
            .chkNrTentativasAcesso = chkNrTentativasAcesso,
            .mskNrTentativasAcesso = mskNrTentativasAcesso,
            .chkNrTentativasBloqueio = chkNrTentativasBloqueio,
            .mskNrTentativasBloqueio = mskNrTentativasBloqueio,
            .cmdAplica = cmdAplica,
            .mskDatabase = mskDatabase,
            .tvwSistemas = tvwSistemas,
            .mskPWD = mskPWD,
            .mskUID = mskUID,
            .optInPersonalizada_001 = optInPersonalizada_001,
            .cmdTestaConexao = cmdTestaConexao,
            .optInPersonalizada_000 = optInPersonalizada_000,
            .fraEventos = fraEventos,
            .fraOpcoesGerais = fraOpcoesGerais,
            .fraAcessoSistema = fraAcessoSistema,
            .fraSistemas = fraSistemas,
            .fraDadosConexao = fraDadosConexao,
            .mskTempoProtecaoTela = mskTempoProtecaoTela,
            .optMicrosoftExcel = optMicrosoftExcel,
            .optOpenOffice = optOpenOffice,
            .sbbButtonBar = sbbButtonBar,
            .optInTipoConsulta_000 = optInTipoConsulta_000,
            .optInTipoConsulta_001 = optInTipoConsulta_001,
            .tabParametros = tabParametros,
            .lblDSN = lblDSN,
            .fraConfiguracaoGD = fraConfiguracaoGD,
            .chkIntegradoGD = chkIntegradoGD,
            .mskProvedorGD = mskProvedorGD,
            .mskServidorGD = mskServidorGD,
            .mskTokenAdministradorGD = mskTokenAdministradorGD,
            .mskCategoriaAssuntoGD = mskCategoriaAssuntoGD,
            .mskURLProvedorGD = mskURLProvedorGD,
            .mskTimerNotificacaoGD = mskTimerNotificacaoGD,
            .fraAutenticacaoGD = fraAutenticacaoGD,
            .mskServidorAuth = mskServidorAuth,
            .mskSegredoAuth = mskSegredoAuth,
            .mskMunicipioTenant = mskMunicipioTenant,
            .mskEntidadeTenant = mskEntidadeTenant}
    End Function

#Region "formulário -> controlador"

    ''' <summary>
    ''' From here on each handler is a one-line relay. The controller method name repeats the
    ''' control and event name, for example cboDriver.Change goes to Controlador.cboDriver_Change. A
    ''' new control event needs both a handler here and a matching method on clrParametros.
    ''' </summary>
    Private Sub cboDriver_Change() Handles cboDriver.Change
        Controlador.cboDriver_Change()
    End Sub

    Private Sub cboDriver_Click() Handles cboDriver.Click
        Controlador.cboDriver_Click()
    End Sub

    Private Sub cboDriver_Enter() Handles cboDriver.Enter
        Controlador.cboDriver_Enter()
    End Sub

    Private Sub cboDSN_Change() Handles cboDSN.Change
        Controlador.cboDSN_Change()
    End Sub

    Private Sub cboDSN_Click() Handles cboDSN.Click
        Controlador.cboDSN_Click()
    End Sub

    Private Sub chkEnterComoTab_Click() Handles chkEnterComoTab.Click
        Controlador.chkEnterComoTab_Click()
    End Sub

    Private Sub chkEnterComoTab_Enter() Handles chkEnterComoTab.Enter
        Controlador.chkEnterComoTab_Enter()
    End Sub

    Private Sub chkInAcessoEstendido_Click() Handles chkInAcessoEstendido.Click
        Controlador.chkInAcessoEstendido_Click()
    End Sub

    Private Sub chkInAcessoEstendido_Enter() Handles chkInAcessoEstendido.Enter
        Controlador.chkInAcessoEstendido_Enter()
    End Sub

    Private Sub chkInAcessoIntegrado_Click() Handles chkInAcessoIntegrado.Click
        Controlador.chkInAcessoIntegrado_Click()
    End Sub

    Private Sub chkInAcessoIntegrado_Enter() Handles chkInAcessoIntegrado.Enter
        Controlador.chkInAcessoIntegrado_Enter()
    End Sub

    Private Sub chkInAutenticacaoCPF_Click() Handles chkInAutenticacaoCPF.Click
        Controlador.chkInAutenticacaoCPF_Click()
    End Sub

    Private Sub chkInAutenticacaoCPF_Enter() Handles chkInAutenticacaoCPF.Enter
        Controlador.chkInAutenticacaoCPF_Enter()
    End Sub

    Private Sub chkInBloqueioDocumentoFD_Click() Handles chkInBloqueioDocumentoFD.Click
        Controlador.chkInBloqueioDocumentoFD_Click()
    End Sub

    Private Sub chkInBloqueioDocumentoFD_Enter() Handles chkInBloqueioDocumentoFD.Enter
        Controlador.chkInBloqueioDocumentoFD_Enter()
    End Sub

    ''' <summary>
    ''' chkInDesativada forwards Click only. The same holds for chkInIntegradoADExclusivo,
    ''' chkInIntegradoGPExclusivo and chkInSenhaForte, so the controller gets no Enter notice for
    ''' these four.
    ''' </summary>
    Private Sub chkInDesativada_Click() Handles chkInDesativada.Click
        Controlador.chkInDesativada_Click()
    End Sub

    Private Sub chkInIntegradoAD_Click() Handles chkInIntegradoAD.Click
        Controlador.chkInIntegradoAD_Click()
    End Sub

    Private Sub chkInIntegradoAD_Enter() Handles chkInIntegradoAD.Enter
        Controlador.chkInIntegradoAD_Enter()
    End Sub

    Private Sub chkInIntegradoADExclusivo_Click() Handles chkInIntegradoADExclusivo.Click
        Controlador.chkInIntegradoADExclusivo_Click()
    End Sub

    Private Sub chkInIntegradoGP_Click() Handles chkInIntegradoGP.Click
        Controlador.chkInIntegradoGP_Click()
    End Sub

    Private Sub chkInIntegradoGP_Enter() Handles chkInIntegradoGP.Enter
        Controlador.chkInIntegradoGP_Enter()
    End Sub

    Private Sub chkInIntegradoGPExclusivo_Click() Handles chkInIntegradoGPExclusivo.Click
        Controlador.chkInIntegradoGPExclusivo_Click()
    End Sub

    Private Sub chkInLimpezaAutomatica_Click() Handles chkInLimpezaAutomatica.Click
        Controlador.chkInLimpezaAutomatica_Click()
    End Sub

    Private Sub chkInLimpezaAutomatica_Enter() Handles chkInLimpezaAutomatica.Enter
        Controlador.chkInLimpezaAutomatica_Enter()
    End Sub

    Private Sub chkInSenhaForte_Click() Handles chkInSenhaForte.Click
        Controlador.chkInSenhaForte_Click()
    End Sub

    Private Sub chkInSubstituiArquivo_Click() Handles chkInSubstituiArquivo.Click
        Controlador.chkInSubstituiArquivo_Click()
    End Sub

    Private Sub chkInSubstituiArquivo_Enter() Handles chkInSubstituiArquivo.Enter
        Controlador.chkInSubstituiArquivo_Enter()
    End Sub

    Private Sub chkInUtilizacaoLog_Click() Handles chkInUtilizacaoLog.Click
        Controlador.chkInUtilizacaoLog_Click()
    End Sub

    Private Sub chkInUtilizacaoLog_Enter() Handles chkInUtilizacaoLog.Enter
        Controlador.chkInUtilizacaoLog_Enter()
    End Sub

    Private Sub chkNrTamanhoSenha_Click() Handles chkNrTamanhoSenha.Click
        Controlador.chkNrTamanhoSenha_Click()
    End Sub

    Private Sub chkNrTamanhoSenha_Enter() Handles chkNrTamanhoSenha.Enter
        Controlador.chkNrTamanhoSenha_Enter()
    End Sub

    Private Sub chkNrTentativasAcesso_Click() Handles chkNrTentativasAcesso.Click
        Controlador.chkNrTentativasAcesso_Click()
    End Sub

    Private Sub chkNrTentativasAcesso_Enter() Handles chkNrTentativasAcesso.Enter
        Controlador.chkNrTentativasAcesso_Enter()
    End Sub

    Private Sub chkNrTentativasBloqueio_Click() Handles chkNrTentativasBloqueio.Click
        Controlador.chkNrTentativasBloqueio_Click()
    End Sub

    Private Sub chkNrTentativasBloqueio_Enter() Handles chkNrTentativasBloqueio.Enter
        Controlador.chkNrTentativasBloqueio_Enter()
    End Sub

    ''' <summary>
    ''' Button clicks go to the controller like any other event. Applying settings and testing the
    ''' connection are handled there, not in the form.
    ''' </summary>
    Private Sub cmdAplica_Click() Handles cmdAplica.Click
        Controlador.cmdAplica_Click()
    End Sub

    Private Sub cmdTestaConexao_Click() Handles cmdTestaConexao.Click
        Controlador.cmdTestaConexao_Click()
    End Sub

    Private Sub cmdTestaConexao_Enter() Handles cmdTestaConexao.Enter
        Controlador.cmdTestaConexao_Enter()
    End Sub

    ''' <summary>
    ''' Load and Paint are forwarded the same way. Paint is raised on every repaint, so whatever the
    ''' controller does in Form_Paint runs many times during the form's life.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' mskDatabase forwards only Change. The same holds for mskPWD, mskServer and mskUID, so these
    ''' connection fields report edits but not focus changes.
    ''' </summary>
    Private Sub mskDatabase_Change() Handles mskDatabase.Change
        Controlador.mskDatabase_Change()
    End Sub

    ''' <summary>
    ''' The numeric masked fields forward Change, Enter and Leave. This lets the controller react to
    ''' typing and also to focus arriving or leaving.
    ''' </summary>
    Private Sub mskNrDias_Change() Handles mskNrDias.Change
        Controlador.mskNrDias_Change()
    End Sub

    Private Sub mskNrDias_Enter() Handles mskNrDias.Enter
        Controlador.mskNrDias_Enter()
    End Sub

    Private Sub mskNrDias_Leave() Handles mskNrDias.Leave
        Controlador.mskNrDias_Leave()
    End Sub

    Private Sub mskNrTamanhoSenha_Change() Handles mskNrTamanhoSenha.Change
        Controlador.mskNrTamanhoSenha_Change()
    End Sub

    Private Sub mskNrTamanhoSenha_Enter() Handles mskNrTamanhoSenha.Enter
        Controlador.mskNrTamanhoSenha_Enter()
    End Sub

    Private Sub mskNrTamanhoSenha_Leave() Handles mskNrTamanhoSenha.Leave
        Controlador.mskNrTamanhoSenha_Leave()
    End Sub

    Private Sub mskNrTentativasAcesso_Change() Handles mskNrTentativasAcesso.Change
        Controlador.mskNrTentativasAcesso_Change()
    End Sub

    Private Sub mskNrTentativasAcesso_Enter() Handles mskNrTentativasAcesso.Enter
        Controlador.mskNrTentativasAcesso_Enter()
    End Sub

    Private Sub mskNrTentativasAcesso_Leave() Handles mskNrTentativasAcesso.Leave
        Controlador.mskNrTentativasAcesso_Leave()
    End Sub

    Private Sub mskNrTentativasBloqueio_Change() Handles mskNrTentativasBloqueio.Change
        Controlador.mskNrTentativasBloqueio_Change()
    End Sub

    Private Sub mskNrTentativasBloqueio_Enter() Handles mskNrTentativasBloqueio.Enter
        Controlador.mskNrTentativasBloqueio_Enter()
    End Sub

    Private Sub mskNrTentativasBloqueio_Leave() Handles mskNrTentativasBloqueio.Leave
        Controlador.mskNrTentativasBloqueio_Leave()
    End Sub

    Private Sub mskPWD_Change() Handles mskPWD.Change
        Controlador.mskPWD_Change()
    End Sub

    Private Sub mskServer_Change() Handles mskServer.Change
        Controlador.mskServer_Change()
    End Sub

    Private Sub mskTempoProtecaoTela_Change() Handles mskTempoProtecaoTela.Change
        Controlador.mskTempoProtecaoTela_Change()
    End Sub

    Private Sub mskTempoProtecaoTela_Enter() Handles mskTempoProtecaoTela.Enter
        Controlador.mskTempoProtecaoTela_Enter()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift arrive ByRef and are passed on as the parameters themselves. If the
    ''' controller's parameters are also ByRef, any value it assigns reaches the code that raised
    ''' KeyUp.
    ''' </summary>
    Private Sub mskTempoProtecaoTela_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTempoProtecaoTela.KeyUp
        Controlador.mskTempoProtecaoTela_KeyUp(KeyCode, Shift)
    End Sub

    Private Sub mskTempoProtecaoTela_Leave() Handles mskTempoProtecaoTela.Leave
        Controlador.mskTempoProtecaoTela_Leave()
    End Sub

    Private Sub mskUID_Change() Handles mskUID.Change
        Controlador.mskUID_Change()
    End Sub

    Private Sub optMicrosoftExcel_Click() Handles optMicrosoftExcel.Click
        Controlador.optMicrosoftExcel_Click()
    End Sub

    Private Sub optMicrosoftExcel_Enter() Handles optMicrosoftExcel.Enter
        Controlador.optMicrosoftExcel_Enter()
    End Sub

    Private Sub optOpenOffice_Click() Handles optOpenOffice.Click
        Controlador.optOpenOffice_Click()
    End Sub

    Private Sub optOpenOffice_Enter() Handles optOpenOffice.Enter
        Controlador.optOpenOffice_Enter()
    End Sub

    ''' <summary>
    ''' Grava and Limpa are custom events of the button bar. They are relayed with no arguments, so
    ''' the controller works from the controls it holds.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub tabParametros_Enter() Handles tabParametros.Enter
        Controlador.tabParametros_Enter()
    End Sub

    ''' <summary>
    ''' The clicked tree node is passed through unchanged as a VBLibrary.VB6Node. Which system it
    ''' stands for is decided in the controller.
    ''' </summary>
    Private Sub tvwSistemas_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles tvwSistemas.NodeClick
        Controlador.tvwSistemas_NodeClick(Node)
    End Sub

    ''' <summary>
    ''' The handler names start with OptIn while the controls use optIn. Visual Basic names are
    ''' case-insensitive, so Handles still binds them. The two query-type options each get separate
    ''' Click and Enter handlers.
    ''' </summary>
    Private Sub OptInTipoConsulta_000_Click() Handles optInTipoConsulta_000.Click
        Controlador.OptInTipoConsulta_000_Click()
    End Sub

    Private Sub OptInTipoConsulta_001_Click() Handles optInTipoConsulta_001.Click
        Controlador.OptInTipoConsulta_001_Click()
    End Sub

    Private Sub OptInTipoConsulta_000_Enter() Handles optInTipoConsulta_000.Enter
        Controlador.OptInTipoConsulta_000_Enter()
    End Sub

    Private Sub OptInTipoConsulta_001_Enter() Handles optInTipoConsulta_001.Enter
        Controlador.OptInTipoConsulta_001_Enter()
    End Sub

    ''' <summary>
    ''' The two personalisation options forward Click only, with no Enter handler.
    ''' </summary>
    Private Sub OptInPersonalizada_000_Click() Handles optInPersonalizada_000.Click
        Controlador.OptInPersonalizada_000_Click()
    End Sub

    Private Sub OptInPersonalizada_001_Click() Handles optInPersonalizada_001.Click
        Controlador.OptInPersonalizada_001_Click()
    End Sub
    ''' <summary>
    ''' The GD settings fields that follow forward Change only, except mskTimerNotificacaoGD, which
    ''' also forwards Leave.
    ''' </summary>
    Private Sub chkIntegradoGD_Click() Handles chkIntegradoGD.Click
        Controlador.chkIntegradoGD_Click()
    End Sub
    Private Sub mskProvedorGD_Change() Handles mskProvedorGD.Change
        Controlador.mskProvedorGD_Change()
    End Sub
    Private Sub mskServidorGD_Change() Handles mskServidorGD.Change
        Controlador.mskServidorGD_Change()
    End Sub
    Private Sub mskTokenAdministradorGD_Change() Handles mskTokenAdministradorGD.Change
        Controlador.mskTokenAdministradorGD_Change()
    End Sub
    Private Sub mskCategoriaAssuntoGD_Change() Handles mskCategoriaAssuntoGD.Change
        Controlador.mskCategoriaAssuntoGD_Change()
    End Sub
    Private Sub mskURLProvedorGD_Change() Handles mskURLProvedorGD.Change
        Controlador.mskURLProvedorGD_Change()
    End Sub
    ''' <summary>
    ''' These two handlers are Public while the others are Private. Code outside the form can call
    ''' them directly, and the call still goes to the shared controller.
    ''' </summary>
    Public Sub mskTimerNotificacaoGD_Change() Handles mskTimerNotificacaoGD.Change
        Controlador.mskTimerNotificacaoGD_Change()
    End Sub
    Public Sub mskTimerNotificacaoGD_Leave() Handles mskTimerNotificacaoGD.Leave
        Controlador.mskTimerNotificacaoGD_Leave()
    End Sub
    ''' <summary>
    ''' The authentication and tenant fields forward only Change. The controller sees each edit as
    ''' it happens, with no separate focus events.
    ''' </summary>
    Private Sub mskServidorAuth_Change() Handles mskServidorAuth.Change
        Controlador.mskServidorAuth_Change()
    End Sub
    Private Sub mskSegredoAuth_Change() Handles mskSegredoAuth.Change
        Controlador.mskSegredoAuth_Change()
    End Sub
    Private Sub mskMunicipioTenant_Change() Handles mskMunicipioTenant.Change
        Controlador.mskMunicipioTenant_Change()
    End Sub
    Private Sub mskEntidadeTenant_Change() Handles mskEntidadeTenant.Change
        Controlador.mskEntidadeTenant_Change()
    End Sub

#End Region

#End Region

End Class
