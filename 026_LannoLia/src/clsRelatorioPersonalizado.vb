' Wraps a late-bound report window object that is created by ProgID in the constructor, and
' forwards the client flag, user code, connection, serial number and system code to it through
' private properties that store nothing locally. At construction, settings come from global
' values. Callers can then change the client flag and register extra named connections.
' MostraJanela either pushes system variables and shows the window on the desktop, or builds a
' command line of tagged, Base64-encoded arguments and runs an external executable through the
' shell. Outside the desktop, extra connections are also kept in a dictionary so they can be added
' to that command line.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports System.Runtime.InteropServices

<ProgId("dorsaBex.clsRelatorioPersonalizado"), VB6ObjectAttribute("dorsaBex.clsRelatorioPersonalizado")> Public Class clsRelatorioPersonalizado
    Private glfWindow As Object
    Private glfConexoesAtivas As Dictionary(Of String, String)

    '---------------------------------------------------------------------------------------
    ' Class_Initialize_VB6
    '---------------------------------------------------------------------------------------
    Private Sub Class_Initialize_VB6()
        ' Only the first two characters of the system abbreviation are used as the system code.
        ' This relies on glfWindow already existing, because every property call is forwarded to
        ' it.
        DefinirConexaoPrincipal(VB.Left(glbGenericas.SiglaSistema, 2), glbDataBaseODBC.Connect)

        ' Starts in client mode; AplicaPermissoesUsuario can clear the flag later.
        Cliente = True

        CodigoUsuario = glbCdUsuario
        NumeroSerie = glbNumeroSerieCopia
    End Sub

    Public Sub AplicaPermissoesUsuario(parNrSerieDesenvolvimento As String, Optional parNrSeriePontoFocal As String = "")
        ' Caso o ponto focal e o desenvolvimento estejam configurados com o mesmo número de série, considera como se fosse ponto focal e libera a possibilidade de salvar e importar relatórios 
        ' fisicamente no disco.
        Cliente = glbNumeroSerieCopia <> parNrSerieDesenvolvimento And (glbNumeroSerieCopia <> parNrSeriePontoFocal Or parNrSeriePontoFocal = "")
    End Sub

    Public Sub DefinirConexaoPrincipal(parSistema As String, parConexao As String)
        ' The prefix check ignores case, so "odbc;DSN=x" becomes "DSN=x".
        If UCase(Left(parConexao, 5)) = "ODBC;" Then parConexao = Mid(parConexao, 6)

        Sistema = parSistema
        Conexao = parConexao
    End Sub

    Public Sub AdicionaConexao(parNome As String, parConexao As String)
        If UCase(Left(parConexao, 5)) = "ODBC;" Then parConexao = Mid(parConexao, 6)

        glfWindow.AddConnection(parNome, parConexao)

        If Not supAmbienteDesktop() Then
            ' Remove runs before Add so a repeated name replaces the earlier value instead of
            ' making Add throw on a duplicate key. Dictionary.Remove on a missing key just returns
            ' False.
            glfConexoesAtivas.Remove(parNome)
            glfConexoesAtivas.Add(parNome, parConexao)
        End If
    End Sub

    ''' <summary>
    ''' Reads come back from the window object, so they reflect its current state rather than a
    ''' cached value.
    ''' </summary>
    Public Property Cliente As Boolean
        Get
            Cliente = glfWindow.IsClient
        End Get
        Set(value As Boolean)
            glfWindow.IsClient = value
        End Set
    End Property

    Private Property CodigoUsuario As Short
        Get
            CodigoUsuario = glfWindow.UserCode
        End Get
        Set(value As Short)
            glfWindow.UserCode = value
        End Set
    End Property

    Private Property Conexao As String
        Get
            Conexao = glfWindow.Connection
        End Get
        Set(value As String)
            glfWindow.Connection = value
        End Set
    End Property

    Private Property NumeroSerie As String
        Get
            NumeroSerie = glfWindow.SerialNumber
        End Get
        Set(value As String)
            glfWindow.SerialNumber = value
        End Set
    End Property

    Private Property Sistema As String
        Get
            Sistema = glfWindow.System
        End Get
        Set(value As String)
            glfWindow.System = value
        End Set
    End Property

    ''' <summary>
    ''' These variables are sent only on the desktop path; AbrirDevReportsGoGlobal passes the same
    ''' values as command arguments.
    ''' </summary>
    Private Sub AdicionaVariaveisSistema()
        glfWindow.AddSystemVariable("PRONIMcdUsuarioSistema", glbCdUsuario)
        glfWindow.AddSystemVariable("PRONIMnmUsuarioSistema", glbnmUsuario)
        glfWindow.AddSystemVariable("PRONIMnmUsuarioSistemaCompleto", glbnmCompletoUsuario)
        glfWindow.AddSystemVariable("PRONIMnmSistema", glbnmSistema)
        glfWindow.AddSystemVariable("PRONIMnmCliente", glbNomeCliente)

        glfWindow.AddSystemVariable("TORRAVOVersaoSistema", glbGenericas.VersaoSistema)
        glfWindow.AddSystemVariable("TORRAVOVersaoRotinas", glbGenericas.VersaoRotinas)
        glfWindow.AddSystemVariable("TORRAVOVersaoRelease", glbGenericas.VersaoRelease)
        glfWindow.AddSystemVariable("TORRAVOVersaoSistemaCompleto", Format6(glbGenericas.VersaoSistema, "####\.##\.##", 0, 0) & "-" & glbGenericas.VersaoRelease)
    End Sub

    Public Sub MostraJanela()
        If supAmbienteDesktop() Then
            AdicionaVariaveisSistema()
            glfWindow.Show()
        Else
            AbrirDevReportsGoGlobal()
        End If
    End Sub

    Private Sub AbrirDevReportsGoGlobal()
        ' Numbering starts at 1, so the extra connections appear as @ck1/@cv1, @ck2/@cv2 and so
        ' on, in dictionary enumeration order.
        Dim Conta As Integer = 1
        Dim Comando As String

        'SetConexao Exec.exe ele já conecta no banco de dados
        Comando = "C:\suprexec.exe "

        ' Each value is passed through supCodificaBase64 and placed after an "@tag:" marker, and
        ' the main connection comes first.
        Comando = Comando & "@cnp:" & supCodificaBase64(Conexao)
        'Criando conexões auxiliares (itens (Virgula) item (Ponto e virgula) chave: conexão (Virgula) chave: conexão)
        For Each itemConexao As KeyValuePair(Of String, String) In glfConexoesAtivas
            Comando = Comando & String.Format("@ck{0}:{1}", Conta, supCodificaBase64(itemConexao.Key))
            Comando = Comando & String.Format("@cv{0}:{1}", Conta, supCodificaBase64(itemConexao.Value))
            Conta = Conta + 1
        Next

        Comando = Comando & "@sis:" & supCodificaBase64(Sistema)
        Comando = Comando & "@ser:" & supCodificaBase64(NumeroSerie)
        ' The Short user code is widened with CInt and then written out as plain decimal text.
        Comando = Comando & "@cdu:" & supCodificaBase64(CStr(CInt(glbCdUsuario)))
        Comando = Comando & "@nmu:" & supCodificaBase64(glbnmUsuario)
        Comando = Comando & "@nmc:" & supCodificaBase64(glbnmCompletoUsuario)
        Comando = Comando & "@nms:" & supCodificaBase64(glbnmSistema)
        Comando = Comando & "@cln:" & supCodificaBase64(glbNomeCliente)
        Comando = Comando & "@vsi:" & supCodificaBase64(CStr(glbGenericas.VersaoSistema))
        Comando = Comando & "@vro:" & supCodificaBase64(glbGenericas.VersaoRotinas)
        Comando = Comando & "@vre:" & supCodificaBase64(CStr(glbGenericas.VersaoRelease))
        Comando = Comando & "@vco:" & supCodificaBase64(Format6(glbGenericas.VersaoSistema, "####\.##\.##", 0, 0) & "-" & glbGenericas.VersaoRelease)
        ' CStr on a Boolean gives "True" or "False".
        Comando = Comando & "@cli:" & supCodificaBase64(CStr(Cliente))

        Call supExecutaShell(Comando, 0)
    End Sub

    Public Sub New()
        ' Every property and method of this class goes through this object, so it must be created
        ' before Class_Initialize_VB6 runs.
        glfWindow = VB6Methods.CreateObject6("Torravo.DevReport.Interop.ReportWindow", "")
        ' The dictionary must exist before AdicionaConexao or AbrirDevReportsGoGlobal uses it.
        glfConexoesAtivas = New Dictionary(Of String, String)
        Call Class_Initialize_VB6()
    End Sub

End Class
