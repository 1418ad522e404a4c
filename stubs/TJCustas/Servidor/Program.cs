// Replacement of the TJ's custas e taxas web service for this machine: a SOAP 1.1 server (document/literal) on
// 127.0.0.1 that describes itself by WSDL on GET (what MSSoapInit reads) and serves the operations the program calls:
// LogarSistema(login, senha, codigoMunicipio), checked against the users of <data folder>/custas.xml
// (<CustasTJ><Usuario login="" senha="" codigoMunicipio=""/></CustasTJ>), a refused login being a SOAP fault; and
// EnviarDados (the custas e taxas of one agreement), answered with the code of the first of the TJ's checks its data
// fail (1-22 as frmGeraCustasTaxasTJ reads them; the values of the current custas table are the attributes of an
// optional <Tabela/> of the file), else 0 with the data kept in the file as an <Envio/>.
// Usage: TJCustas.exe <port> <data folder>.
using System;
using System.Globalization;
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

        // EnviarDados' parameters, in the order of the program's call.
        static readonly string[] CamposEnvio = { "codigoMunicipio", "nossoNumero", "dataVencimento", "valorDocumento", "numeroProcesso",
            "certidao", "dataDistribuicao", "valorDivida", "parcela", "totalParcelas", "atosOficiais", "atosEscrivaes", "caarj",
            "atosDistribuidores1", "atosDistribuidores2", "acrescimo", "fundperj", "funperj", "taxaJudiciaria" };

        // Each operation: its parameters with their schema types, and the type of its result.
        static readonly (string Nome, (string Nome, string Tipo)[] Entrada, string Resultado)[] Operacoes =
        {
            ("LogarSistema", new[] { ("login", "string"), ("senha", "string"), ("codigoMunicipio", "int") }, "boolean"),
            ("EnviarDados", CamposEnvio.Select(c => (c, "string")).ToArray(), "int")
        };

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
                        case "EnviarDados":
                            resposta = new XElement(XName.Get("EnviarDadosResponse", Ns), new XElement(XName.Get("EnviarDadosResult", Ns), EnviarDados(dados, Parametro)));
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

        // The TJ's checks of one agreement in the order of their codes (7, both numbers missing, before 6); the custas
        // table's checks only for the values the <Tabela/> gives. All passed: the agreement is kept and the answer is 0.
        static int EnviarDados(string dados, Func<string, string> parametro)
        {
            var raiz = File.Exists(dados) ? XElement.Load(dados) : new XElement("CustasTJ");
            var tabela = raiz.Element("Tabela") ?? new XElement("Tabela");
            decimal? Tabela(string nome) => tabela.Attribute(nome) == null ? null : Valor((string)tabela.Attribute(nome));
            bool Distinto(string nome, decimal? enviado) => tabela.Attribute(nome) != null && enviado != Tabela(nome);
            string P(string nome) => (parametro(nome) ?? "").Trim();
            bool Data(string texto) => DateTime.TryParseExact(texto, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out _);
            bool Inteiro(string texto, out int n) => int.TryParse(texto, NumberStyles.None, CultureInfo.InvariantCulture, out n) && n >= 1;

            var nossoNumero = P("nossoNumero");
            var processo = P("numeroProcesso");
            var divida = Valor(P("valorDivida"));
            var totalValido = Inteiro(P("totalParcelas"), out int total);
            var taxa = Valor(P("taxaJudiciaria"));
            if (!int.TryParse(P("codigoMunicipio"), out int municipio) || !raiz.Elements("Usuario").Any(u => (int?)u.Attribute("codigoMunicipio") == municipio)) return 1;
            if (nossoNumero.Length == 0 || tabela.Attribute("tamanhoNossoNumero") != null && nossoNumero.Length != (int)tabela.Attribute("tamanhoNossoNumero")) return 2;
            if (raiz.Elements("Envio").Any(e => (string)e.Attribute("nossoNumero") == nossoNumero)) return 3;
            if (!Data(P("dataVencimento"))) return 4;
            if (!(Valor(P("valorDocumento")) > 0)) return 5;
            if (processo.Length == 0 && P("certidao").Trim('/') == "") return 7;
            if (!processo.Any(char.IsDigit) || !processo.All(c => char.IsDigit(c) || ".-/".IndexOf(c) >= 0)) return 6;
            if (!Data(P("dataDistribuicao"))) return 8;
            if (!(divida > 0)) return 9;
            if (!Inteiro(P("parcela"), out int parcela) || totalValido && parcela > total) return 10;
            if (!totalValido) return 11;
            if (Distinto("atosOficiais", Valor(P("atosOficiais")))) return 12;
            if (Distinto("atosEscrivaes", Valor(P("atosEscrivaes")))) return 14;
            if (Distinto("caarj", Valor(P("caarj")))) return 15;
            if (Distinto("atosDistribuidores", Valor(P("atosDistribuidores1")) + Valor(P("atosDistribuidores2")))) return 16;
            if (Distinto("acrescimo", Valor(P("acrescimo")))) return 17;
            if (Distinto("fundperj", Valor(P("fundperj")))) return 18;
            if (Distinto("funperj", Valor(P("funperj")))) return 19;
            if (taxa < Tabela("taxaMinima")) return 20;
            if (taxa > Tabela("taxaMaxima")) return 21;
            // The rate of the table on the debt, kept within the minimum and the maximum.
            if (taxa == null || Tabela("taxaPercentual") is decimal percentual &&
                taxa != Math.Min(Math.Max(Math.Round(divida.Value * percentual / 100, 2, MidpointRounding.AwayFromZero), Tabela("taxaMinima") ?? 0), Tabela("taxaMaxima") ?? decimal.MaxValue)) return 22;

            raiz.Add(new XElement("Envio", new XAttribute("recebido", DateTime.Now.ToString("s")), CamposEnvio.Select(c => new XAttribute(c, P(c)))));
            raiz.Save(dados);
            return 0;
        }

        // An amount as the program writes it ("0.00", with a point or a comma); none is 0, what is no number is null.
        static decimal? Valor(string texto) =>
            string.IsNullOrWhiteSpace(texto) ? 0m
            : decimal.TryParse(texto.Trim().Replace(',', '.'), NumberStyles.AllowDecimalPoint | NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, out decimal valor) ? valor
            : (decimal?)null;

        static XElement Falha(string texto) =>
            new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", texto));

        static XElement Wsdl(string endereco)
        {
            XNamespace w = "http://schemas.xmlsoap.org/wsdl/", s = "http://schemas.xmlsoap.org/wsdl/soap/", x = "http://www.w3.org/2001/XMLSchema", t = Ns;
            XElement Elemento(string nome, (string Nome, string Tipo)[] campos) => new XElement(x + "element", new XAttribute("name", nome),
                new XElement(x + "complexType", new XElement(x + "sequence", campos.Select(c => new XElement(x + "element", new XAttribute("name", c.Nome), new XAttribute("type", "xs:" + c.Tipo))))));
            XElement Mensagem(string nome, string elemento) => new XElement(w + "message", new XAttribute("name", nome),
                new XElement(w + "part", new XAttribute("name", "parameters"), new XAttribute("element", "tns:" + elemento)));
            return new XElement(w + "definitions", new XAttribute("targetNamespace", Ns),
                new XAttribute(XNamespace.Xmlns + "wsdl", w), new XAttribute(XNamespace.Xmlns + "soap", s),
                new XAttribute(XNamespace.Xmlns + "xs", x), new XAttribute(XNamespace.Xmlns + "tns", t),
                new XElement(w + "types", new XElement(x + "schema", new XAttribute("targetNamespace", Ns), new XAttribute("elementFormDefault", "qualified"),
                    Operacoes.SelectMany(o => new[] { Elemento(o.Nome, o.Entrada), Elemento(o.Nome + "Response", new[] { (o.Nome + "Result", o.Resultado) }) }))),
                Operacoes.SelectMany(o => new[] { Mensagem(o.Nome + "SoapIn", o.Nome), Mensagem(o.Nome + "SoapOut", o.Nome + "Response") }),
                new XElement(w + "portType", new XAttribute("name", "CustasSoap"), Operacoes.Select(o => new XElement(w + "operation", new XAttribute("name", o.Nome),
                    new XElement(w + "input", new XAttribute("message", "tns:" + o.Nome + "SoapIn")), new XElement(w + "output", new XAttribute("message", "tns:" + o.Nome + "SoapOut"))))),
                new XElement(w + "binding", new XAttribute("name", "CustasSoap"), new XAttribute("type", "tns:CustasSoap"),
                    new XElement(s + "binding", new XAttribute("transport", "http://schemas.xmlsoap.org/soap/http"), new XAttribute("style", "document")),
                    Operacoes.Select(o => new XElement(w + "operation", new XAttribute("name", o.Nome),
                        new XElement(s + "operation", new XAttribute("soapAction", Ns + "/" + o.Nome), new XAttribute("style", "document")),
                        new XElement(w + "input", new XElement(s + "body", new XAttribute("use", "literal"))),
                        new XElement(w + "output", new XElement(s + "body", new XAttribute("use", "literal")))))),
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
