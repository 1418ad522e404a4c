// Replacement of the TJ's custas e taxas web service for this machine: a SOAP 1.1 server (document/literal) on
// 127.0.0.1 that describes itself by WSDL on GET (what MSSoapInit reads) and serves the operation the program calls:
// LogarSistema(login, senha, codigoMunicipio), checked against the users of <data folder>/custas.xml
// (<CustasTJ><Usuario login="" senha="" codigoMunicipio=""/></CustasTJ>); a refused login is a SOAP fault.
// Usage: TJCustas.exe <port> <data folder>.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace TJCustas
{
    static class Program
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        const string Ns = "urn:TJCustas";

        static int Main(string[] args)
        {
            if (args.Length < 2 || !int.TryParse(args[0], out int porta))
            {
                Console.Error.WriteLine("Uso: TJCustas.exe <porta> <pasta de dados>");
                return 2;
            }
            var dados = Path.Combine(Directory.CreateDirectory(args[1]).FullName, "custas.xml");
            var ouvinte = new HttpListener();
            ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/");
            ouvinte.Start();
            Console.WriteLine($"TJ custas: http://127.0.0.1:{porta}/ (usuários em {dados})");

            while (true)
            {
                var contexto = ouvinte.GetContext();
                if (contexto.Request.HttpMethod == "GET")
                {
                    Enviar(contexto.Response, 200, Wsdl(contexto.Request.Url.GetLeftPart(UriPartial.Path)));
                    continue;
                }
                XElement resposta;
                try
                {
                    var chamada = XDocument.Load(contexto.Request.InputStream).Root.Element(Soap + "Body").Elements().First();
                    string Parametro(string nome) => (string)chamada.Elements().FirstOrDefault(e => e.Name.LocalName == nome);
                    switch (chamada.Name.LocalName)
                    {
                        case "LogarSistema":
                            var falha = Logar(dados, Parametro("login"), Parametro("senha"), Parametro("codigoMunicipio"));
                            resposta = falha != null ? Falha(falha)
                                : new XElement(XName.Get("LogarSistemaResponse", Ns), new XElement(XName.Get("LogarSistemaResult", Ns), true));
                            break;
                        default:
                            resposta = Falha($"Operação {chamada.Name.LocalName} não suportada.");
                            break;
                    }
                }
                catch (Exception ex)
                {
                    resposta = Falha(ex.Message);
                }
                Enviar(contexto.Response, resposta.Name == Soap + "Fault" ? 500 : 200,
                    new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XElement(Soap + "Body", resposta)));
            }
        }

        // Null when a user of the data file has that login, password and municipality (TJ code), else the reason.
        static string Logar(string dados, string login, string senha, string municipio)
        {
            var usuario = File.Exists(dados)
                ? XElement.Load(dados).Elements("Usuario").FirstOrDefault(u => (string)u.Attribute("login") == login && (string)u.Attribute("senha") == senha)
                : null;
            if (usuario == null) return "Login ou senha inválidos.";
            if (int.TryParse(municipio, out int codigo) && codigo == (int?)usuario.Attribute("codigoMunicipio")) return null;
            return $"Município {municipio} não autorizado para o usuário {login}.";
        }

        static XElement Falha(string texto) =>
            new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", texto));

        static XElement Wsdl(string endereco)
        {
            XNamespace w = "http://schemas.xmlsoap.org/wsdl/", s = "http://schemas.xmlsoap.org/wsdl/soap/", x = "http://www.w3.org/2001/XMLSchema", t = Ns;
            XElement Elemento(string nome, string tipo) => new XElement(x + "element", new XAttribute("name", nome), new XAttribute("type", "xs:" + tipo));
            return new XElement(w + "definitions", new XAttribute("targetNamespace", Ns),
                new XAttribute(XNamespace.Xmlns + "wsdl", w), new XAttribute(XNamespace.Xmlns + "soap", s),
                new XAttribute(XNamespace.Xmlns + "xs", x), new XAttribute(XNamespace.Xmlns + "tns", t),
                new XElement(w + "types", new XElement(x + "schema", new XAttribute("targetNamespace", Ns), new XAttribute("elementFormDefault", "qualified"),
                    new XElement(x + "element", new XAttribute("name", "LogarSistema"), new XElement(x + "complexType", new XElement(x + "sequence",
                        Elemento("login", "string"), Elemento("senha", "string"), Elemento("codigoMunicipio", "int")))),
                    new XElement(x + "element", new XAttribute("name", "LogarSistemaResponse"), new XElement(x + "complexType", new XElement(x + "sequence",
                        Elemento("LogarSistemaResult", "boolean")))))),
                new XElement(w + "message", new XAttribute("name", "LogarSistemaSoapIn"), new XElement(w + "part", new XAttribute("name", "parameters"), new XAttribute("element", "tns:LogarSistema"))),
                new XElement(w + "message", new XAttribute("name", "LogarSistemaSoapOut"), new XElement(w + "part", new XAttribute("name", "parameters"), new XAttribute("element", "tns:LogarSistemaResponse"))),
                new XElement(w + "portType", new XAttribute("name", "CustasSoap"), new XElement(w + "operation", new XAttribute("name", "LogarSistema"),
                    new XElement(w + "input", new XAttribute("message", "tns:LogarSistemaSoapIn")), new XElement(w + "output", new XAttribute("message", "tns:LogarSistemaSoapOut")))),
                new XElement(w + "binding", new XAttribute("name", "CustasSoap"), new XAttribute("type", "tns:CustasSoap"),
                    new XElement(s + "binding", new XAttribute("transport", "http://schemas.xmlsoap.org/soap/http"), new XAttribute("style", "document")),
                    new XElement(w + "operation", new XAttribute("name", "LogarSistema"),
                        new XElement(s + "operation", new XAttribute("soapAction", Ns + "/LogarSistema"), new XAttribute("style", "document")),
                        new XElement(w + "input", new XElement(s + "body", new XAttribute("use", "literal"))),
                        new XElement(w + "output", new XElement(s + "body", new XAttribute("use", "literal"))))),
                new XElement(w + "service", new XAttribute("name", "Custas"), new XElement(w + "port", new XAttribute("name", "CustasSoap"), new XAttribute("binding", "tns:CustasSoap"),
                    new XElement(s + "address", new XAttribute("location", endereco)))));
        }

        static void Enviar(HttpListenerResponse saida, int status, XElement xml)
        {
            var bytes = new UTF8Encoding(false).GetBytes(xml.ToString(SaveOptions.DisableFormatting));
            saida.StatusCode = status;
            saida.ContentType = "text/xml; charset=utf-8";
            saida.ContentLength64 = bytes.Length;
            saida.OutputStream.Write(bytes, 0, bytes.Length);
            saida.Close();
        }
    }
}
