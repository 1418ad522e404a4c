' Drives a parameter maintenance screen: sbbButtonBar_Limpa reads the Parametros row, the current
' user's settings, the ConexaoSistema rows and a set of stored properties into the controls, and
' sbbButtonBar_Grava writes them all back inside one transaction. Connection data for each system
' is edited beside a tree. cmdAplica_Click stages it into the in-memory container glfConexoes with
' a Status mark, and only marked rows reach the database on save. Change, Click and Leave handlers
' enable either the Aplica or the Grava button, and cmdAplica.Tag acts as a guard so that
' refilling fields from code is not counted as an edit. supAmbienteDesktop splits behavior between
' a desktop mode (image indexes, keyboard hook, visible password) and a web mode (icon names,
' password panels, product grid, session timeout), while administrator rights read once at load
' decide which inputs are editable.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports System.IO

Public Class clrParametros

    Inherits SUControlador

    ''' <summary>
    ''' Gates the Leave handlers, which enable Grava only while this is True. In this class it is
    ''' set only by the grid's CellValidate, and it is reset to False by Grava and by Limpa in web
    ''' mode.
    ''' </summary>
    Public Property HabilitaGravacaoWeb As Boolean = False
    ''' <summary>
    ''' When True, leaving the GoGlobal user field empties the GoGlobal password and flags it for
    ''' rewrite. Grava and Limpa reset it in web mode.
    ''' </summary>
    Public Property LimparSenhaGoGlobalWeb As Boolean = False
    ''' <summary>
    ''' Read by Limpa in web mode. Each entry becomes one grid row, and its trimmed, upper-cased
    ''' text becomes part of the stored property name.
    ''' </summary>
    Public Property ListaExecutaveisGOGlobal As New List(Of String)

    ''' <summary>
    ''' One row of trgWGoGlobalProdutos: the executable name is shown in column 1 and the
    ''' application name in column 2. Only column 2 is written back by CellValidate, and Grava saves
    ''' it as property GoGlobalApp_&lt;EXECUTABLE&gt;.
    ''' </summary>
    Private Class clsWProdutoGoGlobal
        Friend Property nomeExecutavel As String
        Friend Property nomeAppGoGlobal As String
    End Class

    ''' <summary>
    ''' Image-list indexes used in desktop mode only. In web mode the Icon properties return icon
    ''' name strings instead.
    ''' </summary>
    Private Const IMG_DB_DESATIVADO As Int16 = 1
    Private Const IMG_DB_ATIVADO    As Int16 = 2
    Private Const IMG_PASTA         As Int16 = 3
    ''' <summary>
    ''' Key of the tree's root node. It is added without a parent, so selecting it makes NodeClick
    ''' disable the connection frame.
    ''' </summary>
    Private Const NODE_CONEXOES     As String = "Conexoes"

    ''' <summary>
    ''' ODBC entry points used only at load, to fill the DSN combo and the driver combo.
    ''' </summary>
    Private Declare Function SQLAllocEnv Lib "odbc32.dll" (ByRef hEnv As IntPtr) As Int16
    Private Declare Function SQLDataSources Lib "odbc32.dll" (ByVal hEnv As IntPtr, ByVal fDirection As Int16, ByVal szDSN As String, ByVal cbDSNMax As Int16, ByRef pcbDSN As Int16, ByVal szDescription As String, ByVal cbDescriptionMax As Int16, ByRef pcbDescription As Int16) As Int16
    Private Declare Function SQLFreeEnv Lib "odbc32.dll" (ByVal hEnv As IntPtr) As Int16
    Private Declare Function SQLGetInstalledDrivers Lib "odbccp32.dll" (ByVal lpszBuf As String, ByVal cbBufMax As Int16, ByRef pcbBufOut As Int16) As Int16

    ''' <summary>
    ''' Return codes tested by zzzCarregaListaDSN. SQL_FETCH_NEXT makes each SQLDataSources call
    ''' return the entry after the previous one.
    ''' </summary>
    Private Const SQL_ERROR      As Int16 = -1
    Private Const SQL_FETCH_NEXT As Int32 = 1
    Private Const SQL_SUCCESS    As Int16 = 0

    ''' <summary>
    ''' Row marks kept in glfConexoes: 0 means as loaded or already saved, 1 means a new row to
    ''' INSERT, 2 means an existing row to UPDATE. Grava skips rows marked 0 and sets every row back
    ''' to 0 after commit.
    ''' </summary>
    Private Const STATUS_ORIGINAL As Int16 = 0
    Private Const STATUS_INSERIR  As Int16 = 1
    Private Const STATUS_ALTERAR  As Int16 = 2

    ''' <summary>
    ''' Read once in Form_Load. Every Enabled decision for an admin-only input is ANDed with it, so
    ''' a non-admin sees the values but cannot change them.
    ''' </summary>
    Private glfAdministrador             As Boolean
    ''' <summary>
    ''' Copy of ConexaoSistema reloaded by Limpa, plus the Status column that Form_Load adds. It is
    ''' never written straight to the database; Grava copies marked rows into a separate container
    ''' first.
    ''' </summary>
    Private glfConexoes                  As New clsContainer
    ''' <summary>
    ''' Set in Limpa from glbCdUsuario. It is the cdUsuario key used by the Usuario read and by the
    ''' Usuario update.
    ''' </summary>
    Private glfUsuarioAtivo              As Int16
    ''' <summary>
    ''' Password of the selected connection in readable form. mskPWD_Change keeps it equal to the
    ''' typed text, and NodeClick fills it by decrypting the stored value. cmdAplica encrypts it for
    ''' storage, and zzzMontaStringConexao sends it as PWD.
    ''' </summary>
    Private glfSenhaBanco                As String
    ''' <summary>
    ''' Set when the GoGlobal password is confirmed, or cleared by the user-field Leave handler.
    ''' Only while it is True does Grava check for a missing password and write GoGlobalSenha.
    ''' </summary>
    Private glfWGoGlobalTrocarSenha      As Boolean
    Private glfWGoGlobalProdutos         As List(Of clsWProdutoGoGlobal)

    Public WithEvents cboDriver As PrilaLio.ISUComboBox
    Public WithEvents cboDSN As PrilaLio.ISUComboBox
    Public WithEvents lblDriver As PrilaLio.ISULabel
    Public WithEvents mskServer As PrilaLio.ISUMask
    Friend WithEvents chkEnterComoTab As PrilaLio.ISUCheckBox
    Public WithEvents chkInAcessoEstendido As PrilaLio.ISUCheckBox
    Public WithEvents chkInAcessoIntegrado As PrilaLio.ISUCheckBox
    Public WithEvents chkInAutenticacaoCPF As PrilaLio.ISUCheckBox
    Public WithEvents chkInBloqueioDocumentoFD As PrilaLio.ISUCheckBox
    Public WithEvents chkInDesativada As PrilaLio.ISUCheckBox
    Public WithEvents chkInIntegradoAD As PrilaLio.ISUCheckBox
    Public WithEvents chkInIntegradoADExclusivo As PrilaLio.ISUCheckBox
    Public WithEvents chkInIntegradoGP As PrilaLio.ISUCheckBox
    Public WithEvents chkInIntegradoGPExclusivo As PrilaLio.ISUCheckBox
    Public WithEvents chkInLimpezaAutomatica As PrilaLio.ISUCheckBox
    Public WithEvents mskNrDias As PrilaLio.ISUMask
    Public WithEvents chkInSenhaForte As PrilaLio.ISUCheckBox
    Public WithEvents chkInSubstituiArquivo As PrilaLio.ISUCheckBox
    Public WithEvents chkInUtilizacaoLog As PrilaLio.ISUCheckBox
    Public WithEvents lblNrDias As PrilaLio.ISULabel
    Public WithEvents chkNrTamanhoSenha As PrilaLio.ISUCheckBox
    Public WithEvents mskNrTamanhoSenha As PrilaLio.ISUMask
    Public WithEvents chkNrTentativasAcesso As PrilaLio.ISUCheckBox
    Public WithEvents mskNrTentativasAcesso As PrilaLio.ISUMask
    Public WithEvents chkNrTentativasBloqueio As PrilaLio.ISUCheckBox
    Public WithEvents mskNrTentativasBloqueio As PrilaLio.ISUMask
    Public WithEvents cmdAplica As PrilaLio.ISUCommandButton
    Public WithEvents mskDatabase As PrilaLio.ISUMask
    Public WithEvents tvwSistemas As PrilaLio.ISUTreeView
    Public WithEvents mskPWD As PrilaLio.ISUMask
    Public WithEvents mskUID As PrilaLio.ISUMask
    Public WithEvents optInPersonalizada_001 As PrilaLio.ISUOptionButton
    Public WithEvents cmdTestaConexao As PrilaLio.ISUCommandButton
    Public WithEvents optInPersonalizada_000 As PrilaLio.ISUOptionButton
    Public WithEvents fraEventos As PrilaLio.ISUFrame
    Public WithEvents fraOpcoesGerais As PrilaLio.ISUFrame
    Public WithEvents fraAcessoSistema As PrilaLio.ISUFrame
    Public WithEvents fraSistemas As PrilaLio.ISUFrame
    Public WithEvents fraDadosConexao As PrilaLio.ISUFrame
    Public WithEvents mskTempoProtecaoTela As PrilaLio.ISUMask
    Public WithEvents optMicrosoftExcel As PrilaLio.ISUOptionButton
    Public WithEvents optOpenOffice As PrilaLio.ISUOptionButton
    Public WithEvents sbbButtonBar As PrilaLio.ISUButtonBar
    Public WithEvents optInTipoConsulta_000 As PrilaLio.ISUOptionButton
    Public WithEvents optInTipoConsulta_001 As PrilaLio.ISUOptionButton
    Public WithEvents tabParametros As PrilaLio.ISUSSTab
    Public WithEvents lblDSN As PrilaLio.ISULabel
    Public WithEvents fraConfiguracaoGD As PrilaLio.ISUFrame
    Public WithEvents chkIntegradoGD As PrilaLio.ISUCheckBox
    Public WithEvents mskProvedorGD As PrilaLio.ISUMask
    Public WithEvents mskServidorGD As PrilaLio.ISUMask
    Public WithEvents mskTokenAdministradorGD As PrilaLio.ISUMask
    Public WithEvents mskCategoriaAssuntoGD As PrilaLio.ISUMask
    Public WithEvents mskURLProvedorGD As PrilaLio.ISUMask
    Public WithEvents mskTimerNotificacaoGD As PrilaLio.ISUMask
    Public WithEvents fraAutenticacaoGD As PrilaLio.ISUFrame
    Public WithEvents mskServidorAuth As PrilaLio.ISUMask
    Public WithEvents mskSegredoAuth As PrilaLio.ISUMask
    Public WithEvents mskMunicipioTenant As PrilaLio.ISUMask
    Public WithEvents mskEntidadeTenant As PrilaLio.ISUMask
    Public WithEvents fraWTrocarSenha As PrilaLio.ISUFrame
    Public WithEvents cmdWConfirmaTrocaSenha As PrilaLio.ISUCommandButton
    Public WithEvents cmdWCancelaTrocaSenha As PrilaLio.ISUCommandButton
    Public WithEvents cmdWTrocarSenha As PrilaLio.ISUCommandButton
    Public WithEvents mskWGoGlobalURL As PrilaLio.ISUMask
    Public WithEvents mskWGoGlobalINI As PrilaLio.ISUMask
    Public WithEvents mskWGoGlobalUsuario As PrilaLio.ISUMask
    Public WithEvents mskWGoGlobalSenha As PrilaLio.ISUMask
    Public WithEvents fraWGoGlobalTrocarSenha As PrilaLio.ISUFrame
    Public WithEvents cmdWGoGlobalConfirmaTrocaSenha As PrilaLio.ISUCommandButton
    Public WithEvents cmdWGoGlobalCancelaTrocaSenha As PrilaLio.ISUCommandButton
    Public WithEvents cmdWGoGlobalTrocarSenha As PrilaLio.ISUCommandButton
    Public WithEvents trgWGoGlobalProdutos As PrilaLio.ISUGrid
    Public WithEvents mskWTimeOut As PrilaLio.ISUMask
    Public WithEvents cmdWTimeOut As PrilaLio.ISUCommandButton

    ''' <summary>
    ''' Creates the list on first read, so Limpa, Grava and the grid handlers never receive Nothing.
    ''' </summary>
    Private ReadOnly Property GoGlobalProdutos As List(Of clsWProdutoGoGlobal)
        Get
            If glfWGoGlobalProdutos Is Nothing Then glfWGoGlobalProdutos = New List(Of clsWProdutoGoGlobal)
            Return glfWGoGlobalProdutos
        End Get
    End Property


    ''' <summary>
    ''' Returns Object: an Int16 image index on desktop, or an icon name on the web. The disabled
    ''' and enabled variants share the same name on the web, so only the desktop tree shows the
    ''' difference.
    ''' </summary>
    Private ReadOnly Property IconDbDesativado
        Get
            If supAmbienteDesktop() Then
                Return IMG_DB_DESATIVADO
            Else
                Return "storage"
            End If
        End Get
    End Property

    Private ReadOnly Property IconDbAtivado
        Get
            If supAmbienteDesktop() Then
                Return IMG_DB_ATIVADO
            Else
                Return "storage"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Icon for the root folder node, split the same way as the database icons.
    ''' </summary>
    Private ReadOnly Property IconPasta
        Get
            If supAmbienteDesktop() Then
                Return IMG_PASTA
            Else
                Return "folder"
            End If
        End Get
    End Property


    ''' <summary>
    ''' Driver belongs to the staged connection record, so editing it enables Aplica rather than
    ''' Grava.
    ''' </summary>
    Public Sub cboDriver_Change()

        zzzHabilitaAplica()

    End Sub

    Public Sub cboDriver_Click()

        zzzHabilitaAplica()

    End Sub

    ''' <summary>
    ''' Focus arriving here switches the tab control to tab index 2, but only if that tab is
    ''' visible.
    ''' </summary>
    Public Sub cboDriver_Enter()

        zzzAtivaTab(2)

    End Sub

    ''' <summary>
    ''' Typing in the combo runs the same enable logic as picking an item from the list.
    ''' </summary>
    Public Sub cboDSN_Change()

        cboDSN_Click()

    End Sub

    ''' <summary>
    ''' Driver and server are only used when no DSN is given, because zzzMontaStringConexao emits
    ''' Driver= and Server= only then. They are therefore enabled only while the DSN text is blank;
    ''' typing "Base1" disables both.
    ''' </summary>
    Public Sub cboDSN_Click()

        Try

            Dim lfKB_DSN_UsandoDSN As Boolean

            lfKB_DSN_UsandoDSN = (Trim(cboDSN.Text) = "")

            lblDriver.Enabled = lfKB_DSN_UsandoDSN
            cboDriver.Enabled = lfKB_DSN_UsandoDSN
            mskServer.Enabled = lfKB_DSN_UsandoDSN

            zzzHabilitaAplica()

        Catch ex As Exception

            ' Errors are handed to supTrataErro. Stop, which suspends execution, runs only when
            ' that call returns True; the same pattern is repeated in the handlers below.
            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Enter-as-Tab is a per-user setting saved by Grava, so it enables Grava directly.
    ''' </summary>
    Public Sub chkEnterComoTab_Click() Handles chkEnterComoTab.Click

        zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' Each _Enter handler brings forward the tab page that holds its control, so tabbing into a
    ''' control on another page shows that page.
    ''' </summary>
    Public Sub chkEnterComoTab_Enter()

        zzzAtivaTab(KS_ACESSO_SISTEMA)

    End Sub

    Public Sub chkInAcessoEstendido_Click() Handles chkInAcessoEstendido.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInAcessoEstendido_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkInAcessoIntegrado_Click() Handles chkInAcessoIntegrado.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInAcessoIntegrado_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkInAutenticacaoCPF_Click()

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInAutenticacaoCPF_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkInBloqueioDocumentoFD_Click() Handles chkInBloqueioDocumentoFD.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInBloqueioDocumentoFD_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    ''' <summary>
    ''' The disabled flag belongs to the connection record, so it enables Aplica; the flag is staged
    ''' there and saved only by Grava.
    ''' </summary>
    Public Sub chkInDesativada_Click() Handles chkInDesativada.Click

        zzzHabilitaAplica()

    End Sub

    ''' <summary>
    ''' The exclusive option is meaningful only when the base option is checked. It is enabled for
    ''' admins while the base box is on, and cleared and disabled when the base box is off, so Grava
    ''' never sums an exclusive flag without the base flag.
    ''' </summary>
    Public Sub chkInIntegradoAD_Click() Handles chkInIntegradoAD.Click

        If chkInIntegradoAD.Value = VB_TRUE Then

            chkInIntegradoADExclusivo.Enabled = glfAdministrador

        Else

            chkInIntegradoADExclusivo.Value = VB_FALSE
            chkInIntegradoADExclusivo.Enabled = VB_FALSE

        End If

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInIntegradoAD_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkInIntegradoADExclusivo_Click() Handles chkInIntegradoADExclusivo.Click

        zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' Same dependency as the AD pair: the GP exclusive box is cleared and disabled whenever the GP
    ''' box is unchecked.
    ''' </summary>
    Public Sub chkInIntegradoGP_Click() Handles chkInIntegradoGP.Click

        If chkInIntegradoGP.Value = VB_TRUE Then

            chkInIntegradoGPExclusivo.Enabled = glfAdministrador

        Else

            chkInIntegradoGPExclusivo.Value = VB_FALSE
            chkInIntegradoGPExclusivo.Enabled = VB_FALSE

        End If

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInIntegradoGP_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkInIntegradoGPExclusivo_Click() Handles chkInIntegradoGPExclusivo.Click

        zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' zzzHabilitaEntrada couples the checkbox with the day count. Checking it while the text is
    ''' "0" restores the last accepted value from mskNrDias.Tag, and unchecking it writes "0".
    ''' </summary>
    Public Sub chkInLimpezaAutomatica_Click() Handles chkInLimpezaAutomatica.Click

        zzzHabilitaEntrada(chkInLimpezaAutomatica, mskNrDias)
        zzzHabilitaGrava()

    End Sub

    Public Sub chkInLimpezaAutomatica_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkInSenhaForte_Click() Handles chkInSenhaForte.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInSubstituiArquivo_Click() Handles chkInSubstituiArquivo.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInSubstituiArquivo_Enter()

        zzzAtivaTab(KS_ACESSO_SISTEMA)

    End Sub

    ''' <summary>
    ''' Cleanup depends on logging. Turning logging off also unchecks cleanup, and the cleanup box
    ''' stays enabled only while logging is on and the user is admin; the day label follows that
    ''' enabled state.
    ''' </summary>
    Public Sub chkInUtilizacaoLog_Click() Handles chkInUtilizacaoLog.Click

        If chkInUtilizacaoLog.Value = VB_FALSE Then chkInLimpezaAutomatica.Value = VB_FALSE

        chkInLimpezaAutomatica.Enabled = chkInUtilizacaoLog.Value = VB_TRUE And
                                          glfAdministrador
        lblNrDias.Enabled = chkInLimpezaAutomatica.Enabled

        zzzHabilitaGrava()

    End Sub

    Public Sub chkInUtilizacaoLog_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    ''' <summary>
    ''' Unchecking writes "0" as the length. Grava saves that 0, and Limpa later shows the box
    ''' unchecked because it checks it only for values above zero.
    ''' </summary>
    Public Sub chkNrTamanhoSenha_Click() Handles chkNrTamanhoSenha.Click

        zzzHabilitaEntrada(chkNrTamanhoSenha, mskNrTamanhoSenha)
        zzzHabilitaGrava()

    End Sub

    Public Sub chkNrTamanhoSenha_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkNrTentativasAcesso_Click() Handles chkNrTentativasAcesso.Click

        zzzHabilitaEntrada(chkNrTentativasAcesso, mskNrTentativasAcesso)
        zzzHabilitaGrava()

    End Sub

    Public Sub chkNrTentativasAcesso_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub chkNrTentativasBloqueio_Click() Handles chkNrTentativasBloqueio.Click

        zzzHabilitaEntrada(chkNrTentativasBloqueio, mskNrTentativasBloqueio)
        zzzHabilitaGrava()

    End Sub

    Public Sub chkNrTentativasBloqueio_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    ''' <summary>
    ''' Stages the edited connection of the selected node into glfConexoes and enables Grava;
    ''' nothing reaches the database until Grava runs. A blank database field, as tested by
    ''' supCampoPreenchido, stops the method before anything changes.
    ''' </summary>
    Public Sub cmdAplica_Click()

        Try

            If Not supCampoPreenchido(mskDatabase) Then Exit Sub

            zzzHabilitaGrava()

            ' The node icon reflects the disabled flag at once, before the data is saved.
            tvwSistemas.SelectedItem.Image = IIf(chkInDesativada.Value <> VB_FALSE, Me.IconDbDesativado, Me.IconDbAtivado)
            ' On desktop, the node Tag keeps a semicolon-joined snapshot: the absolute value of
            ' the custom-option flag, then DSN, driver, server, UID, password and database. For
            ' example, with no DSN this gives "1;;SQL Server;srv;u;p;Base".
            If supAmbienteDesktop() Then
                tvwSistemas.SelectedItem.Tag = Join(VB6Methods.Array6(VB6Methods.Abs6(optInPersonalizada_001.Value), cboDSN.Text, cboDriver.Text,
                                                    mskServer.Text, mskUID.Text, mskPWD.Text, mskDatabase.Text), ";")
            End If

            ' Locate positions glfConexoes on the row for this node key. A missing row is appended
            ' and marked STATUS_INSERIR, and a found row is marked STATUS_ALTERAR, so Grava picks
            ' the matching SQL statement.
            If Not glfConexoes.Locate("sgSistema", tvwSistemas.SelectedItem.Key) Then

                glfConexoes.Insert()

                glfConexoes.Fields("Status").AsInteger = STATUS_INSERIR
                glfConexoes.Fields("sgSistema").AsString = tvwSistemas.SelectedItem.Key

            Else
                glfConexoes.Fields("Status").AsInteger = STATUS_ALTERAR

            End If

            glfConexoes.Fields("inDesativada").AsInteger = chkInDesativada.Value
            glfConexoes.Fields("inPersonalizada").AsInteger = optInPersonalizada_001.Value
            ' DSN and driver are cut to their first 40 characters; the other texts are stored
            ' whole.
            glfConexoes.Fields("dsDSN").AsString = Left(cboDSN.Text, 40)
            glfConexoes.Fields("dsDriver").AsString = Left(cboDriver.Text, 40)
            glfConexoes.Fields("dsServer").AsString = mskServer.Text
            glfConexoes.Fields("dsUID").AsString = mskUID.Text
            ' The password is stored as the result of supCriptografaXOR over glfSenhaBanco and the
            ' UID. NodeClick passes the stored text and the same UID field to supDescriptografaXOR
            ' to show it again.
            glfConexoes.Fields("dsPWD").AsString = supCriptografaXOR(glfSenhaBanco, mskUID.Text)
            glfConexoes.Fields("dsDatabase").AsString = mskDatabase.Text

            ' In web mode, staging turns Aplica off and the password button on. zzzHabilitaAplica
            ' does the reverse, so the two buttons alternate.
            If Not supAmbienteDesktop() Then
                cmdAplica.Enabled = False
                cmdWTrocarSenha.Enabled = True
            End If

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Opens a connection built from the form and closes it again only to report success or
    ''' failure; nothing is saved and glfConexoes is not touched.
    ''' </summary>
    Public Sub cmdTestaConexao_Click()

        Dim lfDatabase As String = ""
        Dim lfWork As VBLibrary.DAODatabase = Nothing

        On Error GoTo trataErro

        If Not supCampoPreenchido(mskDatabase) Then Exit Sub

        ' With option 000 selected, the active connection string is reused with only Database
        ' replaced. Otherwise zzzMontaStringConexao builds an ODBC string from the fields.
        lfDatabase = zzzMontaStringConexao(optInPersonalizada_000.Value)

        ' Resume Next makes a failed open leave lfWork as Nothing, which the branch below reports
        ' as a failed connection instead of raising an error.
        On Error Resume Next

        lfWork = glbWorkSpace.OpenDatabase(Nothing, DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, lfDatabase)

        If lfWork IsNot Nothing Then

            lfWork.Close()
            supSMsgBox("A conexão ao banco de dados foi bem sucedida.", MsgBoxStyle.Information)

        Else

            supSMsgBox("A conexão ao banco de dados NÃO foi bem sucedida.", MsgBoxStyle.Exclamation)

        End If

        ' Restores the normal handler so errors after the test reach trataErro again.
        On Error GoTo trataErro

        Exit Sub

trataErro:

        If supTrataErro(Err(), "") Then
            Stop
        End If

    End Sub

    Public Sub cmdTestaConexao_Enter()

        zzzAtivaTab(KS_SISTEMAS)

    End Sub

    ''' <summary>
    ''' Closes the database password panel and unlocks the tabs without touching glfConexoes or the
    ''' password field.
    ''' </summary>
    Public Sub cmdWCancelaTrocaSenha_Click()

        Try

            fraWTrocarSenha.Visible = False
            tabParametros.Enabled = True

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Closes the GoGlobal password panel without setting glfWGoGlobalTrocarSenha, so Grava will
    ''' not write the password typed there.
    ''' </summary>
    Public Sub cmdWGoGlobalCancelaTrocaSenha_Click()

        Try

            fraWGoGlobalTrocarSenha.Visible = False
            tabParametros.Enabled = True
            cmdWGoGlobalTrocarSenha.Enabled = True

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Web-mode path for setting a connection password. The UID and the entered text are written to
    ''' the selected node's row, which is inserted if missing, and the row is marked so Grava will
    ''' save it.
    ''' </summary>
    Public Sub cmdWConfirmaTrocaSenha_Click()

        Try

            If Not glfConexoes.Locate("sgSistema", tvwSistemas.SelectedItem.Key) Then

                glfConexoes.Insert()

                glfConexoes.Fields("Status").AsInteger = STATUS_INSERIR
                glfConexoes.Fields("sgSistema").AsString = tvwSistemas.SelectedItem.Key

            Else
                glfConexoes.Fields("Status").AsInteger = STATUS_ALTERAR

            End If

            glfConexoes.Fields("dsUID").AsString = mskUID.Text
            glfConexoes.Fields("dsPWD").AsString = mskPWD.Text

            ' glfSenhaBanco is derived by running supDescriptografaXOR over the entered text with
            ' the UID. The box is then cleared, so the text is not left on screen.
            glfSenhaBanco = supDescriptografaXOR(mskPWD.Text, mskUID.Text)

            mskPWD.Clear()

            fraWTrocarSenha.Visible = False
            tabParametros.Enabled = True
            cmdWTrocarSenha.Enabled = True

            zzzHabilitaGrava()

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Only closes the panel and raises glfWGoGlobalTrocarSenha. The password stays in
    ''' mskWGoGlobalSenha until Grava writes it, and the button caption switches to its "Trocar"
    ''' wording.
    ''' </summary>
    Public Sub cmdWGoGlobalConfirmaTrocaSenha_Click()

        Try

            fraWGoGlobalTrocarSenha.Visible = False
            tabParametros.Enabled = True
            cmdWGoGlobalTrocarSenha.Enabled = True
            glfWGoGlobalTrocarSenha = True
            cmdWGoGlobalTrocarSenha.Text = "Trocar a Senha de acesso ao GO-Global"

            zzzHabilitaGrava()

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Opens the panel and locks the tabs and this button until confirm or cancel re-enables them.
    ''' </summary>
    Public Sub cmdWGoGlobalTrocarSenha_Click()

        Try

            fraWGoGlobalTrocarSenha.Visible = True
            tabParametros.Enabled = False
            cmdWGoGlobalTrocarSenha.Enabled = False

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Same locking as the GoGlobal panel, for the database password panel.
    ''' </summary>
    Public Sub cmdWTrocarSenha_Click()

        Try

            fraWTrocarSenha.Visible = True
            tabParametros.Enabled = False
            cmdWTrocarSenha.Enabled = False

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Runs once at start. It fills the DSN and driver lists, reads admin rights, and gates every
    ''' editable frame on those rights.
    ''' </summary>
    Public Sub Form_Load()

        Try

            Call supAtribuiIcone(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)
            Call supCentralizaForm(Me.Form)

            Call zzzCarregaListaDSN()
            Call zzzCarregaListaDrivers()

            fraConfiguracaoGD.Visible = True
            fraAutenticacaoGD.Visible = True
            ' The admin flag read here is reused by every handler that enables inputs, so it is
            ' not re-read during the session.
            glfAdministrador = supUsuarioAdministrador(0)

            fraEventos.Enabled = glfAdministrador
            fraOpcoesGerais.Enabled = glfAdministrador
            fraAcessoSistema.Enabled = glfAdministrador
            fraSistemas.Enabled = glfAdministrador
            fraDadosConexao.Enabled = glfAdministrador
            fraConfiguracaoGD.Enabled = glfAdministrador
            fraAutenticacaoGD.Enabled = glfAdministrador

            ' In web mode, the password button and the timeout button start enabled only for
            ' admins.
            If Not supAmbienteDesktop() Then
                cmdWTrocarSenha.Enabled = glfAdministrador
                cmdWTimeOut.Enabled = glfAdministrador
            End If

            ' Adds the Status column used for row marks. Grava copies only named columns into SQL,
            ' so Status is never sent to ConexaoSistema.
            glfConexoes.AddField("Status", enuContainerDataType.enuLong)

            ' The "#LIMPA#" tag defers supLimpaForm to the first Form_Paint, after loading has
            ' finished.
            Me.Form.Tag = "#LIMPA#"

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The tag is cleared before supLimpaForm runs, so later paints skip the cleanup and it happens
    ''' once.
    ''' </summary>
    Public Sub Form_Paint()

        If Me.Form.Tag = "#LIMPA#" Then

            Me.Form.Tag = ""

            Call supLimpaForm(Me.Form)

        End If

    End Sub

    ''' <summary>
    ''' Leave handlers of this kind enable Grava only while HabilitaGravacaoWeb is True. The
    ''' matching _Change handlers enable it unconditionally.
    ''' </summary>
    Public Sub mskCategoriaAssuntoGD_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' Database is part of the staged connection record, so changing it enables Aplica.
    ''' </summary>
    Public Sub mskDatabase_Change()

        zzzHabilitaAplica()

    End Sub

    ''' <summary>
    ''' Like the other connection-field Leave handlers, this enables Aplica rather than Grava when
    ''' the web flag is set.
    ''' </summary>
    Public Sub mskDatabase_Leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaAplica()

    End Sub

    Public Sub mskEntidadeTenant_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskMunicipioTenant_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskNrDias_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskNrDias_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    ''' <summary>
    ''' A blank or zero day count becomes 3. Tag then records the accepted value, so
    ''' zzzHabilitaEntrada can restore it after the box is unchecked and checked again.
    ''' </summary>
    Public Sub mskNrDias_Leave()

        If Val(mskNrDias.Text) = 0 Then mskNrDias.Text = "3"

        mskNrDias.Tag = mskNrDias.Text

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskNrTamanhoSenha_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskNrTamanhoSenha_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    ''' <summary>
    ''' Values below 4 are raised to 4, for example "2" becomes "4". Tag records the result for
    ''' later restoring.
    ''' </summary>
    Public Sub mskNrTamanhoSenha_Leave()

        If Val(mskNrTamanhoSenha.Text) < 4 Then mskNrTamanhoSenha.Text = "4"

        mskNrTamanhoSenha.Tag = mskNrTamanhoSenha.Text

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskNrTentativasAcesso_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskNrTentativasAcesso_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub mskNrTentativasAcesso_Leave()

        ' A blank or zero attempt count becomes 3, and Tag keeps it for zzzHabilitaEntrada.
        If Val(mskNrTentativasAcesso.Text) = 0 Then mskNrTentativasAcesso.Text = "3"

        mskNrTentativasAcesso.Tag = mskNrTentativasAcesso.Text

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskNrTentativasBloqueio_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskNrTentativasBloqueio_Enter()

        zzzAtivaTab(KS_OPCOES_GERAIS)

    End Sub

    Public Sub mskNrTentativasBloqueio_Leave()

        ' Same default of 3 for the lockout count; Tag keeps the accepted value.
        If Val(mskNrTentativasBloqueio.Text) = 0 Then mskNrTentativasBloqueio.Text = "3"

        mskNrTentativasBloqueio.Tag = mskNrTentativasBloqueio.Text

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskProvedorGD_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' Keeps glfSenhaBanco equal to the typed text, which zzzMontaStringConexao and cmdAplica both
    ''' read.
    ''' </summary>
    Public Sub mskPWD_Change()

        zzzHabilitaAplica()
        glfSenhaBanco = mskPWD.Text

    End Sub

    Public Sub mskSegredoAuth_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub


    Public Sub mskServer_Change()

        zzzHabilitaAplica()

    End Sub

    Public Sub mskServer_Leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaAplica()

    End Sub

    Public Sub mskServidorAuth_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskServidorGD_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskTempoProtecaoTela_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskTempoProtecaoTela_Enter()

        zzzAtivaTab(KS_ACESSO_SISTEMA)

    End Sub

    ''' <summary>
    ''' Caps the value while typing, so "45" becomes "30" when the key is released.
    ''' </summary>
    Public Sub mskTempoProtecaoTela_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short)

        If Val(mskTempoProtecaoTela.Text) > 30 Then mskTempoProtecaoTela.Text = "30"

    End Sub

    Public Sub mskTempoProtecaoTela_Leave()

        ' Val of a blank is 0, so an empty field is normalised to "0". Grava later multiplies this
        ' text by 60.
        If Val(mskTempoProtecaoTela.Text) = 0 Then mskTempoProtecaoTela.Text = "0"

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskTokenAdministradorGD_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskUID_Change()

        zzzHabilitaAplica()

    End Sub

    Public Sub mskUID_Leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaAplica()

    End Sub

    Public Sub mskURLProvedorGD_leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskWGoGlobalINI_Leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskWGoGlobalSenha_Leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub mskWGoGlobalURL_Leave()

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' With LimparSenhaGoGlobalWeb set, leaving the user field forces a new password: the flag is
    ''' raised and the password emptied. Grava then refuses to save while a user is filled and the
    ''' password is blank.
    ''' </summary>
    Public Sub mskWGoGlobalUsuario_Leave()

        If Me.LimparSenhaGoGlobalWeb Then

            Me.glfWGoGlobalTrocarSenha = True
            mskWGoGlobalSenha.Text = String.Empty

        End If

        If Me.HabilitaGravacaoWeb Then zzzHabilitaGrava()

    End Sub

    Public Sub optMicrosoftExcel_Click() Handles optMicrosoftExcel.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub optMicrosoftExcel_Enter()

        zzzAtivaTab(KS_ACESSO_SISTEMA)

    End Sub

    Public Sub optOpenOffice_Click() Handles optOpenOffice.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub optOpenOffice_Enter()

        zzzAtivaTab(KS_ACESSO_SISTEMA)

    End Sub

    Public Sub chkIntegradoGD_Click() Handles chkIntegradoGD.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub mskProvedorGD_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskServidorGD_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskTokenAdministradorGD_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskCategoriaAssuntoGD_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskURLProvedorGD_Change()

        zzzHabilitaGrava()

    End Sub
    Public Sub mskTimerNotificacaoGD_Change()

        zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' Clamps the interval to 3..60: "1" becomes 3, "90" becomes 60, and a blank (Val 0) becomes 3.
    ''' Grava is enabled here only in web mode and only with the web flag set.
    ''' </summary>
    Public Sub mskTimerNotificacaoGD_Leave()

        Dim lfValor As Double = Val(mskTimerNotificacaoGD.Text)

        If lfValor < 3 Then

            mskTimerNotificacaoGD.Text = 3

        ElseIf lfValor > 60 Then

            mskTimerNotificacaoGD.Text = 60

        End If

        If (Not supAmbienteDesktop()) AndAlso (Me.HabilitaGravacaoWeb) Then zzzHabilitaGrava()

    End Sub


    Public Sub mskServidorAuth_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskSegredoAuth_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskMunicipioTenant_Change()

        zzzHabilitaGrava()

    End Sub

    Public Sub mskEntidadeTenant_Change()

        zzzHabilitaGrava()

    End Sub

    ''' <summary>
    ''' Saves every tab in one transaction, in this order: Parametros, then user settings, then
    ''' staged connections, then stored properties, then the change log. Any step returning False
    ''' rolls back and exits.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        Dim lfDadosConexao    As New clsContainer
        Dim lfDadosParametro  As New clsContainer
        Dim lfDadosUsuario    As New clsContainer
        Dim lrLog             As String = ""


        Try

            ' The web flags are reset before the authorization check, so they end up False even
            ' when the save is refused.
            If Not supAmbienteDesktop() Then

                Me.HabilitaGravacaoWeb = False
                Me.LimparSenhaGoGlobalWeb = False

            End If

            If Not supVerificaAutorizacao(Me.sbbButtonBar.Menu, "Grava") Then Exit Sub

            If Not supAmbienteDesktop() Then

                ' The GoGlobal password check applies only after a password change was flagged: a
                ' filled user with a blank password stops the save and returns focus to the
                ' password button.
                If Me.glfWGoGlobalTrocarSenha AndAlso
                   (Not String.IsNullOrWhiteSpace(mskWGoGlobalUsuario.Text)) AndAlso
                   (String.IsNullOrWhiteSpace(mskWGoGlobalSenha.Text)) Then

                    supSMsgBox("A senha de acesso ao GO-Global é obrigatória, quando o usuário estiver informado.", MsgBoxStyle.Critical)
                    supVoltaCampo(Me.cmdWGoGlobalTrocarSenha)

                    Exit Sub

                End If

            End If

            ' A rollback leaves the Status marks in glfConexoes untouched, so a later retry
            ' resends the same rows.
            supBeginTrans()

            ' Assigning a Boolean comparison to an integer field stores True as -1 and False as 0.
            ' Limpa reads any nonzero value as checked.
            lfDadosParametro.Fields("inUtilizacaoLog").AsInteger = chkInUtilizacaoLog.Value = VB_TRUE
            lfDadosParametro.Fields("inLimpezaAutomatica").AsInteger = chkInLimpezaAutomatica.Value = VB_TRUE
            lfDadosParametro.Fields("nrDias").AsString = mskNrDias.Text
            lfDadosParametro.Fields("inBloqueioDocumentoFD").AsInteger = chkInBloqueioDocumentoFD.Value = VB_TRUE
            lfDadosParametro.Fields("inAcessoIntegrado").AsInteger = chkInAcessoIntegrado.Value = VB_TRUE
            ' Base plus exclusive gives 0, 1 or 2 when a checked box holds 1. Limpa reads nonzero
            ' as integrated and a value above 1 as exclusive, so both boxes checked store 2.
            lfDadosParametro.Fields("inIntegradoAD").AsInteger = chkInIntegradoAD.Value + chkInIntegradoADExclusivo.Value
            lfDadosParametro.Fields("inIntegradoGP").AsInteger = chkInIntegradoGP.Value + chkInIntegradoGPExclusivo.Value
            lfDadosParametro.Fields("nrTentativasAcesso").AsString = mskNrTentativasAcesso.Text
            lfDadosParametro.Fields("nrTentativasBloqueio").AsString = mskNrTentativasBloqueio.Text
            lfDadosParametro.Fields("nrTamanhoSenha").AsString = mskNrTamanhoSenha.Text
            lfDadosParametro.Fields("inSenhaForte").AsInteger = chkInSenhaForte.Value = VB_TRUE
            lfDadosParametro.Fields("inAcessoEstendido").AsInteger = chkInAcessoEstendido.Value = VB_TRUE

            If Not xxxAltera_Parametros(lfDadosParametro) Then

                supRollback()

                Exit Sub

            End If

            ' CInt of a Boolean gives -1 or 0. This value is kept as a property, not as a
            ' Parametros column.
            zzzGravaParametro("AutenticacaoCPF", CInt(chkInAutenticacaoCPF.Checked))

            lfDadosUsuario.Fields("inTempoprotecaoTela").AsString = mskTempoProtecaoTela.Text
            If supAmbienteDesktop() Then
                ' Written only on desktop, matching xxxAltera_Usuario, which adds the column only
                ' there.
                lfDadosUsuario.Fields("inEnterTabAtivo").AsInteger = chkEnterComoTab.Value = VB_TRUE
            End If
            lfDadosUsuario.Fields("inSubstituiArquivo").AsInteger = chkInSubstituiArquivo.Value = VB_TRUE
            ' Maps the two spreadsheet options to their ModoPlanilhaEnum members; Limpa treats
            ' stored values 1 and 2 as the two choices.
            lfDadosUsuario.Fields("inPlanilha").AsInteger = If(optMicrosoftExcel.Value, ModoPlanilhaEnum.MicrosoftExcel, ModoPlanilhaEnum.OpenOffice)
            ' The first query option stores 0 and the other stores 1; Limpa treats 0 as the first
            ' option and any other value as the second.
            lfDadosUsuario.Fields("inTipoConsulta").AsInteger = If(optInTipoConsulta_000.Value, 0, 1)
            lfDadosUsuario.Fields("cdUsuario").AsString = CStr(glfUsuarioAtivo)

            If Not xxxAltera_Usuario(lfDadosUsuario) Then

                supRollback()

                Exit Sub

            End If

            glfConexoes.MoveFirst()

            ' Walks the whole staged set and sends only changed rows with a non-blank system key.
            Do Until glfConexoes.EOF

                If Trim(glfConexoes.Fields("sgSistema").AsString) <> "" And
                   glfConexoes.Fields("Status").AsInteger <> STATUS_ORIGINAL Then

                    ' lfDadosConexao is reused on each pass. Every field it carries is overwritten
                    ' before use, so no value leaks from one row into the next.
                    lfDadosConexao.Fields("sgSistema").AsString = glfConexoes.Fields("sgSistema").AsString
                    lfDadosConexao.Fields("inDesativada").AsInteger = glfConexoes.Fields("inDesativada").AsInteger
                    lfDadosConexao.Fields("inPersonalizada").AsInteger = glfConexoes.Fields("inPersonalizada").AsInteger
                    lfDadosConexao.Fields("dsDSN").AsString = glfConexoes.Fields("dsDSN").AsString
                    lfDadosConexao.Fields("dsDriver").AsString = glfConexoes.Fields("dsDriver").AsString
                    lfDadosConexao.Fields("dsServer").AsString = glfConexoes.Fields("dsServer").AsString
                    lfDadosConexao.Fields("dsUID").AsString = glfConexoes.Fields("dsUID").AsString
                    lfDadosConexao.Fields("dsPWD").AsString = glfConexoes.Fields("dsPWD").AsString
                    lfDadosConexao.Fields("dsDatabase").AsString = glfConexoes.Fields("dsDatabase").AsString

                    ' The row mark picks the statement: STATUS_INSERIR runs an INSERT, and any
                    ' other non-zero mark runs an UPDATE keyed by sgSistema.
                    If glfConexoes.Fields("Status").AsInteger = STATUS_INSERIR Then

                        If Not xxxInsere_ConexaoSistema(lfDadosConexao) Then

                            supRollback()

                            Exit Sub

                        End If

                    Else

                        If Not xxxAltera_ConexaoSistema(lfDadosConexao) Then

                            supRollback()

                            Exit Sub

                        End If

                    End If

                End If

                glfConexoes.MoveNext()

            Loop

            ' zzzGravaParametro returns nothing, so these property writes cannot trigger the
            ' rollback path.
            zzzGravaParametro("IntegradoGD", CInt(chkIntegradoGD.Checked))
            zzzGravaParametro("ProvedorGD", mskProvedorGD.Text)
            zzzGravaParametro("ServidorGD", mskServidorGD.Text)
            zzzGravaParametro("TokenAdministradorGD", mskTokenAdministradorGD.Text)
            zzzGravaParametro("CategoriaAssuntoGD", mskCategoriaAssuntoGD.Text)
            zzzGravaParametro("URLProvedorGD", mskURLProvedorGD.Text)
            zzzGravaParametro("TimerNotificacaoGD", mskTimerNotificacaoGD.Text)
            zzzGravaParametro("ServidorAuth", mskServidorAuth.Text)
            zzzGravaParametro("SegredoAuth", mskSegredoAuth.Text)
            zzzGravaParametro("MunicipioTenant", mskMunicipioTenant.Text)
            zzzGravaParametro("EntidadeTenant", mskEntidadeTenant.Text)

            If Not supAmbienteDesktop() Then

                zzzGravaParametro("GoGlobalURL", mskWGoGlobalURL.Text)
                zzzGravaParametro("GoGlobalINI", mskWGoGlobalINI.Text)
                zzzGravaParametro("GoGlobalUsuario", mskWGoGlobalUsuario.Text)
                ' The password is written only after a confirm or a forced clear, so an untouched
                ' password field does not overwrite the stored one.
                If Me.glfWGoGlobalTrocarSenha Then zzzGravaParametro("GoGlobalSenha", mskWGoGlobalSenha.Text)

                For Each lfProdutoGoGlobal As clsWProdutoGoGlobal In Me.GoGlobalProdutos

                    ' Each product saves under a key built from its executable, for example
                    ' "folha.exe" saves as GoGlobalApp_FOLHA.EXE.
                    zzzGravaParametro($"GoGlobalApp_{lfProdutoGoGlobal.nomeExecutavel.ToUpper}", lfProdutoGoGlobal.nomeAppGoGlobal)

                Next

            End If

            ' The log text has three lines, for example a service line, then "Utilização de Log:
            ' Sim" and "Limpeza Automatica: Não".
            lrLog = "Tipo de serviço: Alteração de parâmetros" & vbNewLine
            lrLog = lrLog & "Utilização de Log: " & If(chkInUtilizacaoLog.Value <> VB_FALSE, "Sim", "Não") & vbNewLine
            lrLog = lrLog & "Limpeza Automatica: " & If(chkInLimpezaAutomatica.Value <> VB_FALSE, "Sim", "Não")

            ' The change log is written inside the transaction, so a logging failure also undoes
            ' every write above.
            If Not supLogAtualizacao("<NAO_REMOVIVEL>Parametros", lrLog) Then

                supRollback()

                Exit Sub

            End If

            supCommitTrans()

            ' After commit, every staged row is marked original again, so the next save does not
            ' resend it.
            glfConexoes.MoveFirst()

            Do Until glfConexoes.EOF

                glfConexoes.Fields("Status").AsInteger = STATUS_ORIGINAL

                glfConexoes.MoveNext()

            Loop

            ' Converts the text under Option Strict Off and multiplies it by 60, so "5" gives 300.
            glbTempoEspera = mskTempoProtecaoTela.Text * 60

            ' On desktop, the saved Enter-as-Tab choice takes effect at once by turning the
            ' keyboard hook on or off.
            If supAmbienteDesktop() Then
                If chkEnterComoTab.Value = VB_TRUE Then
                    glbGenericas.HabilitaHookTeclado()
                Else
                    glbGenericas.DesabilitaHookTeclado()
                End If
            End If

            ' Pushes three saved choices into the session properties; each checkbox is compared
            ' with 1.
            Call supAtribuiPropriedade("BloqueioDocumentoFD", chkInBloqueioDocumentoFD.Value = 1)
            Call supAtribuiPropriedade("SubstituiArquivo", chkInSubstituiArquivo.Value = 1)
            Call supAtribuiPropriedade("ConsultaBancoDados", optInTipoConsulta_001.Value)

            ' Logs a fresh snapshot of the saved parameters remotely, only after the commit.
            zzzLogaDadosParametros()

            Call supLimpaForm(Me.Form)

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Loads everything the screen shows, rebuilds the connection tree, and leaves Grava disabled.
    ''' If the Parametros query fails, the method exits before any control changes.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Dim lfNode      As Object
        Dim lrParametro As VBLibrary.DAORecordset = Nothing

        Try

            If Not xxxConsulta_Parametros(lrParametro) Then Exit Sub

            ' In web mode, clears the flags, closes any open password panel, and empties the
            ' product list and grid so the rebuild below does not double the rows.
            If Not supAmbienteDesktop() Then
                Me.HabilitaGravacaoWeb = False
                Me.LimparSenhaGoGlobalWeb = False
                Me.glfWGoGlobalTrocarSenha = False

                If Me.fraWTrocarSenha.Visible OrElse Me.fraWGoGlobalTrocarSenha.Visible Then

                    Me.fraWTrocarSenha.Visible = False
                    Me.fraWGoGlobalTrocarSenha.Visible = False
                    Me.tabParametros.Enabled = True
                    Me.cmdWGoGlobalTrocarSenha.Enabled = True

                End If

                Me.GoGlobalProdutos.Clear()

                trgWGoGlobalProdutos.Rows = 0
                trgWGoGlobalProdutos.Refresh(0)

            End If

            ' Appending "" turns a Null value into an empty string, so Val returns 0 instead of
            ' failing. Each flag below uses this pattern.
            chkInUtilizacaoLog.Value = If(Val(lrParametro("inUtilizacaoLog").Value & "") = 0, VB_FALSE, VB_TRUE)
            ' Cleanup is shown as checked only when it is stored as on and logging is also on.
            chkInLimpezaAutomatica.Value = If(CBool(Val(lrParametro("InLimpezaAutomatica").Value & "")) And chkInUtilizacaoLog.Value = VB_TRUE, VB_TRUE, VB_FALSE)
            chkInLimpezaAutomatica.Enabled = (chkInUtilizacaoLog.Value = VB_TRUE) And
                                             glfAdministrador
            ' The text shows the stored number, while Tag keeps it only when positive and
            ' otherwise the default 3, ready for zzzHabilitaEntrada.
            mskNrDias.Text = Val(lrParametro("nrDias").Value & "")
            mskNrDias.Tag = If(Val(mskNrDias.Text) > 0, mskNrDias.Text, "3")
            mskNrDias.Enabled = (chkInLimpezaAutomatica.Value = VB_TRUE) And
                                glfAdministrador
            lblNrDias.Enabled = chkInLimpezaAutomatica.Enabled
            chkInBloqueioDocumentoFD.Value = If(Val(lrParametro("inBloqueioDocumentoFD").Value & "") = 0, VB_FALSE, VB_TRUE)
            chkInAcessoIntegrado.Value = If(Val(lrParametro("inAcessoIntegrado").Value & "") = 0, VB_FALSE, VB_TRUE)
            chkInIntegradoAD.Value = If(Val(lrParametro("inIntegradoAD").Value & "") = 0, VB_FALSE, VB_TRUE)
            ' A stored value above 1 means exclusive; for example 2 checks both the base box and
            ' the exclusive box.
            chkInIntegradoADExclusivo.Value = If(Val(lrParametro("inIntegradoAD").Value & "") > 1, VB_TRUE, VB_FALSE)
            chkInIntegradoADExclusivo.Enabled = (chkInIntegradoAD.Value = VB_TRUE) And
                                                glfAdministrador
            chkInIntegradoGP.Value = If(Val(lrParametro("inIntegradoGP").Value & "") = 0, VB_FALSE, VB_TRUE)
            chkInIntegradoGPExclusivo.Value = If(Val(lrParametro("inIntegradoGP").Value & "") > 1, VB_TRUE, VB_FALSE)
            chkInIntegradoGPExclusivo.Enabled = (chkInIntegradoGP.Value = VB_TRUE) And
                                                glfAdministrador
            mskNrTamanhoSenha.Text = Val(lrParametro("nrTamanhoSenha").Value & "")
            mskNrTamanhoSenha.Tag = If(Val(mskNrTamanhoSenha.Text) > 0, mskNrTamanhoSenha.Text, "4")
            ' The checkbox is derived from the number: 0 means the limit is off, so the box is
            ' unchecked and the field disabled.
            chkNrTamanhoSenha.Value = If(Val(mskNrTamanhoSenha.Text) > 0, VB_TRUE, VB_FALSE)
            mskNrTamanhoSenha.Enabled = (chkNrTamanhoSenha.Value = VB_TRUE) And
                                        glfAdministrador
            mskNrTentativasAcesso.Text = Val(lrParametro("nrTentativasAcesso").Value & "")
            mskNrTentativasAcesso.Tag = If(Val(mskNrTentativasAcesso.Text) > 0, mskNrTentativasAcesso.Text, "3")
            chkNrTentativasAcesso.Value = If(Val(mskNrTentativasAcesso.Text) > 0, VB_TRUE, VB_FALSE)
            mskNrTentativasAcesso.Enabled = (chkNrTentativasAcesso.Value = VB_TRUE) And
                                            glfAdministrador
            mskNrTentativasBloqueio.Text = Val(lrParametro("nrTentativasBloqueio").Value & "")
            mskNrTentativasBloqueio.Tag = If(Val(mskNrTentativasBloqueio.Text) > 0, mskNrTentativasBloqueio.Text, "3")
            chkNrTentativasBloqueio.Value = If(Val(mskNrTentativasBloqueio.Text) > 0, VB_TRUE, VB_FALSE)
            mskNrTentativasBloqueio.Enabled = (chkNrTentativasBloqueio.Value = VB_TRUE) And
                                              glfAdministrador
            chkInSenhaForte.Value = If(Val(lrParametro("inSenhaForte").Value & "") = 0, VB_FALSE, VB_TRUE)
            chkInAcessoEstendido.Value = If(Val(lrParametro("inAcessoEstendido").Value & "") = 0, VB_FALSE, VB_TRUE)
            chkInAutenticacaoCPF.Checked = supRetornaPropriedade("AutenticacaoCPF", False)

            ' The recordset variable is closed and then reused for the user settings query.
            lrParametro.Close()
            glfUsuarioAtivo = glbCdUsuario

            If Not xxxConsulta_Usuario_Configuracoes(CStr(glfUsuarioAtivo), lrParametro) Then Exit Sub

            ' A Null screen-protection time shows as 5.
            mskTempoProtecaoTela.Text = If(supIsNull(lrParametro("inTempoProtecaoTela")), 5, lrParametro("inTempoProtecaoTela").Value)
            If supAmbienteDesktop() Then
                chkEnterComoTab.Value = If(Val(lrParametro("inEnterTabAtivo").Value & "") = 0, VB_FALSE, VB_TRUE)
            End If
            chkInSubstituiArquivo.Value = If(Val(lrParametro("inSubstituiArquivo").Value & "") = 0, VB_FALSE, VB_TRUE)

            ' Only stored values 1 and 2 move the spreadsheet options; any other value leaves both
            ' options as they were.
            If lrParametro("inPlanilha").Value = 1 Then

                optMicrosoftExcel.Value = VB_TRUE
                optOpenOffice.Value = VB_FALSE

            ElseIf lrParametro("inPlanilha").Value = 2 Then

                optMicrosoftExcel.Value = VB_FALSE
                optOpenOffice.Value = VB_TRUE

            End If

            If Val(lrParametro("inTipoConsulta").Value) = 0 Then

                optInTipoConsulta_000.Value = VB_TRUE
                optInTipoConsulta_001.Value = VB_FALSE

            Else

                optInTipoConsulta_000.Value = VB_FALSE
                optInTipoConsulta_001.Value = VB_TRUE

            End If

            lrParametro.Close()

            ' The selection is cleared before the nodes are removed.
            tvwSistemas.SelectedItem = Nothing
            tvwSistemas.Nodes.Clear()

            ' Builds a fixed tree: a root folder plus two child nodes keyed GP and TB. These keys
            ' are looked up as sgSistema in glfConexoes, and new rows are stored under them.
            tvwSistemas.Nodes.Add(, , NODE_CONEXOES, "Conexões", Me.IconPasta).Expanded = True
            tvwSistemas.Nodes.Add(NODE_CONEXOES, MSComctlLib.TreeRelationshipConstants.tvwChild, "GP", "GARMETIX GP", Me.IconDbDesativado)
            tvwSistemas.Nodes.Add(NODE_CONEXOES, MSComctlLib.TreeRelationshipConstants.tvwChild, "TB", "GARMETIX TB", Me.IconDbDesativado)

            glfConexoes.LoadFromSQL("SELECT * FROM ConexaoSistema", Nothing, 0, False)

            ' Each node that has a stored row gets the icon for its disabled flag. Nodes without a
            ' row keep the disabled icon they were created with.
            For Each lfNode In tvwSistemas.Nodes

                If glfConexoes.Locate("sgSistema", lfNode.Key) Then

                    lfNode.Image = If(glfConexoes.Fields("inDesativada").AsInteger <> VB_FALSE, Me.IconDbDesativado, Me.IconDbAtivado)

                End If

            Next

            ' "#LIMPANDO#" keeps zzzHabilitaAplica from enabling Aplica while the connection
            ' fields are cleared from code.
            cmdAplica.Tag = "#LIMPANDO#"
            chkInDesativada.Value = VB_FALSE
            optInPersonalizada_000.Value = VB_TRUE
            optInPersonalizada_001.Value = VB_FALSE
            cboDSN.Text = ""
            cboDriver.Text = ""
            mskServer.Clear()
            mskUID.Clear()
            mskPWD.Clear()
            glfSenhaBanco = String.Empty
            mskDatabase.Clear()
            ' Connection fields and their frame stay disabled until a child node is selected.
            zzzConfiguraCamposConexao(VB_FALSE)
            fraDadosConexao.Enabled = VB_FALSE

            If Not supAmbienteDesktop() Then cmdWTrocarSenha.Enabled = VB_FALSE

            cmdAplica.Tag = ""

            chkIntegradoGD.Checked = supRetornaPropriedade("IntegradoGD", False)
            mskProvedorGD.Text = supRetornaPropriedade("ProvedorGD", "0")
            mskServidorGD.Text = supRetornaPropriedade("ServidorGD", "")
            mskTokenAdministradorGD.Text = supRetornaPropriedade("TokenAdministradorGD", "")
            mskCategoriaAssuntoGD.Text = supRetornaPropriedade("CategoriaAssuntoGD", "")
            mskURLProvedorGD.Text = supRetornaPropriedade("URLProvedorGD", "")
            ' The notification interval defaults to 5 when no property is stored.
            mskTimerNotificacaoGD.Text = supRetornaPropriedade("TimerNotificacaoGD", 5)
            mskServidorAuth.Text = supRetornaPropriedade("ServidorAuth", "")
            mskSegredoAuth.Text = supRetornaPropriedade("SegredoAuth", "")
            mskMunicipioTenant.Text = supRetornaPropriedade("MunicipioTenant", "")
            mskEntidadeTenant.Text = supRetornaPropriedade("EntidadeTenant", "")

            If Not supAmbienteDesktop() Then

                mskWGoGlobalURL.Text = supRetornaPropriedade("GoGlobalURL", "")
                mskWGoGlobalINI.Text = supRetornaPropriedade("GoGlobalINI", "")
                mskWGoGlobalUsuario.Text = supRetornaPropriedade("GoGlobalUsuario", "")
                ' The caption reads "Definir" when no GoGlobal user is stored, and "Trocar"
                ' otherwise.
                cmdWGoGlobalTrocarSenha.Text = $"{If(String.IsNullOrWhiteSpace(supRetornaPropriedade("GoGlobalUsuario", "")), "Definir", "Trocar")} a Senha de acesso ao GO-Global"

                For Each lfExecutavel As String In Me.ListaExecutaveisGOGlobal

                    Dim lfProdutoGoGlobal As New clsWProdutoGoGlobal With {.nomeExecutavel = lfExecutavel.Trim}

                    ' The default app name is the file name without its extension, so "folha.exe"
                    ' gives "folha" unless the property GoGlobalApp_FOLHA.EXE holds another value.
                    lfProdutoGoGlobal.nomeAppGoGlobal = supRetornaPropriedade($"GoGlobalApp_{lfProdutoGoGlobal.nomeExecutavel.ToUpper}",
                                                                              Path.GetFileNameWithoutExtension(lfExecutavel))

                    Me.GoGlobalProdutos.Add(lfProdutoGoGlobal)

                Next

                ' The grid holds no data of its own; setting Rows and refreshing makes it pull
                ' each cell through trgWGoGlobalProdutos_Fetch.
                trgWGoGlobalProdutos.Rows = Me.GoGlobalProdutos.Count
                trgWGoGlobalProdutos.Refresh(0)

                mskWTimeOut.Text = supRetornaTempoSessaoWeb()

                ' The timeout button stays disabled until mskWTimeOut_Leave accepts a value.
                cmdWTimeOut.Enabled = False
                cmdWTimeOut.Visible = True

            End If

            ' Grava is disabled last, so the refill above, even if it fires handlers, leaves it
            ' off.
            sbbButtonBar.Buttons("Grava").Enabled = False

            ' Admins start on the general options tab, and other users start on the system access
            ' tab.
            tabParametros.Tab = If(glfAdministrador, KS_OPCOES_GERAIS, KS_ACESSO_SISTEMA)

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Moves focus to the first useful control of the current tab. Admin-only tabs get focus only
    ''' for admins.
    ''' </summary>
    Public Sub tabParametros_Enter()

        Try

            ' Skipped while a message box is open, so closing the box does not move focus.
            If glbMsgBoxAtivo Then Exit Sub

            Select Case tabParametros.Tab

                Case KS_OPCOES_GERAIS

                    If glfAdministrador Then supVoltaCampo(chkInUtilizacaoLog)

                Case KS_ACESSO_SISTEMA

                    supVoltaCampo(mskTempoProtecaoTela)

                Case KS_SISTEMAS

                    If glfAdministrador Then supVoltaCampo(tvwSistemas)

            End Select

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Shows the stored connection of the clicked node. Fields are first cleared under the
    ''' "#SELECIONANDO#" guard, so the refill does not enable Aplica.
    ''' </summary>
    Public Sub tvwSistemas_NodeClick(<SUTipo(GetType(PrilaLio.ISUTreeViewNode))> ByVal Node As Object)

        Try

            cmdAplica.Tag = "#SELECIONANDO#"
            chkInDesativada.Value = VB_FALSE
            optInPersonalizada_000.Value = VB_TRUE
            optInPersonalizada_001.Value = VB_FALSE
            cboDSN.Text = ""
            cboDriver.Text = ""
            mskServer.Clear()
            mskUID.Clear()
            mskPWD.Clear()
            glfSenhaBanco = String.Empty
            mskDatabase.Clear()

            ' The root node has no parent and carries no connection, so only the frame is
            ' disabled.
            If Node.Parent Is Nothing Then

                fraDadosConexao.Enabled = VB_FALSE

                If Not supAmbienteDesktop() Then cmdWTrocarSenha.Enabled = VB_FALSE

                cmdAplica.Tag = ""

            Else

                fraDadosConexao.Enabled = VB_TRUE

                ' A child node without a stored row keeps the cleared defaults: active, default
                ' option, blank fields.
                If glfConexoes.Locate("sgSistema", Node.Key) Then

                    chkInDesativada.Value = IIf(glfConexoes.Fields("inDesativada").AsInteger = 0, VB_FALSE, VB_TRUE)
                    ' Abs accepts both -1 and 1 as the custom option, since cmdAplica stores the
                    ' raw option value.
                    If Math.Abs(glfConexoes.Fields("inPersonalizada").AsInteger) = 0 Then

                        optInPersonalizada_000.Value = VB_TRUE
                        optInPersonalizada_001.Value = VB_FALSE

                    Else

                        optInPersonalizada_000.Value = VB_FALSE
                        optInPersonalizada_001.Value = VB_TRUE

                    End If
                    cboDSN.Text = glfConexoes.Fields("dsDSN").TrimString
                    cboDriver.Text = glfConexoes.Fields("dsDriver").TrimString
                    mskServer.Text = glfConexoes.Fields("dsServer").TrimString
                    mskUID.Text = glfConexoes.Fields("dsUID").TrimString
                    ' The password is decrypted with the stored UID into glfSenhaBanco. Only the
                    ' desktop copies it into the visible box.
                    glfSenhaBanco = supDescriptografaXOR(glfConexoes.Fields("dsPWD").TrimString, mskUID.Text)
                    If supAmbienteDesktop() Then mskPWD.Text = glfSenhaBanco
                    mskDatabase.Text = glfConexoes.Fields("dsDatabase").TrimString

                End If

                cmdAplica.Tag = ""

                ' Aplica starts off because the loaded data is unchanged. In web mode, the
                ' password button is enabled instead.
                cmdAplica.Enabled = VB_FALSE

                If Not supAmbienteDesktop() Then cmdWTrocarSenha.Enabled = VB_TRUE

            End If

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Switches tabs only when the requested tab is visible, so controls on hidden tabs do not
    ''' expose them.
    ''' </summary>
    Private Sub zzzAtivaTab(parTab As Int16)

        Try

            If tabParametros.TabVisible(parTab) Then tabParametros.Tab = parTab

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Fills cboDriver with the installed ODBC drivers whose names start with "SQL", compared
    ''' case-insensitively.
    ''' </summary>
    Private Sub zzzCarregaListaDrivers()

        Dim lfDrivers     As String   = Space(2048)
        Dim lfBufLen As Int16
        Dim lfLista       As Object = Nothing

        cboDriver.Clear()

        If SQLGetInstalledDrivers(lfDrivers, 2048, lfBufLen) <> VB_FALSE Then

            ' The last returned character is dropped and the rest split on null characters. For
            ' "SQL Server\0Other\0" the split gives "SQL Server", "Other" and an empty final
            ' entry, which the loop bound skips.
            lfDrivers = Left(lfDrivers, lfBufLen - 1)
            lfLista = VB6Methods.Split6(lfDrivers, vbNullChar, -1, CompareMethod.Binary)

            For lfCont As Int16 = 0 To VB6ArrayMethods.UBound6(lfLista, 1) - 1

                ' Only names starting with "SQL" are kept, so "sql native" is kept and "Other" is
                ' dropped.
                If UCase(Left(lfLista(lfCont), 3)) = "SQL" Then

                    cboDriver.AddItem(lfLista(lfCont), -1)

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Lists every ODBC data source name in cboDSN, calling SQLDataSources until it stops returning
    ''' SQL_SUCCESS.
    ''' </summary>
    Private Sub zzzCarregaListaDSN()

        Dim lfRet       As Int16
        Dim lfFlag      As Int16
        Dim lfDescLen   As Int16
        Dim lfDSNFind   As String = ""
        Dim lfDescFind  As String = ""
        Dim lfValorFind As String = ""
        Dim lfhEnv      As IntPtr

        cboDSN.Clear()

        If SQLAllocEnv(lfhEnv) <> SQL_ERROR Then

            ' In web mode, an empty first entry lets the user choose no DSN.
            If Not supAmbienteDesktop() Then cboDSN.AddItem(String.Empty, -1)

            Do
                ' Fresh space-filled buffers are used on each pass. A call that returns no name
                ' leaves spaces, which the test below filters out instead of adding a blank item.
                lfDSNFind = Space(1024)
                lfDescFind = Space(1024)
                lfRet = SQLDataSources(lfhEnv, SQL_FETCH_NEXT, lfDSNFind, 1024, lfFlag, lfDescFind, 1024, lfDescLen)
                lfValorFind = Left(lfDSNFind, lfFlag)
                If lfValorFind <> Space(lfFlag) Then cboDSN.AddItem(lfValorFind, -1)
            Loop While lfRet = SQL_SUCCESS
            'Free the environment handle
            SQLFreeEnv(lfhEnv)
        End If

    End Sub

    ''' <summary>
    ''' Enables the DSN, UID and password inputs per parEnabled. Driver and server also require a
    ''' blank DSN. The database field is not touched, so it stays editable in both modes.
    ''' </summary>
    Private Sub zzzConfiguraCamposConexao(parEnabled As Boolean)

        Dim lfKB_DSN_UsandoDSN As Boolean

        lfKB_DSN_UsandoDSN = (Trim(cboDSN.Text) = "")

        lblDSN.Enabled = parEnabled
        cboDSN.Enabled = parEnabled
        lblDriver.Enabled = parEnabled And lfKB_DSN_UsandoDSN
        cboDriver.Enabled = parEnabled And lfKB_DSN_UsandoDSN
        mskServer.Enabled = parEnabled And lfKB_DSN_UsandoDSN
        mskUID.Enabled = parEnabled
        mskPWD.Enabled = parEnabled

    End Sub

    ''' <summary>
    ''' Thin wrapper that stores a named property. It has no result, so callers cannot detect a
    ''' failed write.
    ''' </summary>
    Private Sub zzzGravaParametro(parChave As String, parValor As Object)

        supGravaPropriedade(parChave, parValor)

    End Sub

    ''' <summary>
    ''' Enables Aplica only when cmdAplica.Tag is empty, meaning no refill from code is running. In
    ''' web mode it also disables the password button, so a pending staged change blocks a password
    ''' change.
    ''' </summary>
    Private Overloads Sub zzzHabilitaAplica()

        Try

            If cmdAplica.Tag = "" Then

                cmdAplica.Enabled = True
                If Not supAmbienteDesktop() Then cmdWTrocarSenha.Enabled = False

            End If

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' A checked box makes the number editable for admins and restores Tag when the value is 0. An
    ''' unchecked box forces "0", which Grava saves as "feature off".
    ''' </summary>
    Private Sub zzzHabilitaEntrada(parCheckBox As PrilaLio.ISUCheckBox, parMask As PrilaLio.ISUMask)

        If parCheckBox.Value = VB_TRUE Then

            parMask.Enabled = glfAdministrador
            If Val(parMask.Text) = 0 Then parMask.Text = parMask.Tag

        Else

            parMask.Enabled = VB_FALSE
            parMask.Text = "0"

        End If

    End Sub

    Private Overloads Sub zzzHabilitaGrava()

        sbbButtonBar.Buttons("Grava").Enabled = True

    End Sub

    ''' <summary>
    ''' Sends the freshly saved parameters with the current routine version to supLogRemoto, only
    ''' when the snapshot query succeeds.
    ''' </summary>
    Private Sub zzzLogaDadosParametros()

        Dim lfDados As New clsContainer

        If xxxConsulta_Parametros_LogaDados(glbGenericas.VersaoRotinas, lfDados) Then

            supLogRemoto("SU_INF_0001", lfDados)

        End If

    End Sub


    ''' <summary>
    ''' Returns the connection string used by cmdTestaConexao. If an error occurs before the final
    ''' assignment, the function returns Nothing.
    ''' </summary>
    Private Function zzzMontaStringConexao(parUsaConexaoAtiva As Boolean) As String

        Dim lfConnect As String = ""
        Dim lfDataBase As String = ""
        Dim lfDSN As String = ""
        Dim lfDriver As String = ""
        Dim lfPassword As String = ""
        Dim lfServer As String = ""
        Dim lfUserName As String = ""

        Try

            lfDataBase = Trim(mskDatabase.Text)

            If parUsaConexaoAtiva Then

                lfConnect = supGravaParametro(glbDataBaseODBC.Connect, "Database", lfDataBase)

            Else

                ' Without a DSN, for example, this builds "ODBC;Driver=SQL
                ' Server;Server=srv;Database=Base;UID=u;PWD=p;". With DSN "Dsn1" it builds
                ' "ODBC;DSN=Dsn1;Database=Base;UID=u;PWD=p;" instead. Empty parts are left out.
                lfConnect = "ODBC;"

                lfDSN = Trim(cboDSN.Text)
                lfDriver = Trim(cboDriver.Text)
                lfServer = Trim(mskServer.Text)
                lfUserName = Trim(mskUID.Text)
                lfPassword = Trim(glfSenhaBanco)

                ' A DSN takes priority: when it is present, driver and server are not included.
                If lfDSN <> "" Then

                    lfConnect = lfConnect & "DSN=" & lfDSN & ";"

                Else

                    If lfDriver <> "" Then lfConnect = lfConnect & "Driver=" & lfDriver & ";"
                    If lfServer <> "" Then lfConnect = lfConnect & "Server=" & lfServer & ";"

                End If

                If lfDataBase <> "" Then lfConnect = lfConnect & "Database=" & lfDataBase & ";"

                If lfUserName <> "" Then lfConnect = lfConnect & "UID=" & lfUserName & ";"

                If lfPassword <> "" Then lfConnect = lfConnect & "PWD=" & lfPassword & ";"

            End If

            zzzMontaStringConexao = lfConnect

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Function

    ''' <summary>
    ''' Updates Parametros with no WHERE clause, so every row is changed, while the reads use TOP 1.
    ''' Text values such as nrDias reach the SQL through AsInteger.
    ''' </summary>
    Friend Function xxxAltera_Parametros(parDados As clsContainer) As Boolean

        Dim lfSQL As String = ""

        lfSQL = "UPDATE Parametros SET" &
                "  inUtilizacaoLog = " & parDados.Fields("inUtilizacaoLog").AsInteger &
                ", inLimpezaAutomatica = " & parDados.Fields("inLimpezaAutomatica").AsInteger &
                ", nrDias = " & parDados.Fields("nrDias").AsInteger &
                ", inBloqueioDocumentoFD = " & parDados.Fields("inBloqueioDocumentoFD").AsInteger &
                ", inAcessoIntegrado = " & parDados.Fields("inAcessoIntegrado").AsInteger &
                ", inIntegradoAD = " & parDados.Fields("inIntegradoAD").AsInteger &
                ", inIntegradoGP = " & parDados.Fields("inIntegradoGP").AsInteger &
                ", nrTentativasAcesso = " & parDados.Fields("nrTentativasAcesso").AsInteger &
                ", nrTentativasBloqueio = " & parDados.Fields("nrTentativasBloqueio").AsInteger &
                ", nrTamanhoSenha = " & parDados.Fields("nrTamanhoSenha").AsInteger &
                ", inSenhaForte = " & parDados.Fields("inSenhaForte").AsInteger &
                ", inAcessoEstendido = " & parDados.Fields("inAcessoEstendido").AsInteger


        xxxAltera_Parametros = supExecutaSQL(lfSQL, 512, Nothing)

    End Function

    Friend Function xxxAltera_Usuario(parDados As clsContainer) As Boolean

        Dim lfSQL As String = "UPDATE Usuario SET"

        ' The field key "inTempoprotecaoTela" matches the spelling that Grava uses when it fills
        ' the container.
        lfSQL = lfSQL & "  inTempoProtecaoTela = " & parDados.Fields("inTempoprotecaoTela").AsInteger

        If supAmbienteDesktop() Then
            lfSQL = lfSQL & ", inEnterTabAtivo = " & parDados.Fields("inEnterTabAtivo").AsInteger
        End If

        lfSQL = lfSQL & ", inSubstituiArquivo = " & parDados.Fields("inSubstituiArquivo").AsInteger
        lfSQL = lfSQL & ", inPlanilha = " & parDados.Fields("inPlanilha").AsInteger
        lfSQL = lfSQL & ", inTipoConsulta = " & parDados.Fields("inTipoConsulta").AsInteger
        ' The WHERE key is the cdUsuario text that Grava takes from glfUsuarioAtivo.
        lfSQL = lfSQL & " WHERE cdUsuario = " & parDados.Fields("cdUsuario").AsInteger


        xxxAltera_Usuario = supExecutaSQL(lfSQL, 512, Nothing)

    End Function

    ''' <summary>
    ''' Text columns go through SQLString2, while flag columns are inlined as integers. The column
    ''' order must match the VALUES list.
    ''' </summary>
    Friend Function xxxInsere_ConexaoSistema(parDados As clsContainer) As Boolean

        Dim lfSQL As String = ""

        lfSQL = "INSERT INTO ConexaoSistema" &
                " (sgSistema, inDesativada, inPersonalizada, dsDSN, dsDriver, dsServer, dsUID, dsPWD, dsDatabase)" &
                " VALUES" &
                " ( " & parDados.Fields("sgSistema").SQLString2 &
                " , " & parDados.Fields("inDesativada").AsInteger &
                " , " & parDados.Fields("inPersonalizada").AsInteger &
                " , " & parDados.Fields("dsDSN").SQLString2 &
                " , " & parDados.Fields("dsDriver").SQLString2 &
                " , " & parDados.Fields("dsServer").SQLString2 &
                " , " & parDados.Fields("dsUID").SQLString2 &
                " , " & parDados.Fields("dsPWD").SQLString2 &
                " , " & parDados.Fields("dsDatabase").SQLString2 &
                ")"

        xxxInsere_ConexaoSistema = supExecutaSQL(lfSQL, 512, Nothing)

    End Function


    ''' <summary>
    ''' Updates the row whose sgSistema matches; the Status column is not included.
    ''' </summary>
    Friend Function xxxAltera_ConexaoSistema(parDados As clsContainer) As Boolean

        Dim lfSQL As String = ""

        lfSQL = "UPDATE ConexaoSistema SET" &
                " inDesativada = " & parDados.Fields("inDesativada").AsInteger &
                " , inPersonalizada = " & parDados.Fields("inPersonalizada").AsInteger &
                " , dsDSN = " & parDados.Fields("dsDSN").SQLString2 &
                " , dsDriver = " & parDados.Fields("dsDriver").SQLString2 &
                " , dsServer = " & parDados.Fields("dsServer").SQLString2 &
                " , dsUID = " & parDados.Fields("dsUID").SQLString2 &
                " , dsPWD = " & parDados.Fields("dsPWD").SQLString2 &
                " , dsDatabase = " & parDados.Fields("dsDatabase").SQLString2 &
                " WHERE sgSistema = " & parDados.Fields("sgSistema").SQLString2

        xxxAltera_ConexaoSistema = supExecutaSQL(lfSQL, 512, Nothing)

    End Function

    '-----------------------------------------------------------------------
    'Nome:         xxxConsulta_Parametros
    'Objetivo:     Retorne conjunto de Parametros
    '-----------------------------------------------------------------------
    Friend Function xxxConsulta_Parametros(ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        ' Reads only the first Parametros row, to match the single-row form.
        xxxConsulta_Parametros = supConsultaSQL("SELECT TOP 1 * FROM Parametros", 512, Nothing, parRetorno)

    End Function

    Friend Function xxxConsulta_Usuario_Configuracoes(parcdUsuario As String, ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        ' The user code is appended directly, so parcdUsuario must be the numeric code passed from
        ' glfUsuarioAtivo.
        xxxConsulta_Usuario_Configuracoes = _
                 supConsultaSQL("SELECT inTempoProtecaoTela, inMenuLateral, inPlanilha," &
                                " inEnterTabAtivo, inSubstituiArquivo, inTipoConsulta" &
                                " FROM Usuario WHERE cdUsuario = " & parcdUsuario, 512, Nothing, parRetorno)

    End Function

    '-----------------------------------------------------------------------
    'Nome:         xxxConsulta_Parametros_LogaDados
    'Objetivo:     Retorne conjunto de Parametros
    '-----------------------------------------------------------------------
    Friend Function xxxConsulta_Parametros_LogaDados(parVersaoRotinas As String, parRetorno As clsContainer) As Boolean

        Dim lfSQL As String = ""

        lfSQL = "SELECT TOP 1 nrVersaoSuporte, inUtilizacaoLog, inLimpezaAutomatica, nrDias,"
        lfSQL = lfSQL & " inAcessoIntegrado, inAcessoEstendido, inIntegradoGP,"
        ' Puts the version into the select as a literal with single quotes doubled, so "1'2"
        ' becomes '1''2' and the column is named nrVersaoDorsaBex.
        lfSQL = lfSQL & " inIntegradoAD, '" & Replace(parVersaoRotinas & "", "'", "''") & "' AS nrVersaoDorsaBex"
        lfSQL = lfSQL & " FROM Parametros"

        ' Loads into the container the caller passed in, and returns whether loading succeeded.
        xxxConsulta_Parametros_LogaDados = parRetorno.LoadFromSQL(lfSQL, Nothing, 640, False)

    End Function

    Public Sub OptInTipoConsulta_000_Click() Handles optInTipoConsulta_000.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub OptInTipoConsulta_001_Click() Handles optInTipoConsulta_001.Click

        zzzHabilitaGrava()

    End Sub

    Public Sub OptInTipoConsulta_000_Enter()

        zzzAtivaTab(KS_ACESSO_SISTEMA)

    End Sub

    Public Sub OptInTipoConsulta_001_Enter()

        zzzAtivaTab(KS_ACESSO_SISTEMA)

    End Sub

    ''' <summary>
    ''' The default option turns the connection inputs off, and option 001 turns them on; both stage
    ''' a change through zzzHabilitaAplica.
    ''' </summary>
    Public Sub OptInPersonalizada_000_Click() Handles optInPersonalizada_000.Click

        zzzConfiguraCamposConexao(VB_FALSE)
        zzzHabilitaAplica()

    End Sub

    Public Sub OptInPersonalizada_001_Click() Handles optInPersonalizada_001.Click

        zzzConfiguraCamposConexao(VB_TRUE)
        zzzHabilitaAplica()

    End Sub

    ''' <summary>
    ''' Supplies grid cells on demand. Row is 1-based, so row 1 shows GoGlobalProdutos(0). Columns
    ''' other than 1 and 2 are left unchanged.
    ''' </summary>
    Public Sub trgWGoGlobalProdutos_Fetch(ByRef Row As Integer,
                                          ByRef Col As Short,
                                          ByRef Value As String) Handles trgWGoGlobalProdutos.Fetch

        Try

            Dim lfRow = Row - 1

            Select Case Col

                Case 1 : Value = Me.GoGlobalProdutos(lfRow).nomeExecutavel
                Case 2 : Value = Me.GoGlobalProdutos(lfRow).nomeAppGoGlobal

            End Select

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Only column 2 edits are kept. They update the product in place and set HabilitaGravacaoWeb,
    ''' which also lets later Leave handlers enable Grava.
    ''' </summary>
    Public Sub trgWGoGlobalProdutos_CellValidate(ByRef Row As Integer,
                                                 ByRef Col As Short,
                                                 ByRef Value As String,
                                                 ByRef Cancel As Boolean) Handles trgWGoGlobalProdutos.CellValidate

        Try

            Dim lfRow = Row - 1

            Select Case Col

                Case 2

                    Me.GoGlobalProdutos(lfRow).nomeAppGoGlobal = Value
                    Me.HabilitaGravacaoWeb = True
                    zzzHabilitaGrava()

            End Select

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checks the typed timeout without saving it. A blank is ignored. Under Option Strict Off the
    ''' text is compared as a number, so "5" or "75" are rejected and focus returns to the field.
    ''' </summary>
    Public Sub mskWTimeOut_Leave()

        Try

            If (String.IsNullOrWhiteSpace(Me.mskWTimeOut.Text)) Then Exit Sub
            If (Me.mskWTimeOut.Text < 10) Or (Me.mskWTimeOut.Text > 60) Then
                supSMsgBox("O valor deve estar entre 10 e 60 minutos.", MsgBoxStyle.Exclamation)
                supVoltaCampo(Me.mskWTimeOut)
                Exit Sub
            End If

            ' A value from 10 to 60 enables the apply button, but only for admins.
            Me.cmdWTimeOut.Enabled = Me.glfAdministrador

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Saves a new session timeout and ends the application. The value is read before the
    ''' confirmation prompt, and the range is checked again after it.
    ''' </summary>
    Public Sub cmdWTimeOut_Click()

        Dim lfValor As String = Me.mskWTimeOut.Text

        Try

            ' Answering anything other than Yes leaves everything unchanged.
            If supFMsgBox("Ao alterar o tempo de TimeOut da sessão todos os produtos deste cliente serão reiniciados," &
                          " ocasinando a desconexão dos usuários de todos os produtos. Deseja continuar com esta alteração?",
                          vbYesNo + vbQuestion, 0) <> vbYes Then

                Exit Sub

            End If
            ' An out-of-range value is cleared and refocused instead of being saved.
            If (lfValor < 10) Or (lfValor > 60) Then
                supSMsgBox("O valor deve estar entre 10 e 60 minutos.", MsgBoxStyle.Exclamation)
                Me.mskWTimeOut.Clear()
                supVoltaCampo(Me.mskWTimeOut)
                Exit Sub
            End If

            ' The timeout is stored first and the application is then closed, so nothing after
            ' these calls runs in the session.
            Call supGravaTempoSessaoWeb(lfValor)
            Call supEncerraAplicacao()

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Passes the form to SUControlador. Controls and state are set up later, by Form_Load and
    ''' Limpa.
    ''' </summary>
    Public Sub New(ByVal parForm As PrilaLio.ISUForm)

        MyBase.New(parForm)

    End Sub


End Class
