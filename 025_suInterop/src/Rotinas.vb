' Exposes a COM-callable facade where each public method clears the last error, delegates to a
' helper class, and turns any exception into a stored message plus a neutral return value. The
' neutral value is False, an empty string, Nothing, or a null dispatch object. A COM client
' therefore never sees an exception and must read Erro right after a call to tell a failure from a
' legitimate False or empty result. The error text is per instance, and each call overwrites it,
' so it describes only the most recent call.
Option Explicit On

<Global.Microsoft.VisualBasic.ComClass(Rotinas.ClassId, Rotinas.InterfaceId, Rotinas.EventsId)> _
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class Rotinas

#Region "Guids COM"
    ' Estes GUIDs fornecem a identidade COM para essa classe 
    ' e interfaces COM. Se você precisar alterá-los, gere novos. 
    ' Lembre-se de que cadeias de caracteres em GUIDs usam maiúsculas e minúsculas.
    Public Const ClassId As String = "2d581024-368a-429f-8b11-e5aef4890e19"
    Public Const InterfaceId As String = "0bb7db39-8f36-4306-b5d3-e9f58a70f29e"
    Public Const EventsId As String = "4c22fead-9e5b-4701-b234-690aa7eb99e7"
#End Region

    ''' <summary>
    ''' Holds the message of the last failed call on this instance; it is Nothing until the first
    ''' public method runs, then empty after any successful call.
    ''' </summary>
    Dim _erro As String

    ''' <summary>
    ''' Wraps Nothing so it marshals to COM as a null object reference rather than an empty Variant;
    ''' it is shared across instances.
    ''' </summary>
    Private Shared ReadOnly VB6Nothing As New System.Runtime.InteropServices.DispatchWrapper(Nothing)

    ''' <summary>
    ''' Every public method calls this first, so a success after a failure leaves Erro empty instead
    ''' of showing the stale message.
    ''' </summary>
    Private Sub LimpaErro()
        _erro = String.Empty
    End Sub

    ''' <summary>
    ''' Keeps only the exception's Message, so inner exceptions and stack traces are not visible to
    ''' the COM caller.
    ''' </summary>
    Private Sub TrataErro(ex As Exception)
        _erro = ex.Message
    End Sub

    Public ReadOnly Property Erro() As String
        Get
            Erro = _erro
        End Get
    End Property

    Public Function AssinaPdf(ByVal arquivo As String, ByVal certificado As String) As Boolean
        Try
            LimpaErro()
            ' Uses the same helper as AssinaPdfComTamanho, but with a fixed 0 for the size
            ' argument.
            AssinadorPdf.AssinaComCertificado(arquivo, certificado, 0)
            AssinaPdf = True
        Catch ex As Exception
            TrataErro(ex)
            AssinaPdf = False
        End Try
    End Function

    Public Function AssinaPdfComTamanho(ByVal arquivo As String, ByVal certificado As String, ByVal tamanho As Integer) As Boolean
        Try
            LimpaErro()
            AssinadorPdf.AssinaComCertificado(arquivo, certificado, tamanho)
            AssinaPdfComTamanho = True
        Catch ex As Exception
            TrataErro(ex)
            AssinaPdfComTamanho = False
        End Try
    End Function

    Public Function ValidaXml(ByVal arquivo As String) As Boolean
        Try
            LimpaErro()
            ' False here can mean either no valid signature or a failure while loading the file;
            ' only a non-empty Erro indicates the second case.
            ValidaXml = ValidadorXml.Valida(arquivo)
        Catch ex As Exception
            TrataErro(ex)
            ValidaXml = False
        End Try
    End Function

    Public Function EnviaSms(ByVal servidor As String, ByVal porta As String, ByVal telefone As String, ByVal mensagem As String) As Boolean
        Try
            LimpaErro()
            ' Returns whatever the helper reports; an exception from the helper is also mapped to
            ' False.
            EnviaSms = EnviadorSms.Envia(servidor, porta, telefone, mensagem)
        Catch ex As Exception
            TrataErro(ex)
            EnviaSms = False
        End Try
    End Function

    Public Function ComputaSHA1(ByVal entrada As String) As String
        Try
            LimpaErro()
            ComputaSHA1 = CalculadorHash.ComputaSHA1(entrada)
        Catch ex As Exception
            TrataErro(ex)
            ComputaSHA1 = String.Empty
        End Try
    End Function

    Public Function ComputaSHA1Hex(ByVal entrada As String) As String
        Try
            LimpaErro()
            ComputaSHA1Hex = CalculadorHash.ComputaSHA1Hex(entrada)
        Catch ex As Exception
            TrataErro(ex)
            ComputaSHA1Hex = String.Empty
        End Try
    End Function

    Public Function CriptografaMD5(ByVal texto As String, ByVal chave As String) As String
        Try
            LimpaErro()
            CriptografaMD5 = CalculadorHash.CriptografaMD5(texto, chave)
        Catch ex As Exception
            TrataErro(ex)
            CriptografaMD5 = String.Empty
        End Try
    End Function

    Public Function DescriptografaMD5(ByVal texto As String, ByVal chave As String) As String
        Try
            LimpaErro()
            DescriptografaMD5 = CalculadorHash.DescriptografaMD5(texto, chave)
        Catch ex As Exception
            TrataErro(ex)
            DescriptografaMD5 = String.Empty
        End Try
    End Function

    Public Function CriaPonteExtensao(ByVal diretorio As String) As PonteExtensao
        Try
            LimpaErro()
            ' Inicializa must complete before the object is handed out; if it throws, the
            ' half-initialised object is discarded and Nothing is returned.
            Dim ponteExtensao As New PonteExtensao()
            ponteExtensao.Inicializa(diretorio)
            CriaPonteExtensao = ponteExtensao
        Catch ex As Exception
            TrataErro(ex)
            CriaPonteExtensao = Nothing
        End Try
    End Function

    Public Function CarregaAssembly(ByVal arquivo As String) As Boolean
        Try
            LimpaErro()
            ' Success is reported only when LoadFrom returns an assembly; a missing or invalid
            ' file raises an exception and is reported through Erro.
            Dim classe As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(arquivo)
            CarregaAssembly = Not (classe Is Nothing)
        Catch ex As Exception
            TrataErro(ex)
            CarregaAssembly = False
        End Try
    End Function

    Public Function CriaObjetoNet(ByVal nomeClasse As String) As Object
        Try
            LimpaErro()
            Dim objetoNet As Object
            ' Passing True makes an unknown type name throw, so the failure reaches the catch
            ' block rather than producing Nothing. CreateInstance then needs a public
            ' parameterless constructor.
            Dim classe As System.Type = System.Type.GetType(nomeClasse, True)
            objetoNet = System.Activator.CreateInstance(classe)
            CriaObjetoNet = objetoNet
        Catch ex As Exception
            TrataErro(ex)
            ' Returns the null dispatch wrapper, so the COM client receives a testable Nothing
            ' instead of an empty Variant.
            CriaObjetoNet = VB6Nothing
        End Try
    End Function

    Public Function ValidaToken(ByVal token As String, ByVal chave As String) As Boolean
        Try
            LimpaErro()
            ValidaToken = ValidadorToken.Valida(token, chave)
        Catch ex As Exception
            TrataErro(ex)
            ValidaToken = False
        End Try
    End Function

    Public Function DownloadString(ByVal url As String, usuario As String, senha As String, dominio As String, proxy As String, usuarioProxy As String, senhaProxy As String) As String
        Try
            LimpaErro()
            ' All seven arguments are forwarded unchanged; an empty result on failure looks the
            ' same as an empty download unless Erro is checked.
            DownloadString = ClienteWeb.DownloadString(url, usuario, senha, dominio, proxy, usuarioProxy, senhaProxy)
        Catch ex As Exception
            TrataErro(ex)
            DownloadString = String.Empty
        End Try
    End Function

End Class
