// Replacement of the court's SAJ petitioning web service ("ServicoPJ") for this machine: a SOAP 1.1 server on 127.0.0.1.
// The program's clients (018 ServicoPJPortTypeClient, 015) send every operation with an empty SOAPAction, so the
// operation is the name of the body's element; its parameters are the elements in0/in1, and the reply is
// <{operation}Response xmlns="ServicoPJ"><out>..</out></...>. Usage: SAJService.exe <port> <data folder>.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml;

namespace SAJService
{
    /// <summary>
    /// Every failure, including an envelope that does not parse or an operation not served, is
    /// answered with the fault code Server, whereas SOAP 1.1 reserves the code Client for faults
    /// caused by the request message itself.
    /// </summary>
    static class Program
    {
        const string Soap = "http://schemas.xmlsoap.org/soap/envelope/";

        static int Main(string[] args)
        {
            if (args.Length < 2 || !int.TryParse(args[0], out int porta))
            {
                Console.Error.WriteLine("Uso: SAJService.exe <porta> <pasta de dados>");
                return 2;
            }
            var servico = new ServicoPJ(args[1]);
            var ouvinte = new HttpListener();
            ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/");
            ouvinte.Start();
            Console.WriteLine($"SAJ: http://127.0.0.1:{porta}/ (dados em {Path.GetFullPath(args[1])})");

            // One request at a time: the logons and the sequence of protocols need no other lock.
            while (true)
            {
                var contexto = ouvinte.GetContext();
                string operacao = "", ns = "ServicoPJ", saida = null, falha = null;
                try
                {
                    var envelope = new XmlDocument();
                    envelope.Load(contexto.Request.InputStream);
                    var corpo = envelope.DocumentElement.ChildNodes.OfType<XmlElement>().First(e => e.LocalName == "Body");
                    var chamada = corpo.ChildNodes.OfType<XmlElement>().First();
                    operacao = chamada.LocalName;
                    ns = chamada.NamespaceURI;
                    string Parametro(string nome) => chamada.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName == nome)?.InnerText;
                    saida = servico.Executar(operacao, Parametro("in0"), Parametro("in1"));
                    if (saida == null) falha = $"Operação {operacao} não suportada.";
                }
                catch (Exception ex)
                {
                    falha = ex.Message;
                }
                Responder(contexto.Response, operacao, ns, saida, falha);
            }
        }

        static void Responder(HttpListenerResponse resposta, string operacao, string ns, string saida, string falha)
        {
            var texto = new StringBuilder();
            using (var w = XmlWriter.Create(texto, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("s", "Envelope", Soap);
                w.WriteStartElement("s", "Body", Soap);
                if (falha == null)
                {
                    w.WriteStartElement(operacao + "Response", ns);
                    w.WriteElementString("out", ns, saida);
                    w.WriteEndElement();
                }
                else
                {
                    w.WriteStartElement("s", "Fault", Soap);
                    w.WriteElementString("faultcode", "s:Server");
                    w.WriteElementString("faultstring", falha);
                    w.WriteEndElement();
                }
                w.WriteEndElement();
                w.WriteEndElement();
            }
            var bytes = Encoding.UTF8.GetBytes(texto.ToString());
            resposta.StatusCode = falha == null ? 200 : 500;
            resposta.ContentType = "text/xml; charset=utf-8";
            resposta.ContentLength64 = bytes.Length;
            resposta.OutputStream.Write(bytes, 0, bytes.Length);
            resposta.Close();
        }
    }
}
