' Stand-in for the Microsoft SOAP Toolkit 3.0 client (MSSOAP.SoapClient30, COM), which 019's frmGeraCustasTaxasTJ
' drives late-bound: MSSoapInit reads the service's WSDL (document/literal: its namespace, address, and each
' operation's soapAction and parameter names), ConnectorProperty("EndPointURL") sets where the calls go, and each
' operation the program calls (LogarSistema, EnviarDados) is posted as SOAP 1.1; a SOAP fault comes back as an error.
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml.Linq

<ComVisible(True), ProgId("MSSOAP.SoapClient30")>
Public Class SoapClient30

    Private Shared ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Propriedades As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private Namespace_ As String
    Private ReadOnly Operacoes As New Dictionary(Of String, Tuple(Of String, List(Of String)))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' bstrWSMLFile is never read here, so no WSML type mapping applies; the toolkit's client uses
    ''' a WSML file to map custom types.
    ''' </summary>
    Public Sub MSSoapInit(ByVal bstrWSDLFile As String, Optional ByVal bstrServiceName As String = "", Optional ByVal bstrPort As String = "", Optional ByVal bstrWSMLFile As String = "")
        Dim w As XNamespace = "http://schemas.xmlsoap.org/wsdl/", s As XNamespace = "http://schemas.xmlsoap.org/wsdl/soap/", x As XNamespace = "http://www.w3.org/2001/XMLSchema"
        Dim wsdl As XElement
        If bstrWSDLFile.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
            Using cliente As New WebClient With {.Encoding = Encoding.UTF8}
                wsdl = XElement.Parse(cliente.DownloadString(bstrWSDLFile))
            End Using
        Else
            wsdl = XElement.Load(bstrWSDLFile)
        End If
        Namespace_ = CStr(wsdl.Attribute("targetNamespace"))

        Dim porta = wsdl.Elements(w + "service").Where(Function(e) bstrServiceName = "" OrElse CStr(e.Attribute("name")) = bstrServiceName) _
                        .Elements(w + "port").FirstOrDefault(Function(e) (bstrPort = "" OrElse CStr(e.Attribute("name")) = bstrPort) AndAlso e.Element(s + "address") IsNot Nothing)
        If porta Is Nothing Then Throw New COMException("WSDL sem porta SOAP: " & bstrWSDLFile)
        Propriedades("EndPointURL") = CStr(porta.Element(s + "address").Attribute("location"))

        ' Each operation of the port's binding: its soapAction and, from the schema element of its input, the names
        ' of its parameters in order.
        Dim nomeBinding = CStr(porta.Attribute("binding")).Split(":"c).Last()
        For Each operacao In wsdl.Elements(w + "binding").First(Function(e) CStr(e.Attribute("name")) = nomeBinding).Elements(w + "operation")
            Dim nome = CStr(operacao.Attribute("name"))
            Dim mensagem = CStr(wsdl.Elements(w + "portType").Elements(w + "operation").First(Function(e) CStr(e.Attribute("name")) = nome).Element(w + "input").Attribute("message")).Split(":"c).Last()
            Dim elemento = CStr(wsdl.Elements(w + "message").First(Function(e) CStr(e.Attribute("name")) = mensagem).Element(w + "part").Attribute("element")).Split(":"c).Last()
            Dim parametros = wsdl.Descendants(x + "schema").Elements(x + "element").First(Function(e) CStr(e.Attribute("name")) = elemento) _
                                 .Descendants(x + "element").Select(Function(e) CStr(e.Attribute("name"))).ToList()
            Operacoes(nome) = Tuple.Create(CStr(operacao.Element(s + "operation").Attribute("soapAction")), parametros)
        Next
    End Sub

    Public Property ConnectorProperty(ByVal PropertyName As String) As Object
        Get
            Dim valor As Object = Nothing
            Propriedades.TryGetValue(PropertyName, valor)
            Return valor
        End Get
        Set(ByVal value As Object)
            Propriedades(PropertyName) = value
        End Set
    End Property

    Public Function LogarSistema(ByVal login As Object, ByVal senha As Object, ByVal codigoMunicipio As Object) As Object
        Return Chamar("LogarSistema", login, senha, codigoMunicipio)
    End Function

    ''' <summary>
    ''' Only LogarSistema and EnviarDados exist as members here, while the toolkit's client answers
    ''' any operation its WSDL describes through late binding.
    ''' </summary>
    Public Function EnviarDados(ByVal ParamArray argumentos() As Object) As Object
        Return Chamar("EnviarDados", argumentos)
    End Function

    ' Posts the operation with its arguments under the WSDL's parameter names and gives back the text of the reply's
    ' first element.
    Private Function Chamar(ByVal operacao As String, ByVal ParamArray argumentos() As Object) As Object
        Dim descricao As Tuple(Of String, List(Of String)) = Nothing
        If Namespace_ Is Nothing OrElse Not Operacoes.TryGetValue(operacao, descricao) Then Throw New COMException("Operação não descrita pelo WSDL: " & operacao)
        If argumentos.Length <> descricao.Item2.Count Then Throw New COMException(operacao & ": " & argumentos.Length & " argumentos, o WSDL descreve " & descricao.Item2.Count)
        Dim ns As XNamespace = Namespace_
        Dim envelope As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap),
            New XElement(Soap + "Body", New XElement(ns + operacao,
                descricao.Item2.Zip(argumentos, Function(nome, valor) New XElement(ns + nome, Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture))))))

        Dim pedido = DirectCast(WebRequest.Create(CStr(ConnectorProperty("EndPointURL"))), HttpWebRequest)
        pedido.Method = "POST"
        pedido.ContentType = "text/xml; charset=utf-8"
        pedido.Headers("SOAPAction") = """" & descricao.Item1 & """"
        Dim corpo = New UTF8Encoding(False).GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
        Using fluxo = pedido.GetRequestStream()
            fluxo.Write(corpo, 0, corpo.Length)
        End Using

        Dim resposta As HttpWebResponse
        Try
            resposta = DirectCast(pedido.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            resposta = DirectCast(ex.Response, HttpWebResponse)
        End Try
        Dim xml As XElement
        Using resposta
            Using fluxo = resposta.GetResponseStream()
                xml = XElement.Load(fluxo)
            End Using
        End Using
        Dim conteudo = xml.Element(Soap + "Body").Elements().First()
        If conteudo.Name = Soap + "Fault" Then Throw New COMException(CStr(conteudo.Element("faultstring")))
        ' Gives back only the text of the reply's first inner element, as a String; the toolkit
        ' converts the return value to the type the WSDL's schema declares.
        Return conteudo.Elements().Select(Function(e) e.Value).FirstOrDefault()
    End Function

End Class
