' Gathers into one class, registered under a ProgId, the services a host application sets up at
' startup. These are global settings exposed as properties, system identification read from the
' INFO_SISTEMAS table, and a setup sequence that runs when MDI is assigned and configures menus,
' status bar panels, client data and the background. A shared IMessageFilter turns keypad Enter
' into Tab while it is registered. The first instance constructed adds it and the instance that
' disposes while glbNumeroInstanciasGenericas is 1 removes it. LogRemoto builds an XML record,
' queues it in glfLogRemoto and posts it on a worker thread. The completion callback marshals to
' the MDI thread, where zzzProcessaFilaLogRemoto either drains the SU_LogRemoto table or saves the
' queue into it. The remaining members are self-contained helpers: Portuguese number spelling,
' mod-11 check digits for CPF, CNPJ and voter titles, recursive file search, registry value
' reading and message dialogs.
Option Explicit On

Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Text
Imports System.Reflection
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports VBLibrary
Imports PrilaLio

<ProgId("dorsaBex.clsGenericas"), VB6Object("dorsaBex.clsGenericas")>
Public Class clsGenericas
    Implements IDisposable

    ''' <summary>
    ''' Compared with Err.LastDllError right after CreateMutex in
    ''' VerificaExistenciaInstanciaAnterior, to tell whether the named mutex was already present in
    ''' the system.
    ''' </summary>
    Private Const ERROR_ALREADY_EXISTS As Integer = &HB7&
    Private Const WH_KEYBOARD As Short = 2
    ''' <summary>
    ''' Lookup table read by zzzInfoSistema and checked by the CodigoIdentificadorSistema setter.
    ''' Entries are separated by ";" and each has the form key=value, where the value holds five
    ''' comma-separated fields. Field 0 feeds SiglaSistemaAntiga and SiglaSistema, field 1
    ''' CodigoSistema, fields 2 and 3 RegistroINPI, and field 4 NomeSistema. Fields are trimmed when
    ''' read, so the padding spaces after the names never reach callers. Suffixed keys such as
    ''' EDcetil-Escola share field 0 with other entries but differ in the rest.
    ''' </summary>
    Private Const INFO_SISTEMAS As String = "ABcetil=ABcetil,09893,00049132,00051912,Administração de Biblioteca        ;AFcetil=AFcetil,09874,98002787,00051891,Administração de Frotas            ;ARcetil=ARcetil,09805,98002837,00051874,Administração de Receitas          ;CGcetil=CGcetil,02222,00000000,00000000,Cadastro Geral                     ;CIcetil=CIcetil,09828,99002891,00051953,Central de Atendimento             ;CMcetil=CMcetil,09871,98002748,00051886,Compras e Materiais                ;CPcetil=CPcetil,09852,98002790,00051862,Contabilidade Pública              ;CTcetil=CTcetil,09807,00000000,00051970,Controle Interno                   ;DWcetil=DWcetil,09001,00000000,00000000,Datawarehouse                      ;GBcetil=GBcetil,09898,98002763,00051900,Gestão de Balanço                  ;GEcetil=GEcetil,09877,00050592,00051912,Gabinete do Executivo              ;GPcetil=GPcetil,09815,98002763,00051900,Gestão de Pessoal                  ;IAcetil=IAcetil,09851,99001382,00051862,Informações Automatizadas          ;IGcetil=IGcetil,09829,99003205,00051970,Informações Gerenciais             ;LCcetil=LCcetil,03081,98002698,00051886,Licitações e Contratos             ;LGcetil=LGcetil,09872,99000253,00051924,Legislativo                        ;OPcetil=OPcetil,00157,98002724,00051953,Ouvidoria Pública                  ;ORcetil=ORcetil,09801,98002709,00051862,Orçamento Público                  ;PCcetil=PCcetil,09876,00049115,00051912,Procuradoria                       ;PLcetil=PLcetil,09801,98002709,00051862,Planejamento e Orçamento           ;PPcetil=PPcetil,03042,98002775,00051891,Patrimônio Público                 ;PRcetil=PRcetil,03076,98002712,00051874,Produção Primária                  ;RFcetil=RFcetil,09806,00049120,00051970,Responsabilidade Fiscal            ;SNcetil=SNcetil,00000,00000000,00051965,Água e Saneamento                  ;SPcetil=SPcetil,09873,98002813,00051941,Saúde Pública                      ;STcetil=STcetil,09854,98002751,00051862,Tesouraria                         ;SUcetil=SUcetil,01111,00000000,00000000,Arquitetura e Tecnologia           ;TLcetil=TLcetil,09853,99000265,00051912,Textos Legais                      ;TBcetil=TBcetil,09001,00000000,00000000,Transparência Brasil               ;TPcetil=TPcetil,09880,98002736,00051912,Tramitação de Processos            ;EDcetil-Escola=EDcetil,09892,00049103,00051936,Educação - Escola           ;EDcetil-Secretaria=EDcetil,09891,00049103,00051936,Educação - Secretaria   ;LGcetil-Legislador=LGcetil,09870,99000253,00051924,Legislativo - Legislador;SPcetil-Web=SPcetil,09002,00000000,00051965,Saúde Pública Web              ;"
    ''' <summary>
    ''' Serves both as the key of the status bar panel created by zzzInicializaTorravoCentral and as
    ''' the second argument to supCriptografaMD5 when building the Request-Token header in
    ''' zzzLogRemoto.
    ''' </summary>
    Private Const PANEL_TORRAVO_CENTRAL As String = "TorravoCentral"

    ''' <summary>
    ''' In-memory queue of XML log records. LogRemoto appends to it; after a successful post
    ''' zzzProcessaFilaLogRemoto empties it, and after a failed post copies its rows into
    ''' SU_LogRemoto. It is per instance, unlike the glb globals.
    ''' </summary>
    Private ReadOnly glfLogRemoto As New clsContainer

    ''' <summary>
    ''' Shared so that AddMessageFilter in HabilitaHookTeclado and RemoveMessageFilter in
    ''' DesabilitaHookTeclado receive the same object. Removal matches by reference, so a fresh
    ''' filter per call could never be taken out.
    ''' </summary>
    Private Shared ReadOnly s_keyboardMessageFilter As New KeyboardMessageFilter

#Region "Funções API"

    ''' <summary>
    ''' ANSI entry point. The returned handle stays open when the mutex is new, which keeps the name
    ''' alive for the rest of the process.
    ''' </summary>
    Private Declare Function CreateMutex Lib "kernel32" Alias "CreateMutexA" (ByVal lpMutexAttributes As Integer, ByVal bInitialOwner As Integer, ByVal lpName As String) As Integer

    ''' <summary>
    ''' Returns the active ANSI code page; FormataDataNumero compares it with 1252 before touching
    ''' any locale setting.
    ''' </summary>
    Private Declare Function GetACP Lib "kernel32" () As Integer

    Private Declare Function RegCloseKey Lib "advapi32" (ByVal hKey As Integer) As Integer
    ''' <summary>
    ''' The String buffers are passed ByVal to ANSI entry points, so LeEntradaRegistry fills them
    ''' with spaces first to give the API room to write into them.
    ''' </summary>
    Private Declare Function RegEnumValue Lib "advapi32" Alias "RegEnumValueA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbValueName As Integer, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegOpenKeyEx Lib "advapi32" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer

    ''' <summary>
    ''' Called by FormataDataNumero with locale 0 and a numeric type code for each setting; return
    ''' values are ignored.
    ''' </summary>
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Integer

#End Region

#Region "Métodos públicos"

    Public ReadOnly Property AppDLL As VBLibrary.VB6App
        Get
            Return VisualBasic6_Support.App6
        End Get
    End Property

    Public ReadOnly Property ArquivoAjudaSistema As String
        Get
            ' Builds the help file name from the two-letter product prefix: with identifier
            ' "GPcetil" this gives "TORRAVO_GP.CHM". When there is no sigla, zzzTemSiglaSistema
            ' shows a message and the getter ends without a Return, so the property yields
            ' Nothing.
            If zzzTemSiglaSistema() Then
                Return String.Concat("TORRAVO_", SiglaProduto, ".CHM")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Must be assigned before any property that goes through zzzInfoSistema (SiglaSistema,
    ''' CodigoSistema, NomeSistema, RegistroINPI) and before VerificaExistenciaInstanciaAnterior,
    ''' which builds the mutex name from it.
    ''' </summary>
    Public Property CodigoIdentificadorSistema As String
        Get
            Return glbCodigoIdentificadorSistema
        End Get
        Set(value As String)
            ' Trims the value, then wraps it as ";value=" and searches ";"+INFO_SISTEMAS
            ' case-insensitively, so only a whole key matches. "GP" fails because ";GP=" is
            ' absent, while "gpcetil" matches ";GPcetil=". On failure the previous identifier is
            ' kept and only a message is shown.
            value = Trim$(value)
            If InStr(1, ";" & INFO_SISTEMAS, ";" & value & "=", CompareMethod.Text) > 0 Then
                glbCodigoIdentificadorSistema = value
            Else
                supMsgBox("O código identificador do sistema não é válido.", vbExclamation, "")
            End If
        End Set
    End Property

    Public ReadOnly Property CodigoSistema As Integer
        Get
            ' Field 1 of the identifier's entry converted to Integer. "GPcetil" gives "09815",
            ' which becomes 9815. Without an identifier the default "0" is converted and the
            ' result is 0.
            Return CInt(zzzInfoSistema(1, "0"))
        End Get
    End Property

    Public Property CodigoUsuario As Integer
        Get
            Return glbCdUsuario
        End Get
        Set(value As Integer)
            ' The value is narrowed with CShort, so numbers outside the Short range raise an
            ' overflow exception here instead of being stored.
            glbCdUsuario = CShort(value)
        End Set
    End Property

    ''' <summary>
    ''' Retorna diretório de instalação da aplicação
    ''' </summary>
    ''' <value>Diretório de instalação da aplicação</value>
    ''' <returns>Diretório de instalação da aplicação</returns>
    ''' <remarks></remarks>
    Public Property DiretorioAplicacao As String
        Get
            Return glbDiretorioAplicacao
        End Get
        Set(value As String)
            ' Trims the path and guarantees a trailing backslash so callers can append file names
            ' directly: "C:\App" becomes "C:\App\". An empty value becomes "\".
            glbDiretorioAplicacao = Trim$(value)
            If Right$(glbDiretorioAplicacao, 1) <> "\" Then glbDiretorioAplicacao = glbDiretorioAplicacao & "\"
        End Set
    End Property

    Public Property EmpresaProprietaria As Short
        Get
            Return glbEmpresaProprietaria
        End Get
        Friend Set(value As Short)
            glbEmpresaProprietaria = value
        End Set
    End Property

    Public ReadOnly Property FormsDLL As Object
        Get
            ' Returns the support library's Forms6 collection, the same one glfMDI_QueryUnload
            ' walks. It is not the object stored through ObjetoForms.
            Return VisualBasic6_Support.Forms6
        End Get
    End Property

    <Obsolete()>
    Public ReadOnly Property HookMouse As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property HookTeclado As Boolean
        Get
            ' True while HabilitaHookTeclado has registered the shared message filter; the flag is
            ' set to 1 there and back to 0 by DesabilitaHookTeclado.
            Return (glbHookKeyboardGenericas <> 0)
        End Get
    End Property

    ''' <summary>
    ''' Armazena ou retorna a referência do formulário MDI
    ''' </summary>
    ''' <value>Formulário MDI</value>
    ''' <returns>Formulário MDI</returns>
    ''' <remarks></remarks>
    Public Property MDI As VBLibrary.VB6Form
        Get
            Return glbMDI
        End Get
        Set(value As VBLibrary.VB6Form)
            ' glbMDI is stored before the setup calls because they read the global rather than the
            ' argument: zzzConfiguraStatus finds the status bar through glbMDI, and
            ' zzzRetornaPanel needs supTemMDI to succeed.
            glbMDI = value
            If value Is Nothing = False Then
                '
                'O formulário nem sempre é um VB6MdiForm; os eventos do MDI só são
                'associados quando o formulário informado for deste tipo.
                '
                If TypeOf value Is VB6MdiForm Then

                    ' Assigning the WithEvents field attaches glfMDI_QueryUnload. Clearing it in
                    ' the Else branch detaches the handler again.
                    glfMDI = CType(value, VB6MdiForm)

                End If
                ' Setup order: add the search menu, bind the status bar and fill its panels, build
                ' the external program menus, load client data from the database, set the
                ' background, then add the cloud panel. BuscaDadosCliente reads VBCommand, and
                ' zzzConfiguraStatus shows VersaoRelease, so both should be set before MDI.
                ' Assigning a new MDI runs the whole sequence again; zzzConfiguraMenus and
                ' zzzInicializaTorravoCentral skip items that already exist.
                zzzConfiguraMenus(glbMDI)
                zzzConfiguraStatus()
                zzzMontaProgramasExternos()
                BuscaDadosCliente()
                zzzMudaFundo(glbMDI)
                zzzInicializaTorravoCentral(glbMDI)
            Else

                ' Clearing MDI detaches QueryUnload, but glbMDI is already Nothing from the
                ' assignment above. Class_Terminate_VB6 uses this path when the last instance goes
                ' away.
                glfMDI = Nothing

            End If
        End Set
    End Property

    Public Property ModoGrafico As Boolean
        Get
            Return glbModoGrafico
        End Get
        Set(value As Boolean)
            glbModoGrafico = value
        End Set
    End Property

    Public Property NomeCliente As String
        Get
            Return glbNomeCliente
        End Get
        Friend Set(value As String)
            ' Filled by BuscaDadosCliente from the nmPrefeitura column.
            glbNomeCliente = value
        End Set
    End Property

    Public ReadOnly Property NomeSistema As String
        Get
            ' Field 4 of the identifier's entry, trimmed: "GPcetil" gives "Gestão de Pessoal".
            ' Without an identifier it returns the empty default.
            Return zzzInfoSistema(4, "")
        End Get
    End Property

    Public Property NumeroSerieCopia As String
        Get
            Return glbNumeroSerieCopia
        End Get
        Set(value As String)
            ' Also written by BuscaDadosCliente from nrSerie, and sent by LogRemoto as the Lic
            ' element of every log record.
            glbNumeroSerieCopia = value
        End Set
    End Property

    Public Property NumeroUsuariosLicenciados As Short
        Get
            Return glbNumeroUsuariosLicenciados
        End Get
        Friend Set(value As Short)
            ' Filled by BuscaDadosCliente from nrUsuarios through CShort, so database values
            ' outside the Short range raise an exception there.
            glbNumeroUsuariosLicenciados = value
        End Set
    End Property

    Public Property ObjetoApp As VBLibrary.VB6App
        Get
            Return glbObjetoApp
        End Get
        Set(value As VBLibrary.VB6App)
            glbObjetoApp = value
            If glbObjetoApp Is Nothing = False Then
                ' Changes the process's current directory to the application path, so relative
                ' paths used afterwards resolve against it.
                ChDir(glbObjetoApp.Path)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Coleção de formulários
    ''' </summary>
    ''' <returns>Coleção de formulários</returns>
    ''' <remarks></remarks>
    Public Property ObjetoForms As Object
        Get
            Return glbObjetoForms
        End Get
        Set(value As Object)
            glbObjetoForms = value
        End Set
    End Property

    Public Property ObjetoScreen As VBLibrary.VB6Screen
        Get
            Return glbObjetoScreen
        End Get
        Set(value As VBLibrary.VB6Screen)
            glbObjetoScreen = value
        End Set
    End Property

    Default Public Property PropriedadeTemporaria(parNome As String) As Object
        Get
            ' Default indexed property, so obj("Nome") reads and obj("Nome") = x writes through
            ' supRetornaPropriedade and supAtribuiPropriedade. A read of a name never stored
            ' returns the Null6 value passed as default.
            Return supRetornaPropriedade(parNome, VB6VariantMethods.Null6)
        End Get
        Set(value As Object)
            supAtribuiPropriedade(parNome, value)
        End Set
    End Property

    Public Property Rastreador As IChamavel
        Get
            Return glbRastreador
        End Get
        Set(value As IChamavel)
            glbRastreador = value
        End Set
    End Property

    Public ReadOnly Property RegistroINPI As Integer
        Get
            ' Chooses the registration field by owner: field 2 when glbEmpresaProprietaria is 0,
            ' field 3 otherwise. For "GPcetil" this yields 98002763 or 51900. The owner value
            ' comes from BuscaDadosCliente, so the result depends on the MDI having been set.
            If glbEmpresaProprietaria = 0 Then
                Return CInt(zzzInfoSistema(2, "0"))
            Else
                Return CInt(zzzInfoSistema(3, "0"))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Retorna um objeto da coleção Screen
    ''' </summary>
    ''' <value>Um objeto da coleção Screen</value>
    ''' <returns>Um objeto da coleção Screen</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ScreenDLL As VB6Screen
        Get
            Return VisualBasic6_Support.Screen6
        End Get
    End Property

    Friend ReadOnly Property SiglaProduto As String
        Get
            ' Takes the first two characters of SiglaSistema, which is already cut to two
            ' characters, so both properties return the same text.
            Return Left$(SiglaSistema, 2)
        End Get
    End Property

    <VB6Translate("SiglaSistemaAntiga", CType(0, VB6WarningID))>
    Public ReadOnly Property SiglaSistema As String
        Get
            ' First two characters of field 0: "EDcetil-Secretaria" maps to field 0 "EDcetil",
            ' giving "ED". SiglaSistemaAntiga returns the full "EDcetil".
            Return Left$(zzzInfoSistema(0, ""), 2)
        End Get
    End Property

    Public ReadOnly Property SiglaSistemaAntiga As String
        Get
            Return zzzInfoSistema(0, "")
        End Get
    End Property

    ''' <summary>
    ''' Retorna o símbolo do sistema carregado da aplicação
    ''' </summary>
    ''' <value>A imagem do símbolo do sistema</value>
    ''' <returns>A imagem do símbolo do sistema</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SimboloSistema As System.Drawing.Image
        Get
            If zzzTemSiglaSistema() Then
                ' Loads the picture resource keyed by the two-letter sigla. When no sigla is
                ' available the getter returns Nothing after zzzTemSiglaSistema has shown its
                ' message.
                Return CType(VisualBasic6_Support.LoadResPicture6(SiglaSistema, 0), System.Drawing.Image)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Armazena a propriedade na forma privada para a DLL
    ''' </summary>
    ''' <value>Informações de versão do Microsoft Visual Basic 6 do cliente</value>
    ''' <returns>Informações de versão do Microsoft Visual Basic 6 do cliente</returns>
    ''' <remarks>SuporteVB6.Inicializa() deverá ser chamada antes para uso</remarks>
    Public Property SuporteVB6 As clsSuporteVB6
        Get
            Return glbSuporteVB6
        End Get
        Set(value As clsSuporteVB6)
            glbSuporteVB6 = value
        End Set
    End Property

    Public Property VariavelSQL As String
        Get
            Return glbSQL
        End Get
        Set(value As String)
            ' Plain storage for glbSQL; nothing in this class reads it.
            glbSQL = value
        End Set
    End Property

    Public Property VBCommand() As String
        Get
            Return glbVbCommand
        End Get
        Set(sVBCommand As String)
            ' Read by BuscaDadosCliente for the /EMPRESA: switch, so it must hold the command line
            ' before MDI is assigned.
            glbVbCommand = sVBCommand
        End Set
    End Property

    Public Property VersaoRelease As Double
        Get
            Return glbVersaoRelease
        End Get
        Set(value As Double)
            ' Shown in the "Versão" panel through the "000\.00\.00\-000" pattern when MDI is
            ' assigned; later changes do not update the panel.
            glbVersaoRelease = value
        End Set
    End Property

    Public ReadOnly Property VersaoRotinas As String
        Get
            Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
            Return String.Format("{0:00}.{1:00}.{2:00}", myFileVersionInfo.FileMajorPart, myFileVersionInfo.FileMinorPart, myFileVersionInfo.FileBuildPart)
        End Get
    End Property

    Public Property VersaoSistema As Integer
        Get
            Return glbVersaoSistema
        End Get
        Set(value As Integer)
            glbVersaoSistema = value
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Sub AbreComboBox(parComboBox As VBLibrary.VB6ComboBox)
        'Rotina obsoleta (utilizar CompletaCombo)
    End Sub

    Public Sub BuscaDadosCliente()
        Dim locEmpresaProprietaria As Short
        Dim locEhEmpresa As Boolean
        Dim locAux As Integer

        ' The /EMPRESA: switch, matched case-insensitively through UCase, overrides
        ' idEmpresaProprietaria from the database. "/EMPRESA:0" selects 0 and anything else after
        ' the colon selects 1, so "/empresa:7" also yields 1.
        If InStr(UCase(glbVbCommand), "/EMPRESA:") > 0 Then
            locEhEmpresa = True
            locAux = If(InStr(UCase(glbVbCommand), "/EMPRESA:0") > 0, 0, 1)
            locEmpresaProprietaria = CType(locAux, Short)
        End If

        Dim locRsClientes As DAORecordset = Nothing

        ' Reads the single configuration row of Parametros; 640 is passed unchanged to
        ' supConsultaSQL. Only the first row is used, and its values go through the glbGenericas
        ' properties so the Friend setters apply.
        If supConsultaSQL("SELECT nmPrefeitura, nrSerie, nrUsuarios, idEmpresaProprietaria, dtExpiracao FROM Parametros", _
                          640, _
                          Nothing, _
                          locRsClientes) Then

            ' With an empty table every global keeps its previous value. The recordset is closed
            ' only when the query succeeded, because otherwise locRsClientes was never opened.
            If locRsClientes.EOF = False Then
                'Atribui as informações do cliente às variáveis globais:
                glbGenericas.NomeCliente = CStr(locRsClientes("nmPrefeitura").Value)
                glbGenericas.NumeroUsuariosLicenciados = CShort(locRsClientes("nrUsuarios").Value)
                ' Either value goes through CShort, so a command line choice and a database value
                ' are stored the same way.
                glbGenericas.EmpresaProprietaria = CShort(If(locEhEmpresa, locEmpresaProprietaria, locRsClientes("idEmpresaProprietaria").Value))
                glbDtExpiracao = CStr(locRsClientes("dtExpiracao").Value)
                glbNumeroSerieCopia = CStr(locRsClientes("nrSerie").Value)
            End If

            locRsClientes.Close()

        End If

    End Sub

    Public Function CampoPreenchido(parCampo As Object, parScreen As VB6Screen) As Boolean
        ' Only parCampo is forwarded; parScreen is accepted so the signature stays the same for
        ' callers.
        Return supCampoPreenchido(parCampo)
    End Function

    <Obsolete("Usar [supCentralizaForm]"), EditorBrowsable(EditorBrowsableState.Never)>
    Public Function CentralizaForm(parForm As VB6Form) As Boolean

        ' A Nothing argument fails the TypeOf test and returns False without centering anything.
        If TypeOf parForm Is VB6Form = False Then Return False

        supCentralizaForm(parForm)
        Return True

    End Function

    <Obsolete>
    Public Sub CompletaComboBox(parCombo As VB6ComboBox)
        'Rotina obsoleta (utilizar CompletaCombo)
    End Sub

    Public Sub CriaDiretorio(parCaminho As String)
        supMkDir(parCaminho)
    End Sub

    <Obsolete>
    Public Sub DesabilitaHookMouse()
        'Não utilizar mais esta rotina.
    End Sub

    Public Sub DesabilitaHookTeclado()
        Dim locpanPanel As SUStatusBarPanel

        ' The guard makes repeated calls harmless. Resetting the flag lets HabilitaHookTeclado
        ' register the filter again later, and the "Enter+Tab" panel is relabelled "Tab" when a
        ' MDI with that panel exists.
        If glbHookKeyboardGenericas <> 0 Then
            Application.RemoveMessageFilter(s_keyboardMessageFilter)
            glbHookKeyboardGenericas = 0
            locpanPanel = zzzRetornaPanel("Enter+Tab")
            If locpanPanel Is Nothing = False Then locpanPanel.Text = "Tab"
        End If
    End Sub

    Public Sub EmiteMensagem(parMensagem As String, parOpcoes As MsgBoxStyle)
        Dim locTitulo As String = ""

        ' Errors anywhere below, including in supMsgBox, are ignored, so the caller never sees an
        ' exception from this method.
        On Error Resume Next
        parMensagem = Trim$(parMensagem)
        ' Strips a leading message code of the form "Mxxxx - ": when the text starts with "M" and
        ' characters 6 to 8 are " - ", the first 8 characters are dropped. "M0123 - Registro
        ' gravado" becomes "Registro gravado".
        If Left$(parMensagem, 1) = "M" And Mid$(parMensagem, 6, 3) = " - " Then
            parMensagem = Mid$(parMensagem, 9)
        End If
        ' The title comes from the first flag that matches, in the order Information, Exclamation,
        ' Critical. Since vbExclamation (48) contains the vbCritical (16) and vbQuestion (32)
        ' bits, vbCritical Or vbQuestion also gets the advertência title. vbQuestion alone (32)
        ' matches none and gets "Mensagem".
        If (parOpcoes And vbInformation) = vbInformation Then
            locTitulo = "Mensagem informativa"
        ElseIf (parOpcoes And vbExclamation) = vbExclamation Then
            locTitulo = "Mensagem de advertência"
        ElseIf (parOpcoes And vbCritical) = vbCritical Then
            locTitulo = "Mensagem de erro"
        Else
            locTitulo = "Mensagem"
        End If

        supMsgBox(parMensagem, parOpcoes, locTitulo)

    End Sub

    Public Function EmiteMensagemPersonalizada(parMensagem As String, _
                                   Optional parTipo As enumTipoMensagem = 0, _
                                   Optional parTitulo As String = "", _
                                   Optional parCampoRetorno As Object = Nothing, _
                                   Optional parScreen As VB6Screen = Nothing, _
                                   Optional parBotaoPersonalizado As String = "") _
                                   As Short
        Dim locBotoes() As String, locContador As Short
        Dim locMensagem As New clsMensagem

        Try
            ' A caller-supplied title always wins. Otherwise the type flags are tested in order,
            ' and for other types the MDI caption is used when a MDI exists.
            If parTitulo = "" Then
                If (parTipo And enumTipoMensagem.suInformacao) = enumTipoMensagem.suInformacao Then
                    parTitulo = "Mensagem informativa"
                ElseIf (parTipo And enumTipoMensagem.suExclamacao) = enumTipoMensagem.suExclamacao Then
                    parTitulo = "Mensagem de advertência"
                ElseIf (parTipo And enumTipoMensagem.suCritico) = enumTipoMensagem.suCritico Then
                    parTitulo = "Mensagem de erro"
                ElseIf supTemMDI() Then
                    parTitulo = glbMDI.Caption
                Else
                    parTitulo = "Mensagem"
                End If
            End If
            locMensagem.Titulo = parTitulo
            ' Tipo is left at clsMensagem's own default when 0 is passed.
            If parTipo <> 0 Then locMensagem.Tipo = parTipo

            'Inclusão de botão personalizado
            If parBotaoPersonalizado <> "" Then
                'Botões personalizados separados por ","
                If InStr(parBotaoPersonalizado, ",") > 0 Then
                    ' Comma-separated captions become numbered buttons starting at 1.
                    ' "Sim,Não,Cancelar" splits into indexes 0 to 2 and is stored as buttons 1, 2
                    ' and 3. Pieces are not trimmed, so "Sim, Não" keeps the leading space on the
                    ' second button.
                    locBotoes = Split(parBotaoPersonalizado, ",")
                    For locContador = 1 To CShort(UBound(locBotoes) + 1)
                        locMensagem(locContador) = locBotoes(locContador - 1)
                    Next
                Else
                    locMensagem(1) = parBotaoPersonalizado
                End If
            End If

            ' Focus return is registered only when both the field and the screen are supplied.
            If Not parScreen Is Nothing And Not parCampoRetorno Is Nothing Then
                locMensagem.RetornoFoco(parCampoRetorno, parScreen)
            End If

            locMensagem.Mensagem = parMensagem

            Call locMensagem.MostraJanela()
            ' The button index reported by clsMensagem is returned as Short. After an exception
            ' the result is 0, and execution stops under the debugger only when supTrataErro
            ' returns True.
            EmiteMensagemPersonalizada = CShort(locMensagem.Click)

        Catch exp As Exception
            If supTrataErro(Err, "") Then Stop

            EmiteMensagemPersonalizada = 0
        End Try

    End Function

    Public Function EmiteQuestionamento(parQuestionamento As String, parOpcoes As MsgBoxStyle) As MsgBoxResult

        ' This check runs before On Error Resume Next is enabled, so in a DLL running on the
        ' desktop the raised error reaches the caller, with the question text as description, and
        ' no dialog is shown.
        If supAmbienteDesktop() AndAlso supEhDll() Then Err.Raise(0, "dorsaBex.EmiteQuestionamento", parQuestionamento)
        On Error Resume Next
        parQuestionamento = Trim$(parQuestionamento)
        If Left$(parQuestionamento, 1) = "M" And Mid$(parQuestionamento, 6, 3) = " - " Then
            parQuestionamento = Mid$(parQuestionamento, 9)
        End If

        ' vbQuestion is always added to the caller's options, and the same "Mxxxx - " prefix
        ' stripping as in EmiteMensagem is applied first.
        Return CType(supFMsgBox(parQuestionamento, parOpcoes Or vbQuestion, 0), MsgBoxResult)

    End Function

    ''' <summary>
    ''' Applies Brazilian-style date and number formats only when the active code page is 1252, and
    ''' is run once by Class_Initialize_VB6 for the first instance. The values written are the
    ''' pattern "dd/MM/yyyy", "/" as date separator, "." and "," as the separators, "R$" as currency
    ''' symbol and the other literal strings below. Each goes to SetLocaleInfo with its numeric type
    ''' code, and failures are ignored.
    ''' </summary>
    Friend Sub FormataDataNumero()
        'Procedimento utilizado para evitar problemas ao ler versões ANSI 1252.
        'Formatação monetária pt-BR
        If GetACP() <> 1252 Then Exit Sub

        'Formatação de data e hora
        Call SetLocaleInfo(0, 31, "dd/MM/yyyy")
        Call SetLocaleInfo(0, 33, "1")

        'Formatação monetária e numérica
        Call SetLocaleInfo(0, 29, "/")
        Call SetLocaleInfo(0, 15, ".")
        Call SetLocaleInfo(0, 14, ",")
        Call SetLocaleInfo(0, 20, "R$")
        Call SetLocaleInfo(0, 27, "2")
        Call SetLocaleInfo(0, 28, "12")
        Call SetLocaleInfo(0, 22, ",")
        Call SetLocaleInfo(0, 25, "2")
        Call SetLocaleInfo(0, 23, ".")
        Call SetLocaleInfo(0, 24, "3;0")

    End Sub

    <Obsolete>
    Public Sub HabilitaHookMouse()
        'Não utilizar mais esta rotina.
    End Sub

    Public Sub HabilitaHookTeclado()
        Dim locpanPanel As SUStatusBarPanel

        ' Sets the flag before adding the filter so a second call is a no-op, and labels the
        ' "Enter+Tab" panel when a MDI with that panel exists. Clicking the panel calls this
        ' method or DesabilitaHookTeclado in turn.
        If glbHookKeyboardGenericas = 0 Then

            glbHookKeyboardGenericas = 1

            Application.AddMessageFilter(s_keyboardMessageFilter)
            locpanPanel = zzzRetornaPanel("Enter+Tab")
            If locpanPanel Is Nothing = False Then locpanPanel.Text = "Enter+Tab"

        End If

    End Sub

    ''' <summary>
    ''' Despite the parameter name, parSubKey is matched against value names, not subkeys. The key
    ''' parKey under parHandleKey is opened with access mask 1, then its values are enumerated by
    ''' index until a name equals parSubKey exactly and case-sensitively. That value's data is
    ''' returned. If the key cannot be opened or no name matches, CStr(parDefault) is returned.
    ''' </summary>
    Public Function LeEntradaRegistry(parHandleKey As Integer, _
                                      parKey As String, _
                                      parSubKey As String, _
                                      parDefault As Object) As String
        Dim lngReturn As Integer, hKey As Integer, lngReserved As Integer, _
            lngData As Integer, lngName As Integer, _
            strName As String, strData As String, _
            dwType As Integer, lngIndex As Integer
        Dim locRetorno As String

        strName = ""
        strData = ""
        lngIndex = 0

        lngReturn = RegOpenKeyEx(parHandleKey, parKey, 0, 1, hKey)
        locRetorno = CStr(parDefault)
        ' Runs while the last API result is 0, so a failed open skips the loop entirely. A nonzero
        ' result from RegEnumValue, such as running out of values, ends the enumeration.
        Do Until lngReturn
            ' Buffers and their lengths are reset on every pass because RegEnumValue overwrites
            ' the length arguments with the sizes it actually wrote.
            strName = Space(255)
            lngName = Len6(strName)
            strData = Space(255)
            lngData = Len6(strData)
            lngReturn = RegEnumValue(hKey, _
                                     lngIndex, strName, lngName, lngReserved, dwType, strData, lngData)
            If lngReturn = 0 AndAlso Left$(strName, lngName) = parSubKey Then
                ' The reported data length includes the terminating null, hence the minus one: a
                ' value "C:\App" comes back with lngData 7 and yields the 6-character string.
                locRetorno = Left(strData, lngData - 1)
                Exit Do
            End If
            lngIndex = lngIndex + 1
        Loop
        ' The key is closed on every path, including when the open failed and hKey is still 0.
        Call RegCloseKey(hKey)

        Return locRetorno

    End Function

    ''' <summary>
    ''' Records a usage entry. It accepts either an object whose Tag names the option, such as a
    ''' menu item, or a plain value converted with CStr. The XML has a Log root with license,
    ''' two-letter sigla, host, timestamp, option, login, environment (0 on desktop, 1 otherwise)
    ''' and a Dados element. It returns True once the record has been handed off, whether or not it
    ''' is ever delivered; False only when building it throws.
    ''' </summary>
    Friend Function LogRemoto(parOpcao As Object, parDados As clsContainer) As Boolean
        Dim locsTag As String
        Dim locXML As String
        Dim locNoDado As Xml.XmlNode
        Dim locNoConsulta As Xml.XmlNode
        Dim locCampo As clsContainerField
        Dim locContadorDadoConsulta As Short
        Dim locContadorCampo As Short
        Dim locNoLog As Xml.XmlNode
        Dim locXMLFactory As New clsXML

        locXML = ""
        locsTag = ""
        Try
            If IsObject6(parOpcao) Then
                locsTag = CStr(parOpcao.Tag)
            Else
                locsTag = CStr(parOpcao)
            End If

            locXMLFactory.CriaDocumento()
            locNoLog = locXMLFactory.CriaElemento("Log", Nothing, Nothing)
            locXMLFactory.CriaElemento("Lic", glbNumeroSerieCopia, locNoLog)
            locXMLFactory.CriaElemento("Sis", Left(SiglaSistema, 2), locNoLog)
            locXMLFactory.CriaElemento("Host", supRetornaNomeComputador(), locNoLog)
            locXMLFactory.CriaElemento("Data", Format6(Now, "YYYY-MM-DD HH:NN:SS"), locNoLog)
            locXMLFactory.CriaElemento("Opcao", locsTag, locNoLog)
            locXMLFactory.CriaElemento("Login", glbnmUsuario, locNoLog)
            locXMLFactory.CriaElemento("Ambiente", CStr(If(supAmbienteDesktop(), 0, 1)), locNoLog)

            locNoConsulta = locXMLFactory.CriaElemento("Dados", Nothing, locNoLog)
            If parDados IsNot Nothing Then

                ' When Count is 0 the range is 0 To 0, so one Dado element is still written with
                ' Index set to 0. With Count 3, rows 1 to 3 are written. Each field becomes a
                ' child element named after the field and holding its AsString text.
                For locContadorDadoConsulta = CShort(If(parDados.Count = 0, 0, 1)) To CShort(parDados.Count) Step 1

                    parDados.Index = locContadorDadoConsulta
                    locNoDado = locXMLFactory.CriaElemento("Dado", Nothing, locNoConsulta)
                    For locContadorCampo = 1 To CShort(parDados.FieldCount) Step 1
                        locCampo = parDados(locContadorCampo)
                        locXMLFactory.CriaElemento(locCampo.Name, locCampo.AsString, locNoDado)
                    Next

                Next
            End If

            ' Outside the domain tested by supDominioJalbeniaOuDesenvolvimento the record is
            ' queued in glfLogRemoto and posted on a worker thread. Otherwise nothing is sent, and
            ' when supRetornaLogRemotoLocal allows it only the Dados fragment is appended to
            ' "<executable path>.log".
            If supDominioJalbeniaOuDesenvolvimento() = False Then
                locXML = locXMLFactory.XML

                glfLogRemoto.Insert()
                glfLogRemoto.Fields("XML").AsString = locXML

                Call zzzLogRemotoAsync(locXML)

            Else

                If supRetornaLogRemotoLocal() Then

                    System.IO.File.AppendAllText(Application.ExecutablePath & ".log",
                                                 CStr(Date.Now) & " - " &
                                                 locsTag & " - " &
                                                 locNoConsulta.OuterXml & vbCrLf)

                End If

            End If

            Return True
        Catch exp As Exception

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Spells a value in Portuguese, as currency (reais and centavos) or as a plain number with
    ''' "vírgula". The value is formatted to twelve integer digits and two decimals and handled in
    ''' four groups of three, from billions down to units. For 1234567.89 the groups are "000",
    ''' "001", "234" and "567" and the decimals "89". In currency mode this gives "um milhão,
    ''' duzentos e trinta e quatro mil quinhentos e sessenta e sete reais e oitenta e nove
    ''' centavos". After an exception the result is Nothing.
    ''' </summary>
    Public Function NumeroPorExtenso(parValor As Decimal, Optional parMoeda As Boolean = True) As String
        Dim locNumeroInteiro As String, locNumeroDecimal As String
        Dim locValor As String, locValorDecimal As String
        Dim locExtensoNumero As String
        Dim locDescGrupoTres As String

        locNumeroInteiro = ""
        locNumeroDecimal = ""
        locValor = ""
        locValorDecimal = ""
        locExtensoNumero = ""
        locDescGrupoTres = ""

        Try
            If parValor = 0 Then
                ' Zero is answered directly, because the group logic below produces an empty
                ' string for it: "zero real" in currency mode, "zero" otherwise.
                NumeroPorExtenso = "zero" + If(parMoeda, " real", "")
                Exit Function
            End If

            'Arredondamento do valor
            locValor = Mid(Format6(parValor, "000000000000.00"), 1, 12)
            locValorDecimal = Mid(Format6(parValor, "000000000000.00"), 14, 2)

            If Val(locValor) > 0 Then

                locNumeroInteiro = Mid(locValor, 1, 3)
                If locNumeroInteiro <> "000" Then
                    NumeroPorExtenso_DescobreDescricaoGrupoTres(locNumeroInteiro, locDescGrupoTres)
                    ' A group spelling exactly "um" uses the singular: 1000000000 gives "um
                    ' bilhão", 2000000000 gives "dois bilhões".
                    locExtensoNumero = If(locDescGrupoTres = "um", "um bilhão", locDescGrupoTres & " bilhões")
                End If

                locNumeroInteiro = Mid(locValor, 4, 3)
                If locNumeroInteiro <> "000" Then
                    If Mid(locValor, 1, 3) <> "000" Then
                        ' Decides the joiner before the millions group. " e " is used when
                        ' everything below it is zero and this group is either under 100 or a
                        ' whole hundred; otherwise ", ". So 1200000000 gives "um bilhão e duzentos
                        ' milhões", while 1200000001 uses a comma.
                        If Mid(locValor, 7, 3) = "000" And Mid(locValor, 10, 3) = "000" And (Mid(locValor, 4, 1) = "0" Or Mid(locValor, 5, 2) = "00") Then
                            locExtensoNumero = locExtensoNumero & " e "
                        Else
                            locExtensoNumero = locExtensoNumero & ", "
                        End If
                    End If  'If Mid(locValor, 1, 3) <> "000" Then
                    NumeroPorExtenso_DescobreDescricaoGrupoTres(locNumeroInteiro, locDescGrupoTres)
                    locExtensoNumero = locExtensoNumero & If(locDescGrupoTres = "um", "um milhão", locDescGrupoTres & " milhões")
                End If

                locNumeroInteiro = Mid(locValor, 7, 3)
                If locNumeroInteiro <> "000" Then
                    If Mid(locValor, 1, 6) <> "000000" Then
                        ' Same rule for the thousands group, looking only at the units group below
                        ' it: 1000200 becomes "um milhão e duzentos mil". A group of one becomes
                        ' plain "mil", not "um mil".
                        If Mid(locValor, 10, 3) = "000" And (Mid(locValor, 7, 1) = "0" Or Mid(locValor, 8, 2) = "00") Then
                            locExtensoNumero = locExtensoNumero & " e "
                        Else
                            locExtensoNumero = locExtensoNumero & ", "
                        End If
                    End If  'If Mid(locValor, 1, 6) <> "000000" Then
                    NumeroPorExtenso_DescobreDescricaoGrupoTres(locNumeroInteiro, locDescGrupoTres)
                    locExtensoNumero = locExtensoNumero & If(locDescGrupoTres = "um", "mil", locDescGrupoTres & " mil")
                End If

                locNumeroInteiro = Mid(locValor, 10, 3)
                If locNumeroInteiro <> "000" Then
                    If Mid(locValor, 1, 9) <> "000000000" Then
                        ' Before the units group " e " is used when the group is under 100 or a
                        ' whole hundred, and a space otherwise. 1001 gives "mil e um" and 1101
                        ' gives "mil cento e um".
                        If Mid(locValor, 10, 1) = "0" Or Mid(locValor, 11, 2) = "00" Then
                            locExtensoNumero = locExtensoNumero & " e "
                        Else
                            locExtensoNumero = locExtensoNumero & " "
                        End If
                    End If
                    NumeroPorExtenso_DescobreDescricaoGrupoTres(locNumeroInteiro, locDescGrupoTres)
                    locExtensoNumero = locExtensoNumero & locDescGrupoTres
                End If

                If parMoeda = True Then

                    ' Words ending in "ão" or "ões" take "de" before the currency: 1000000 gives
                    ' "um milhão de reais" and 2000 gives "dois mil reais". A total of "um"
                    ' becomes "um real".
                    locExtensoNumero = If(locExtensoNumero = "um", "um real", locExtensoNumero & If(Right$(locExtensoNumero, 2) = "ão" Or Right$(locExtensoNumero, 3) = "ões", " de", "") & " reais")

                End If

            End If  'If Val(locValor) > 0 Then

            If Val(locValorDecimal) > 0 Then
                ' The two decimal digits are padded to three so the group helper can spell them.
                ' "05" becomes "005", spelled "cinco".
                locNumeroDecimal = Format6(locValorDecimal, "000")
                NumeroPorExtenso_DescobreDescricaoGrupoTres(locNumeroDecimal, locDescGrupoTres)

                If parMoeda Then
                    locExtensoNumero = (If(locExtensoNumero = "", "", locExtensoNumero & " e ")) & locDescGrupoTres & If(locDescGrupoTres = "um", " centavo", " centavos")
                Else
                    ' Plain numbers join the decimals with "vírgula" and say "zero" for a leading
                    ' zero: 2.05 gives "dois vírgula zero cinco". In currency mode 0.01 gives just
                    ' "um centavo", because the integer part is empty.
                    locExtensoNumero = (If(locExtensoNumero = "", "", locExtensoNumero & " vírgula ")) & If(CDbl(locValorDecimal) < 10, "zero ", "") & locDescGrupoTres
                End If
            End If

            NumeroPorExtenso = locExtensoNumero

        Catch exp As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Function

    ''' <summary>
    ''' Spells a three-digit string from "000" to "999", writing to the ByRef argument, which is
    ''' cleared first. "000" yields an empty string. "100" exits early as "cem", while any other 1xx
    ''' starts with "cento".
    ''' </summary>
    Private Sub NumeroPorExtenso_DescobreDescricaoGrupoTres(locNumeroTres As String, ByRef locExtensoGrupoTres As String)
        locExtensoGrupoTres = ""
        'Descobre a parte centena do número:
        Select Case Left(locNumeroTres, 1)
            Case "1"
                If Val(Mid(locNumeroTres, 2, 2)) > 0 Then
                    locExtensoGrupoTres = "cento"
                Else
                    locExtensoGrupoTres = "cem"
                    Exit Sub
                End If
            Case "2" : locExtensoGrupoTres = "duzentos"
            Case "3" : locExtensoGrupoTres = "trezentos"
            Case "4" : locExtensoGrupoTres = "quatrocentos"
            Case "5" : locExtensoGrupoTres = "quinhentos"
            Case "6" : locExtensoGrupoTres = "seiscentos"
            Case "7" : locExtensoGrupoTres = "setecentos"
            Case "8" : locExtensoGrupoTres = "oitocentos"
            Case "9" : locExtensoGrupoTres = "novecentos"
        End Select

        ' Links hundreds to tens only when there is a tens digit. "105" gets no link here and
        ' receives its " e " before the units below.
        If Left(locNumeroTres, 1) <> "0" And Mid(locNumeroTres, 2, 1) <> "0" Then locExtensoGrupoTres = locExtensoGrupoTres & " e "

        'Descobre a segunda parte do número
        'Números compreendidos entre 10 e 19
        Select Case Mid(locNumeroTres, 2, 1)
            ' Ten to nineteen have their own words and end the method, so no units word is
            ' appended: "110" gives "cento e dez".
            Case "1"
                Select Case Right$(locNumeroTres, 1)
                    Case "0" : locExtensoGrupoTres = locExtensoGrupoTres & "dez"
                    Case "1" : locExtensoGrupoTres = locExtensoGrupoTres & "onze"
                    Case "2" : locExtensoGrupoTres = locExtensoGrupoTres & "doze"
                    Case "3" : locExtensoGrupoTres = locExtensoGrupoTres & "treze"
                    Case "4" : locExtensoGrupoTres = locExtensoGrupoTres & "quatorze"
                    Case "5" : locExtensoGrupoTres = locExtensoGrupoTres & "quinze"
                    Case "6" : locExtensoGrupoTres = locExtensoGrupoTres & "dezesseis"
                    Case "7" : locExtensoGrupoTres = locExtensoGrupoTres & "dezessete"
                    Case "8" : locExtensoGrupoTres = locExtensoGrupoTres & "dezoito"
                    Case "9" : locExtensoGrupoTres = locExtensoGrupoTres & "dezenove"
                End Select
                Exit Sub
            Case "2" : locExtensoGrupoTres = locExtensoGrupoTres & "vinte"
            Case "3" : locExtensoGrupoTres = locExtensoGrupoTres & "trinta"
            Case "4" : locExtensoGrupoTres = locExtensoGrupoTres & "quarenta"
            Case "5" : locExtensoGrupoTres = locExtensoGrupoTres & "cinquenta"
            Case "6" : locExtensoGrupoTres = locExtensoGrupoTres & "sessenta"
            Case "7" : locExtensoGrupoTres = locExtensoGrupoTres & "setenta"
            Case "8" : locExtensoGrupoTres = locExtensoGrupoTres & "oitenta"
            Case "9" : locExtensoGrupoTres = locExtensoGrupoTres & "noventa"
        End Select

        ' Adds " e " before the units when there is a hundreds or tens part and the units digit is
        ' not zero. "234" gives "duzentos e trinta e quatro" and "105" gives "cento e cinco".
        If Left(locNumeroTres, 2) <> "00" And Right$(locNumeroTres, 1) <> "0" Then locExtensoGrupoTres = locExtensoGrupoTres & " e "

        'Descobre a terceira parte do número
        Select Case Right$(locNumeroTres, 1)
            Case "1" : locExtensoGrupoTres = locExtensoGrupoTres & "um"
            Case "2" : locExtensoGrupoTres = locExtensoGrupoTres & "dois"
            Case "3" : locExtensoGrupoTres = locExtensoGrupoTres & "três"
            Case "4" : locExtensoGrupoTres = locExtensoGrupoTres & "quatro"
            Case "5" : locExtensoGrupoTres = locExtensoGrupoTres & "cinco"
            Case "6" : locExtensoGrupoTres = locExtensoGrupoTres & "seis"
            Case "7" : locExtensoGrupoTres = locExtensoGrupoTres & "sete"
            Case "8" : locExtensoGrupoTres = locExtensoGrupoTres & "oito"
            Case "9" : locExtensoGrupoTres = locExtensoGrupoTres & "nove"
        End Select

    End Sub

#Region "Cheque"
    Public Function NumeroPorExtensoParaCheque(parValor As Decimal) As String
        Dim locTextoExtenso As String

        locTextoExtenso = NumeroPorExtenso(parValor, True)

        ' For integer parts from 1000 to 1999, NumeroPorExtenso writes plain "mil", so "um " is
        ' prefixed for cheques. 1500 becomes "um mil e quinhentos reais". Fix ignores the
        ' centavos, so 1999.99 is also prefixed.
        If (Fix(parValor) >= 1000) And (Fix(parValor) <= 1999) Then locTextoExtenso = "um " & locTextoExtenso

        Return locTextoExtenso

    End Function

#End Region

    ''' <summary>
    ''' Bubble sorts row 1 of the matrix over columns 1 to UBound(…, 2) using ordinary string
    ''' comparison, and leaves column 0 and other rows alone. It then concatenates row 1 from column
    ''' 1 through UBound − 1 with no separator. Arrays are reference types, so the caller's matrix
    ''' is reordered even though it is passed ByVal.
    ''' </summary>
    Public Function OrdenaMatrizMetodoBolha(ByVal parMatriz As String(,)) As String
        Dim I As Short, locDataMax As Short
        Dim locString As String
        Dim locRetorno As String

        locString = ""
        locRetorno = ""

        For locDataMax = CShort(UBound(parMatriz, 2)) To 1 Step -1
            For I = 1 To CShort(UBound(parMatriz, 2) - 1)
                If parMatriz(1, I) > parMatriz(1, I + 1) Then
                    locString = parMatriz(1, I)
                    parMatriz(1, I) = parMatriz(1, I + 1)
                    parMatriz(1, I + 1) = locString
                End If
            Next I
        Next locDataMax

        For locDataMax = 1 To CShort(UBound(parMatriz, 2) - 1)
            locRetorno = locRetorno & parMatriz(1, locDataMax)
        Next locDataMax

        OrdenaMatrizMetodoBolha = locRetorno

    End Function

    Public Function ProcuraArquivo(parnmArquivo As String, _
                                   ByRef parRetorno() As VB6File, _
                                   Optional ByRef parDrive As String = "", _
                                   Optional ByRef parDiretorio As String = "", _
                                   Optional parParametros As suParametrosProcuraArquivo = suParametrosProcuraArquivo.suNenhumParametro) As Boolean
        '***************************************************************************************************
        'Procura arquivo [parnmArquivo] na unidade de armazenamento [parDrive], no diretório de pesquisa
        '[parDiretorio] ou no diretório raiz de todos os Drives prontos para uso.
        'Retorna em [parRetorno] uma colecão de objetos [File] com as informaçoes do arquivo pesquisado.


        'Parâmetros de Entrada:
        '======================
        '
        'parnmArquivo...: nome do arquivo com caminho total (C:\arquivos\xxx.txt) ou não (xxx.txt)
        'parDrive.......: letra do Drive de armazenamento. A letra deve possuir dois pontos ":"
        '                 imediatamente após. Se for um unidade que represente um computador na rede
        '                 deve vir na notação UNC, precedida, obrigatoriamente de duas barras
        '                 invertidas "\\", separadas das demais partes da sigla por uma barra invertida
        'parDiretorio...: caminho completo do diretório de pesquisa precedido de uma barra invertida "\"
        '                 exceto quando se tratar de uma unidade UNC juntamente com o parâmetro [parDrive]

        'Parâmetros de Saída
        '===================
        '
        'Função..........: [True] se encontrou pelo menos um arquivo ou [False] caso não tenha lido
        '                  o diretório de pesquisa ou o arquivo não foi encontrado
        '
        'parRetorno......: vetor contendo todos os arquivos encontrados ou null em [caminho inválido]
        '***************************************************************************************************

        Dim locfsoFolder As VB6Folder
        Dim locDrive As VB6Drive
        Dim locfsoDrive As VB6Drive

        Dim locDirClass As New VB6FileSystemObject
        Dim locParcial As Boolean

        On Error GoTo Erro_ProcuraArquivo

        '****************************
        'Se não tem arquivo, não
        'faz mais nada
        '****************************

        If Trim$(parnmArquivo) = "" Then

            supMsgBox("O arquivo não foi informado.", vbCritical, "")
            Exit Function

        End If

        parnmArquivo = Trim$(parnmArquivo)

        ' Slot 0 is a placeholder that never holds a file. Matches are appended from index 1, and
        ' the final UBound > 0 test relies on this.
        ReDim parRetorno(0)

        '****************************
        'Monta matriz de
        'resultados
        '****************************

        If InStr(parnmArquivo, "\") = 0 And InStr(parnmArquivo, ":") = 0 Then

            ' A bare file name is searched in the given drive, the given directory, or every ready
            ' drive. A name containing "\" or ":" skips all of this and goes straight to GetFile.
            If parDrive <> "" Then

                ' Local drive letters are normalised to the "X:\" form, so "D" and "D:" both
                ' become "D:\". UNC roots starting with "\\" are used as given.
                If Left$(parDrive, 2) <> "\\" Then
                    If InStr(parDrive, ":") = 0 Then parDrive = parDrive + ":"
                    If InStr(parDrive, "\") = 0 Then parDrive = parDrive + "\"
                End If

                On Error Resume Next

                ' Probes the drive under Resume Next so a missing drive yields a message and an
                ' early exit. In that case the function returns False and parRetorno holds only
                ' slot 0.
                locDirClass.GetDrive(parDrive)
                If Err.Number <> 0 Then

                    Dim locResumo As String

                    locResumo = "Erro ao acessar a unidade de disco. " & _
                     "Verifique se a unidade de disco existe ou se foi informada " & _
                     "corretamente. (" & CStr(Err.Number) & ")"

                    supMsgBox(locResumo, vbCritical, "")
                    Err.Number = 0
                    locDirClass = Nothing
                    Exit Function

                End If

                On Error GoTo Erro_ProcuraArquivo

            End If

            If parDiretorio <> "" Then

                ' The directory is given a leading backslash so it can be appended to a drive or
                ' root path.
                If Left$(parDiretorio, 1) <> "\" Then
                    parDiretorio = "\" + parDiretorio
                End If

                If parDrive <> "" Then

                    Err.Number = 0
                    locParcial = True

                    On Error Resume Next

                    locDirClass.GetFolder(parDrive + parDiretorio)
                Else
                    locParcial = False
                    ' Without a drive, every ready drive is checked for the directory, stopping at
                    ' the first that has it. Finding none produces the same error message as a
                    ' failed GetFolder.
                    For Each locDrive In locDirClass.Drives

                        locfsoDrive = locDirClass.GetDrive(locDrive.Path)
                        If locfsoDrive.IsReady Then
                            If locDirClass.FolderExists(locfsoDrive.Path & parDiretorio) Then
                                locParcial = True
                                Exit For
                            End If
                        End If
                    Next

                End If

                If Err.Number <> 0 Or locParcial = False Then

                    supMsgBox("Erro ao acessar diretório. " & _
                     "Verifique se o diretório existe ou está informado corretamente. " & _
                     "(" & CStr(Err.Number) & ")", vbCritical, "")
                    Err.Number = 0
                    locDirClass = Nothing
                    Exit Function

                End If

                On Error GoTo Erro_ProcuraArquivo

            End If

            ' Four search modes: every ready drive's root (with subfolders), one drive's root, the
            ' directory on every ready drive where it exists, or the directory on one drive. Each
            ' mode calls zzzBuscaArquivo with parProcuraRaiz True, so the starting folder's own
            ' files are also checked.
            If parDrive = "" And parDiretorio = "" Then
                For Each locDrive In locDirClass.Drives
                    locfsoDrive = locDirClass.GetDrive(locDrive.Path)
                    If locfsoDrive.IsReady Then

                        locfsoFolder = locfsoDrive.RootFolder

                        zzzBuscaArquivo(locfsoFolder, parRetorno, parnmArquivo, True)

                    End If
                Next
            ElseIf parDrive <> "" And parDiretorio = "" Then

                locfsoDrive = locDirClass.GetDrive(parDrive)
                If locfsoDrive.IsReady Then

                    locfsoFolder = locfsoDrive.RootFolder

                    zzzBuscaArquivo(locfsoFolder, parRetorno, parnmArquivo, True)

                End If
            ElseIf parDrive = "" And parDiretorio <> "" Then

                For Each locDrive In locDirClass.Drives
                    locfsoDrive = locDirClass.GetDrive(locDrive.Path)
                    If locfsoDrive.IsReady Then
                        On Error Resume Next
                        Err.Number = 0
                        locfsoFolder = locDirClass.GetFolder(locDrive.Path & parDiretorio)
                        If Err.Number = 0 Then

                            On Error GoTo Erro_ProcuraArquivo

                            zzzBuscaArquivo(locfsoFolder, parRetorno, parnmArquivo, True)

                        Else
                            On Error GoTo Erro_ProcuraArquivo
                        End If

                    End If
                Next
            ElseIf parDrive <> "" And parDiretorio <> "" Then

                locfsoDrive = locDirClass.GetDrive(parDrive)
                If locfsoDrive.IsReady Then

                    locfsoFolder = locDirClass.GetFolder(locfsoDrive.Path & parDiretorio)
                    zzzBuscaArquivo(locfsoFolder, parRetorno, parnmArquivo, True)

                End If

            End If

        Else

            ' A path-qualified name is resolved directly into slot 1 without any search; failure
            ' shows a message and returns False.
            ReDim parRetorno(1)
            On Error Resume Next
            parRetorno(1) = locDirClass.GetFile(parnmArquivo)
            If Err.Number > 0 Then

                supMsgBox("Erro ao acessar arquivo. " & _
                  "Verifique se o arquivo existe ou está informado corretamente. " & _
                  "(" & CStr(Err.Number) & ")", vbCritical, "")
                Err.Number = 0
                locDirClass = Nothing
                Exit Function

            End If

            On Error GoTo Erro_ProcuraArquivo

        End If

        ' True when at least one file was placed after the placeholder slot. On the normal path no
        ' match leaves the function at its default, False.
        If UBound(parRetorno) > 0 Then
            'parRetorno(0) não representa arquivo; os arquivos
            'encontrados na pesquisa começam no índice 1
            ProcuraArquivo = True

        End If

        locDirClass = Nothing

        Exit Function

Erro_ProcuraArquivo:

        ' Any unexpected error returns False and hands the error to supTrataErro, stopping under
        ' the debugger only when it asks to.
        ProcuraArquivo = False

        locDirClass = Nothing

        If supTrataErro(Err, "") Then Stop
        Exit Function

    End Function

    Public Function RetiraAcentuacao(parCadeia As String) As String
        Return supRetiraAcentuacao(parCadeia)
    End Function

    Public Sub RetornaFoco(parControl As Object, parScreen As VB6Screen)
        ' Only the control is forwarded; parScreen is not used.
        supVoltaCampo(parControl)
    End Sub

    ''' <summary>
    ''' Mod-11 check digit with weights 2,9,8,7,6,5,4,3,2 on the first nine digits of the number
    ''' padded with zeros. When computing, a 0 placeholder is appended; when testing, the tenth
    ''' digit is the check digit. For 123456789 the weighted sum is 202, 202 mod 11 = 4, and the
    ''' digit is 11 − 4 = 7. Remainders 0 and 1 give digit 0.
    ''' </summary>
    Public Function TrataDigitoModulo11(parNumero As Double, parTestaCalcula As suDigitoModulo11) As Short
        Dim locDigito As Short, i As Short, locQuociente As Integer, locResto As Short
        Dim locString As String
        Dim locProximoNumero As Integer

        If parTestaCalcula = suDigitoModulo11.suTestaDigitoModulo11 Then
            locString = Format6(Trim$(CStr(parNumero)), "0000000000")
        Else
            locString = Format6(Trim$(CStr(parNumero)), "000000000") & "0"
        End If

        locProximoNumero = 0

        For i = 1 To 9
            locProximoNumero = locProximoNumero + CShort(Mid$("298765432", i, 1)) * _
                               CShort(Mid$(locString, i, 1))
        Next i

        locQuociente = CInt(Int(locProximoNumero / 11))
        locResto = CShort(locProximoNumero - (locQuociente * 11))

        If (locResto = 0 Or locResto = 1) Then
            locDigito = 0
        Else
            locDigito = CShort(11 - locResto)
        End If

        ' parTestaCalcula equal to 0 returns the computed digit. Any other value returns -1 (True
        ' in VB6 convention) when the tenth digit matches and 0 when it does not.
        If parTestaCalcula = 0 Then
            TrataDigitoModulo11 = locDigito
        Else
            If (locDigito = CShort(Mid$(locString, Len6(locString), 1))) Then
                TrataDigitoModulo11 = -1
            Else
                TrataDigitoModulo11 = 0
            End If
        End If

    End Function

    Public Function ValidaCampo(parControl As Object, parScreen As VB6Screen) As Boolean
        Return supValidaCampo(parControl)
    End Function

    ''' <summary>
    ''' Validates a CNPJ read from the control's Text, padded to 14 digits. The first check digit
    ''' uses weights 5,4,3,2,9,8,7,6,5,4,3,2 (the weight string from position 2) over digits 1 to
    ''' 12. The second uses 6,5,4,3,2,9,8,7,6,5,4,3,2 over digits 1 to 13. Remainder 0 or 1 gives 0,
    ''' otherwise 11 − remainder. Twelve 1s sum to 58, remainder 3, digit 8. Adding that 8 the
    ''' second sum is 78, remainder 1, digit 0, so "11111111111180" passes.
    ''' </summary>
    Public Function ValidaCNPJ(parControl As Object) As Boolean
        Dim locCNPJ As String, locAux1 As Decimal, locResultadoDivisao As Decimal
        Dim locResto As Decimal, locDigito As Short, I As Short, J As Short

        I = 1
        J = 2
        locCNPJ = Format6(CType(parControl, Object).Text, "00000000000000")

        Do
            locAux1 = locAux1 + (CDec((Mid$("6543298765432", J, 1))) * CDec(Mid$(locCNPJ, I, 1)))
            I = CShort(I + 1)
            J = CShort(J + 1)
        Loop While I <= 12

        locResultadoDivisao = Fix(locAux1 / 11)
        locResto = locAux1 - (locResultadoDivisao * 11)

        If locResto = 0 Or locResto = 1 Then
            locDigito = 0
        Else
            locDigito = System.Convert.ToInt16(11 - locResto)
        End If

        If locDigito <> CShort(Mid$(locCNPJ, 13, 1)) Then
            ValidaCNPJ = False
        Else
            I = 1
            locAux1 = 0
            J = 1

            Do
                locAux1 = locAux1 + (CDec((Mid$("6543298765432", J, 1))) * CDec(Mid$(locCNPJ, I, 1)))
                I = CShort(I + 1)
                J = CShort(J + 1)
            Loop While I <= 13

            locResultadoDivisao = Fix(locAux1 / 11)
            locResto = locAux1 - (locResultadoDivisao * 11)

            If locResto = 0 Or locResto = 1 Then
                locDigito = 0
            Else
                locDigito = System.Convert.ToInt16(11 - locResto)
            End If

            If locDigito <> CShort(Mid$(locCNPJ, 14, 1)) Then
                ValidaCNPJ = False
            Else

                ' Only a valid number is written back. BravoVex controls get a slash-and-dash mask
                ' with thousand delimiters, and MaskEdBox controls get a dotted display format
                ' unless their mask already has dots. Both receive the zero-padded digits, while
                ' other control types are left untouched.
                If supTypeOfBravoVex(parControl) Then

                    'Exibe o CNPJ na tela devidamente mascarado
                    CType(parControl, Object).Mask = "00000000/0000-00"
                    CType(parControl, Object).ThousandDelimiter = True
                    CType(parControl, Object).Text = locCNPJ


                ElseIf supTypeOfMaskEdBox(parControl) Then

                    'Acrescenta zeros à esquerda
                    Do While Len6(locCNPJ) <> 14
                        locCNPJ = "0" + locCNPJ
                    Loop

                    If InStr(CType(parControl, Object).Mask, ".") = 0 Then

                        'Exibe o CNPJ na tela devidamente mascarado
                        CType(parControl, Object).Format = "00\.000\.000/0000-00"

                    End If

                    CType(parControl, Object).Text = locCNPJ

                End If

                'Válido
                ValidaCNPJ = True

            End If  'Fim do IF que testa o 2.o digito
        End If  'Fim do IF que testa o 1.o digito

    End Function

    ''' <summary>
    ''' A blank or numeric-zero field counts as valid unless parObrigatorio is set, in which case it
    ''' is invalid. For other text the digits are checked as a CNPJ when there are more than 11 of
    ''' them and as a CPF otherwise. MaskEdBox controls have their digits taken from FormattedText.
    ''' When invalid and parMostraErro is set, a message is shown and focus goes back to the
    ''' control.
    ''' </summary>
    Public Function ValidaCNPJCPF(parControl As Object, parObrigatorio As Boolean, parMostraErro As Boolean) As Boolean
        Dim locCNPJCPF As String, i As Short, locValido As Boolean

        locCNPJCPF = CStr(CType(parControl, Object).Text)

        'Caso seja um campo nullo/branco
        If Trim$(locCNPJCPF) = "" Then

            'Válido
            locValido = True

        Else
            'Caso seja um campo numérico zero
            If CDec(locCNPJCPF) = 0 Then

                'Válido
                locValido = True

            End If  'Valor do campo = 0 - zeros

        End If  'Caso o campo seja nullo/branco

        'Verifica se o código é inválido mas obrigatório
        If locValido = True And parObrigatorio = True Then

            'Inválido
            locValido = False

        Else
            If Not locValido Then

                If supTypeOfMaskEdBox(parControl) Then

                    locCNPJCPF = ""
                    For i = 1 To CShort(Len6(CType(parControl, Object).FormattedText))

                        If IsNumeric6(Mid$(CType(parControl, Object).FormattedText, i, 1)) Then
                            locCNPJCPF = locCNPJCPF & Mid$(CType(parControl, Object).FormattedText, i, 1)
                        End If

                    Next

                End If

                If Len6(locCNPJCPF) > 11 Then

                    'Se for CNPJ
                    locValido = ValidaCNPJ(parControl)

                Else

                    'Se for CPF
                    locValido = ValidaCPF(parControl)

                End If

            End If  'Não é um campo nullo ou zero

        End If  'Caso o campo não seja de preenchimento nulo ou obrigatório

        'Se testou e o CNPJ CPF não é válido
        If Not locValido Then
            'Caso deva emitir a mensagem de erro
            If parMostraErro Then

                supSMsgBox("O número do " & If(Len6(locCNPJCPF) > 11, "CNPJ", "CPF") & " é inválido.", vbExclamation)
                supVoltaCampo(parControl)

            End If
        End If

        Return locValido

    End Function

    ''' <summary>
    ''' Validates an 11-digit CPF from the control's Text. The weight string is read in
    ''' two-character pairs at offset (J − 1) * 2 + 1. Starting with J = 2, the first check digit
    ''' uses weights 10 down to 2 over digits 1 to 9. Starting with J = 1, the second uses 11 down
    ''' to 2 over digits 1 to 10. Nine 1s sum to 54, remainder 10, digit 1. Then 63 + 2 = 65,
    ''' remainder 10, digit 1, so "11111111111" passes the arithmetic.
    ''' </summary>
    Public Function ValidaCPF(parControl As Object) As Boolean
        Dim strCPF As String
        Dim I As Short

        Dim locValorTotalCalculadoPeso12Para1 As Decimal
        Dim locResultadoDivisao As Decimal
        Dim locResto As Decimal
        Dim locDigito As Short

        Dim J As Short

        I = 1
        'Pesos para start do cálculo de validação(da esquerda para a direita):...10...a...2
        J = 2

        locValorTotalCalculadoPeso12Para1 = 0
        strCPF = Trim$(CStr(CType(parControl, Object).Text))

        strCPF = Format6(strCPF, "00000000000")

        Do
            locValorTotalCalculadoPeso12Para1 = locValorTotalCalculadoPeso12Para1 + (CDec(Mid$("11100908070605040302", (J - 1) * 2 + 1, 2)) * CDec(Mid$(strCPF, I, 1)))
            I = CShort(I + 1)
            J = CShort(J + 1)
        Loop While I <= 9

        locResultadoDivisao = Fix(locValorTotalCalculadoPeso12Para1 / 11)
        locResto = locValorTotalCalculadoPeso12Para1 - (locResultadoDivisao * 11)

        If locResto = 0 Or locResto = 1 Then
            locDigito = 0
        Else
            locDigito = System.Convert.ToInt16(11 - locResto)
        End If

        If locDigito <> CShort(Mid$(strCPF, 10, 1)) Then

            ValidaCPF = False

        Else
            I = 1
            locValorTotalCalculadoPeso12Para1 = 0
            J = 1

            Do
                locValorTotalCalculadoPeso12Para1 = locValorTotalCalculadoPeso12Para1 + (CDec(Mid$("11100908070605040302", (J - 1) * 2 + 1, 2)) * CDec(Mid$(strCPF, I, 1)))
                I = CShort(I + 1)
                J = CShort(J + 1)
            Loop While I <= 10

            'Resultado da divisão sem o resto(necessário)
            locResultadoDivisao = Fix(locValorTotalCalculadoPeso12Para1 / 11)
            'Resultado final
            locResto = locValorTotalCalculadoPeso12Para1 - (locResultadoDivisao * 11)

            If locResto = 0 Or locResto = 1 Then
                locDigito = 0
            Else
                locDigito = System.Convert.ToInt16(11 - locResto)
            End If

            If locDigito <> CShort(Mid$(strCPF, 11, 1)) Then

                ValidaCPF = False

            Else

                If supTypeOfBravoVex(parControl) Then

                    'Exibe o CPF na tela devidamente mascarado
                    CType(parControl, Object).Mask = "000000000-00"
                    CType(parControl, Object).ThousandDelimiter = True
                    CType(parControl, Object).Text = strCPF


                ElseIf supTypeOfMaskEdBox(parControl) Then

                    'Acrescenta zeros à esquerda
                    Do Until Len6(strCPF) = CType(parControl, Object).MaxLength
                        strCPF = "0" + strCPF
                    Loop

                    If InStr(CType(parControl, Object).Mask, ".") = 0 Then

                        'exibe o CPF na tela devidamente mascarado
                        CType(parControl, Object).Format = "000\.000\.000\-00"

                    End If

                    CType(parControl, Object).Text = strCPF

                End If

                'cpf válido
                ValidaCPF = True

            End If  'if do CDV 2

        End If  'if do CDV 1

    End Function

    Public Function ValidaData(parCampo As Object, ByRef parDataRetorno As Date, parScreen As VB6Screen) As Boolean
        Return supValidaData(parCampo, parDataRetorno)
    End Function

    Public Function ValidaDataEx(parCampo As Object, Optional ByRef parDataRetorno As Date = #12/30/1899#, Optional parScreen As VB6Screen = Nothing, Optional ByVal parAnoInicial As String = "") As Boolean
        ' parAnoInicial is forwarded; parScreen is not.
        Return supValidaDataEx(parCampo, parDataRetorno, parAnoInicial)
    End Function

    Public Function ValidaTituloEleitor(parTituloEleitor As String) As Boolean

        Dim locPrimeiroDigitoCalculado As String, locSegundoDigitoCalculado As String
        Dim locNumeroTitulo As String, locPrimeiroDigitoInformado As String
        Dim locSegundoDigitoInformado As String, locResultadoDivisao As Short
        Dim locAuxiliar As Short, I As Short
        Dim locUnidadeFederacao As String

        locPrimeiroDigitoCalculado = ""
        locSegundoDigitoCalculado = ""
        locPrimeiroDigitoInformado = ""
        locSegundoDigitoInformado = ""
        locAuxiliar = 0
        locNumeroTitulo = ""
        locUnidadeFederacao = ""

        ' Accepts 4 to 12 characters as measured after Format6 with "#". The last four characters
        ' are taken as a two-digit state code from 01 to 28 followed by the two check digits, and
        ' everything before them is the registration number.
        If Len6(Format6(parTituloEleitor, "#")) > 12 Or Len6(Format6(parTituloEleitor, "#")) < 4 Then
            ValidaTituloEleitor = False
            Exit Function
        End If

        locNumeroTitulo = Mid$(parTituloEleitor, 1, Len6(parTituloEleitor) - 4)
        locUnidadeFederacao = Mid$(parTituloEleitor, Len6(parTituloEleitor) - 3, 2)
        locPrimeiroDigitoInformado = Mid$(parTituloEleitor, Len6(parTituloEleitor) - 1, 1)
        locSegundoDigitoInformado = Right$(parTituloEleitor, 1)

        If (Val(locUnidadeFederacao) < 1) Or (Val(locUnidadeFederacao) > 28) Then
            ValidaTituloEleitor = False
            Exit Function
        End If

        ' First check digit: the number padded to 8 digits, with weights 9 down to 2. Remainder 0
        ' gives "1" for state codes 01 and 02 and "0" otherwise, remainder 1 gives "0", else 11 −
        ' remainder. For number "00000001" the sum is 2, so the digit is 9.
        For I = 1 To 8
            locAuxiliar = CShort(locAuxiliar + (10 - I) * CShort(Mid$(Format6(locNumeroTitulo, "00000000"), I, 1)))
        Next

        locResultadoDivisao = CType(locAuxiliar Mod 11, Short)

        If locResultadoDivisao = 0 Then
            locPrimeiroDigitoCalculado = If((locUnidadeFederacao = "01") Or (locUnidadeFederacao = "02"), "1", "0")
        Else
            locPrimeiroDigitoCalculado = CStr(If(locResultadoDivisao = 1, "0", 11 - locResultadoDivisao))
        End If

        If locPrimeiroDigitoCalculado <> locPrimeiroDigitoInformado Then
            ValidaTituloEleitor = False
            Exit Function
        End If

        'Calcula o 2.o Dígito Verificador do Título de Eleitor:
        locAuxiliar = 0
        ' Second check digit: weights 4, 3, 2 over the two state digits and the first check digit,
        ' with the same remainder rules. State "05" with first digit 9 sums to 15 + 18 = 33,
        ' remainder 0, digit "0", so "000000010590" passes.
        For I = 1 To 3
            locAuxiliar = CShort(locAuxiliar + (5 - I) * CShort(Mid$(locUnidadeFederacao & locPrimeiroDigitoInformado, I, 1)))
        Next

        locResultadoDivisao = CType(locAuxiliar Mod 11, Short)

        If locResultadoDivisao = 0 Then
            locSegundoDigitoCalculado = If((locUnidadeFederacao = "01") Or (locUnidadeFederacao = "02"), "1", "0")
        Else
            locSegundoDigitoCalculado = CStr(If(locResultadoDivisao = 1, "0", 11 - locResultadoDivisao))
        End If

        If locSegundoDigitoCalculado <> locSegundoDigitoInformado Then
            ValidaTituloEleitor = False
            Exit Function
        End If

        'Título de Eleitor válido!
        ValidaTituloEleitor = True

    End Function
    ''' <summary>
    ''' É responsável por localizar e retornar qualquer outra instância anterior da aplicação ativa.
    ''' </summary>
    ''' <returns>
    ''' True quando [encontrou] e False quando [não localizou] qualquer outra instância anterior.
    ''' </returns>
    ''' <remarks>
    ''' <![CDATA[A rotina verificará se há outra instância anterior da mesma instância em execução na memória ou não.]]>
    ''' </remarks>
    Public Function VerificaExistenciaInstanciaAnterior() As Boolean
        '=======================================================================
        'Cria um mutex usando o código identificador do sistema
        'na tentativa de encontrar um mutex idêntico
        'Identifica se ja existe instancia global do objeto
        '=======================================================================
        Dim locJaExiste As Boolean, Mutex As Integer

        ' Tries to create and own a mutex named after the identifier. LastDllError must be read
        ' immediately after the call, before any other API call can replace it. When the name
        ' already existed this handle is closed and True is returned. Otherwise the handle stays
        ' open, so later starts with the same identifier see the mutex. Call it only after
        ' CodigoIdentificadorSistema has been set.
        Mutex = CreateMutex(0, 1, CodigoIdentificadorSistema & "_APPLICATION_MUTEX")
        locJaExiste = (Err.LastDllError = ERROR_ALREADY_EXISTS)

        If locJaExiste Then Call CloseHandle(Mutex)

        Return locJaExiste

    End Function

    ''' <summary>
    ''' Cancels closing the MDI whenever Forms6 contains any form other than frmProtecaoTela or
    ''' frmVisualizacaoRelatorio. -1 is the VB6 True value for Cancel, and the loop stops at the
    ''' first such form.
    ''' </summary>
    Private Sub glfMDI_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles glfMDI.QueryUnload
        Dim locForm As Object

        For Each locForm In VisualBasic6_Support.Forms6
            If TypeOf locForm Is frmProtecaoTela = False _
            AndAlso TypeOf locForm Is frmVisualizacaoRelatorio = False Then Cancel = -1 : Exit Sub
        Next
    End Sub

    Private WithEvents glfMDI As VB6MdiForm

#End Region

#Region "Métodos privados"

    ''' <summary>
    ''' Bound by zzzConfiguraStatus to the MDI's "stbMDI" control so panel clicks reach
    ''' glfStatusBar_PanelClick.
    ''' </summary>
    Private WithEvents glfStatusBar As PrilaLio.SUStatusBar

    ''' <summary>
    ''' The "Enter+Tab" panel toggles the keyboard filter. The "Dorsabex" panel cycles through five
    ''' texts using a Static counter that lives per instance: the first click shows the computer
    ''' name, then IP, user, OS version, and the fifth click returns to the library version.
    ''' </summary>
    Private Sub glfStatusBar_PanelClick(panelName As String) Handles glfStatusBar.PanelClick
        Dim locPanel As SUStatusBarPanel = glfStatusBar.Panels(panelName)

        Select Case panelName
            Case "Enter+Tab"

                If locPanel.Text = "Enter+Tab" Then
                    locPanel.Text = "Tab"
                    DesabilitaHookTeclado()
                Else
                    locPanel.Text = "Enter+Tab"
                    HabilitaHookTeclado()
                End If

            Case "Dorsabex"

                Static locContador As Object = 0

                locContador += 1
                If locContador >= 5 Then locContador = 0

                Select Case locContador
                    Case 0 : locPanel.Text = VersaoRotinas
                    Case 1 : locPanel.Text = "Computador: " & SystemInformation.ComputerName
                    Case 2 : locPanel.Text = "IP: " & supRetornaIP()
                    Case 3 : locPanel.Text = supUsuarioComputador()
                    Case 4 : locPanel.Text = Environment.OSVersion.ToString
                End Select
        End Select

        locPanel = Nothing

    End Sub

    ''' <summary>
    ''' Depth-first search comparing file names case-insensitively. Each match grows the array by
    ''' one with ReDim Preserve. Subfolder files are checked in the loop before recursing, so the
    ''' recursive call passes False to avoid checking the same folder's files twice. Only the
    ''' top-level call looks at the starting folder's own files.
    ''' </summary>
    Private Sub zzzBuscaArquivo(parDiretorioRaiz As VB6Folder, _
                                ByRef parRetorno() As VB6File, _
                                parnmArquivo As String, _
                                parProcuraRaiz As Boolean)
        Dim objFiles As VB6File
        Dim objFolder As VB6Folder

        If parProcuraRaiz Then
            For Each objFiles In parDiretorioRaiz.Files
                If StrComp(objFiles.Name, parnmArquivo, CompareMethod.Text) = 0 Then
                    ReDim Preserve parRetorno(UBound(parRetorno) + 1)
                    parRetorno(UBound(parRetorno)) = objFiles
                End If
            Next objFiles
        End If

        For Each objFolder In parDiretorioRaiz.SubFolders
            For Each objFiles In objFolder.Files

                If StrComp(objFiles.Name, parnmArquivo, CompareMethod.Text) = 0 Then
                    ReDim Preserve parRetorno(UBound(parRetorno) + 1)
                    parRetorno(UBound(parRetorno)) = objFiles
                End If

            Next objFiles

            If objFolder.SubFolders.Count > 0 Then
                zzzBuscaArquivo(objFolder, parRetorno, parnmArquivo, False)
            End If

        Next objFolder

    End Sub

    ''' <summary>
    ''' Adds a single SUSearchMenu named "mnuPesquisaMenus" (150×23) to the main menu only if none
    ''' is present, so assigning MDI again does not duplicate it. BeginInit and EndInit bracket the
    ''' insertion. Nothing happens when supMenuPrincipal returns Nothing.
    ''' </summary>
    Private Sub zzzConfiguraMenus(parMDI As VB6Form)
        Dim locAchouPesquisaMenu As Boolean
        Dim locFerramentas As VB6MainMenu

        locFerramentas = supMenuPrincipal(parMDI)
        If locFerramentas Is Nothing = False Then

            Dim locObj As Object

            For Each locObj In locFerramentas.Items
                If TypeOf locObj Is SUSearchMenu Then
                    locAchouPesquisaMenu = True
                    Exit For
                End If
            Next

            If locAchouPesquisaMenu = False Then

                Dim locSuSearchMenu As SUSearchMenu
                locSuSearchMenu = New SUSearchMenu
                locSuSearchMenu.BeginInit()
                locSuSearchMenu.Name = "mnuPesquisaMenus"
                locSuSearchMenu.Size = New Size(150, 23)
                locFerramentas.Items.Add(locSuSearchMenu)
                locSuSearchMenu.EndInit()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Binds glfStatusBar for click events and fills the optional panels: library version, "SQL
    ''' Server" with the DATABASE value of the ODBC connection string as tooltip, and the release
    ''' number. VersaoRelease 10203001 shows as "001.02.03-001". The CType fails if "stbMDI" exists
    ''' but is not a SUStatusBar. It then initialises clsJanelasAtivas and clsNotificacaoGD with the
    ''' MDI.
    ''' </summary>
    Private Sub zzzConfiguraStatus()
        Dim locStatusBar As SUStatusBarPanel

        glfStatusBar = CType(supProcuraControle(glbMDI, "stbMDI"), PrilaLio.SUStatusBar)

        locStatusBar = zzzRetornaPanel("Dorsabex")
        If locStatusBar Is Nothing = False Then
            locStatusBar.Text = VersaoRotinas
        End If

        locStatusBar = zzzRetornaPanel("Plataforma")
        If locStatusBar Is Nothing = False Then
            locStatusBar.Text = "SQL Server"
            locStatusBar.ToolTipText = supRetornaParametro(glbDataBaseODBC.Connect, "DATABASE", "")
        End If

        locStatusBar = zzzRetornaPanel("Versão")
        If locStatusBar Is Nothing = False Then
            locStatusBar.Text = Format6(VersaoRelease, "000\.00\.00\-000")
            locStatusBar.ToolTipText = "Versão do sistema: " & locStatusBar.Text
        End If

        clsJanelasAtivas.Inicializa(glbMDI)
        clsNotificacaoGD.Inicializa(glbMDI)

    End Sub

    ''' <summary>
    ''' Returns field parIndice of the current identifier's INFO_SISTEMAS entry, trimmed. Index 4
    ''' for "GPcetil" yields "Gestão de Pessoal". With no identifier, a message is shown and
    ''' parValorPadrao is returned; the same default applies when supRetornaParametro finds no
    ''' entry.
    ''' </summary>
    Private Function zzzInfoSistema(parIndice As Short, parValorPadrao As String) As String
        Dim locRetorno As String

        locRetorno = ""

        If zzzTemCodigoSistema() = False Then
            Return parValorPadrao
        End If

        locRetorno = supRetornaParametro(INFO_SISTEMAS, glbCodigoIdentificadorSistema, "")
        If locRetorno = "" Then
            locRetorno = parValorPadrao
        Else
            locRetorno = Trim$(Split(locRetorno, ",")(parIndice))
        End If

        Return locRetorno

    End Function

    ''' <summary>
    ''' Adds the status panel keyed by PANEL_TORRAVO_CENTRAL with the offline cloud image, only when
    ''' the status bar exists and the panel is not there yet. The positional arguments to Panels.Add
    ''' are passed as they stand.
    ''' </summary>
    Private Sub zzzInicializaTorravoCentral(parMDI As VB6Form)
        Dim locStatusBar As Object
        Dim locImage As Image

        locStatusBar = supProcuraControle(parMDI, "stbMDI")
        If locStatusBar Is Nothing = False Then

            If locStatusBar.Panels(PANEL_TORRAVO_CENTRAL) Is Nothing Then

                locImage = My.Resources.nuvem_offline
                locStatusBar.Panels.Add(PANEL_TORRAVO_CENTRAL, True, 1, 0, True, locImage, , , True, True, False)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Posts the XML as UTF-8 text/plain with a Request-Token header derived from the current UTC
    ''' time, and returns True as soon as the upload has started. A response starting with
    ''' "StatusCode: 200," (any case) counts as success. A cancelled or failed request counts as
    ''' failure and carries its message.
    ''' </summary>
    Private Function zzzLogRemoto(parXML As String) As Boolean

        Try
            Using myWebClient As WebClient = supCriaWebClient()

                AddHandler myWebClient.UploadStringCompleted,
                    Sub(s As Object, e As UploadStringCompletedEventArgs)
                        Dim locStatus As Boolean
                        Dim locErro As String

                        If e.Cancelled Then

                            locStatus = False
                            locErro = "Operação cancelada"

                        ElseIf e.Error IsNot Nothing Then

                            locStatus = False
                            locErro = e.Error.Message

                        Else

                            ' When Result is Nothing the null-conditional call yields Nothing and
                            ' CBool turns it into False.
                            locStatus = CBool(e.Result?.StartsWith("StatusCode: 200,", StringComparison.OrdinalIgnoreCase))
                            locErro = e.Result

                        End If

                        ' The completion runs off the UI thread, so the status update and queue
                        ' processing are marshalled to the MDI with BeginInvoke. Without a MDI the
                        ' outcome is dropped and the queue is left as it is.
                        If supTemMDI() Then
                            Try
                                glbMDI.BeginInvoke(Sub() zzzStatusTorravoCentral(locStatus, locErro))
                            Catch
                            End Try
                        End If
                    End Sub

                With myWebClient
                    .Headers(HttpRequestHeader.ContentType) = "text/plain"
                    'Aproveita a UTF e faz um Token para estabelecer segurança no tráfego dos dados
                    .Headers.Add("Request-Token", supCriptografaMD5(CStr(DateTime.UtcNow), PANEL_TORRAVO_CENTRAL))
                    .Encoding = Encoding.UTF8
                    .UploadStringAsync(New Uri("http://central.example/Torravo.Central.Web/Logger/Log/Post"), "POST", parXML)

                End With

            End Using

            Return True
        Catch exp As Exception
            Return False
        End Try

    End Function

    Private Sub zzzLogRemotoAsync(parXML As String)

        ' Runs zzzLogRemoto on the thread pool, so LogRemoto returns without waiting for the web
        ' client to be created and the upload to start.
        Task.Factory.StartNew(Sub() zzzLogRemoto(parXML))

    End Sub

    Private Sub zzzMontaProgramasExternos()
        Dim locProgramaExterno As clsProgramaExterno

        locProgramaExterno = New clsProgramaExterno
        ' A new clsProgramaExterno is created and its menus generated each time MDI is assigned.
        Call locProgramaExterno.GeraMenus()

    End Sub

    Private Sub zzzMudaFundo(parMDI As VB6Form)

        ' The background image is applied unless GetSystemMetrics(&H1000) is nonzero or
        ' supRetornaDesabilitaImagemFundo is True.
        If Not (GetSystemMetrics(&H1000) <> 0 Or supRetornaDesabilitaImagemFundo()) Then

            parMDI.BackgroundImage = My.Resources.fundo

            With My.Resources.fundo
                ' The MDI back colour is copied from the image's bottom-right pixel so the area
                ' not covered by the image matches it.
                parMDI.BackColor = .GetPixel(.Width - 1, .Height - 1)
            End With

        End If

    End Sub

    ''' <summary>
    ''' Runs on the MDI thread after every post. On success the in-memory queue is cleared, all rows
    ''' of SU_LogRemoto are read in dtLog order, the table is emptied, and each row is queued and
    ''' re-posted with "*" inserted before "&lt;/Host&gt;". If a re-post fails, the next call writes
    ''' the queued rows back. Each re-post ends in another call here; on success the table is
    ''' already empty. On failure every queued record is inserted with GETDATE(). The queue is
    ''' cleared only if all inserts succeeded, and exceptions are swallowed.
    ''' </summary>
    Private Sub zzzProcessaFilaLogRemoto(parStatus As Boolean)
        Dim locClientFile As clsContainer
        Dim locComando As String

        locComando = ""
        Try
            If parStatus Then
                'Delete FROM Server

                glfLogRemoto.DeleteAll()

                locClientFile = New clsContainer

                locComando = "SELECT dsLog AS XML FROM SU_LogRemoto"
                locComando = locComando & " ORDER BY dtLog"

                If Not locClientFile.LoadFromSQL(locComando, Nothing, 640, False) Then Exit Sub

                If locClientFile.EOF = False Then

                    If supExecutaSQL("DELETE FROM SU_LogRemoto", 640, Nothing) Then
                        While locClientFile.EOF = False

                            glfLogRemoto.Insert()
                            glfLogRemoto.Fields("XML").AsString = locClientFile.Fields("XML").AsString
                            zzzLogRemotoAsync(Replace(locClientFile.Fields("XML").AsString, "</Host>", "*</Host>"))
                            locClientFile.MoveNext()

                        End While
                    Else
                        Exit Sub
                    End If

                End If

            Else

                'Se a Central Torravo não estiver disponível salva o log para envio posterior

                'Insere os logs no server
                glfLogRemoto.MoveFirst()

                While glfLogRemoto.EOF = False

                    locComando = "INSERT INTO SU_LogRemoto (dsLog, dtLog) VALUES"
                    locComando = locComando & " (" & supSQLString(glfLogRemoto.Fields("XML").AsString)
                    locComando = locComando & " , GETDATE())"

                    If Not supExecutaSQL(locComando, 640, Nothing) Then Exit While
                    glfLogRemoto.MoveNext()

                End While

                ' After an insert failure the loop stops early, so the remaining records stay
                ' queued; the next failed post inserts the whole queue again from the first row.
                If glfLogRemoto.EOF Then glfLogRemoto.DeleteAll()

            End If

        Catch exp As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no MDI or it has no "stbMDI" control; otherwise it returns the
    ''' panel looked up by name.
    ''' </summary>
    Private Function zzzRetornaPanel(parNome As String) As SUStatusBarPanel
        Dim locStatusBar As Object
        Dim locpanPanel As SUStatusBarPanel

        locStatusBar = Nothing
        locpanPanel = Nothing
        If supTemMDI() Then
            locStatusBar = supProcuraControle(glbMDI, "stbMDI")
            If locStatusBar Is Nothing = False Then
                locpanPanel = CType(locStatusBar.Panels(parNome), SUStatusBarPanel)
            End If
        End If

        Return locpanPanel

    End Function

    Private Sub zzzStatusTorravoCentral(parStatus As Boolean, parStatusText As String)

        Dim locPanel As SUStatusBarPanel

        locPanel = zzzRetornaPanel(PANEL_TORRAVO_CENTRAL)
        If locPanel Is Nothing = False Then
            ' The tooltip records when the last post finished and the server's reply or error
            ' text. The panel, which shows the offline image, is visible only while the last post
            ' failed.
            locPanel.ToolTipText = CStr(Now) & ": " & parStatusText
            locPanel.Visible = Not parStatus
        End If
        zzzProcessaFilaLogRemoto(parStatus)

    End Sub

    Private Function zzzTemCodigoSistema() As Boolean

        ' Called by zzzInfoSistema before reading the table, so every property built on it shows
        ' this message while the identifier is empty.
        If Trim$(glbCodigoIdentificadorSistema) = "" Then
            supMsgBox("O código identificador do sistema não foi informado.", vbCritical, "")
            Return False
        End If

        Return True

    End Function

    Private Function zzzTemSiglaSistema() As Boolean

        On Error Resume Next

        ' With no identifier, SiglaSistema already triggers the message from zzzTemCodigoSistema,
        ' so the user sees both messages, one after the other.
        If Trim$(SiglaSistema) = "" Then
            supMsgBox("A sigla do sistema não foi informada.", vbCritical, "")
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Filtro de teclado"

    ''' <summary>
    ''' Message filter shared by every instance through s_keyboardMessageFilter. It watches key-down
    ''' messages on the application's message loop, and it sees messages only while
    ''' HabilitaHookTeclado has registered it.
    ''' </summary>
    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)>
    Private Class KeyboardMessageFilter
        Implements IMessageFilter

        ''' <summary>
        ''' Every key-down is passed first to glbMacroExecucao when one is set, whatever the key.
        ''' Returning False lets the message continue normally; True is returned only when Enter has
        ''' been replaced by Tab below.
        ''' </summary>
        <SecurityPermission(SecurityAction.Demand)>
        Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements IMessageFilter.PreFilterMessage

            'WM_KEYDOWN
            If m.Msg = &H100 Then
                Dim locTecla As Integer = m.WParam.ToInt32()
                Dim locParametros As Integer = m.LParam.ToInt32()

                If glbMacroExecucao IsNot Nothing Then
                    glbMacroExecucao.KeyboardProc(locTecla, locParametros)
                End If

                'Enter do teclado numérico com Num Lock ativo
                If locTecla = 13 AndAlso (locParametros And &H1000000) = &H1000000 AndAlso (GetKeyState(144) And 1) = 1 Then
                    ' The keypad Enter described above is replaced by Tab when the active form has
                    ' a real active control that is neither a Button nor a SUButtonBar. On buttons
                    ' Enter still reaches the control, so it can be pressed. A SendKeys failure is
                    ' ignored, but the Enter is still swallowed.
                    Dim locForm As Object = supActiveForm()
                    If locForm IsNot Nothing Then
                        Dim locControle As Object = supActiveControlReal(locForm)
                        If locControle IsNot Nothing AndAlso Not TypeOf locControle Is System.Windows.Forms.Button AndAlso Not TypeOf locControle Is PrilaLio.SUButtonBar Then
                            Try
                                SendKeys.Send("{TAB}")
                            Catch
                            End Try
                            Return True
                        End If
                    End If
                End If
            End If

            Return False

        End Function
    End Class

#End Region

#Region "Inicialização/Finalização Visual Basic 6"

    Public Sub New()
        ' All initialisation goes through Class_Initialize_VB6, which is also where the shared
        ' instance count is kept.
        Class_Initialize_VB6()
    End Sub

    'Método Class_Initialize_VB6 em substituição ao evento
    'Class_Initialize para controle da inicialização da classe
    '
    Private Sub Class_Initialize_VB6()
        ' glbNumeroInstanciasGenericas counts live instances across the process. Only the first
        ' one registers the keyboard filter and applies FormataDataNumero, so later instances
        ' share that state.
        glbNumeroInstanciasGenericas += 1
        If glbNumeroInstanciasGenericas = 1 Then

            HabilitaHookTeclado()
            FormataDataNumero()

        End If

    End Sub

    'Método Class_Terminate_VB6 em substituição ao evento
    'Class_Terminate para remover objetos alocados para a classe
    '
    Private Sub Class_Terminate_VB6()
        ' Only an instance disposing while the count is 1 clears MDI, which detaches QueryUnload,
        ' and removes the keyboard filter. The count is then decremented, so Dispose must run once
        ' per instance to keep it in step with live instances.
        If glbNumeroInstanciasGenericas = 1 Then

            MDI = Nothing
            DesabilitaHookTeclado()

        End If
        glbNumeroInstanciasGenericas -= 1
    End Sub

    'Definição de Dispose para programas que utilizam a classe no Visual Studio - PROJETO + COM Híbrido
    Public Sub Dispose() Implements IDisposable.Dispose
        'chama Dispose(true) para destruição normal de um objeto via VS.NET
        Call Dispose(True)
        ' Essa linha de código evita a chamada ao método [Destruidor] após o término normal do programa
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Runs the termination logic whatever the value of disposing; overrides in derived classes
        ' need to call this base method for the shared instance count to be decremented.
        Class_Terminate_VB6()
    End Sub

#End Region

End Class
