// Replacement of the TJ's MNI 2.2.2 intercomunicação web service for this machine: a SOAP 1.1 server on 127.0.0.1.
// The operation is the name of the body's element (entregarManifestacaoProcessual, consultarProcesso, in the namespace
// http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/, or none as Mono's WCF client sends it); the reply is the element
// <operation>Resposta in the namespace of the call, whose children ServicoMNI builds. Usage: TJService.exe <port> <data folder>.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Linq;

namespace TJService
{
    static class Program
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";

        static int Main(string[] args)
        {
            if (args.Length < 2 || !int.TryParse(args[0], out int porta))
            {
                Console.Error.WriteLine("Uso: TJService.exe <porta> <pasta de dados>");
                return 2;
            }
            var servico = new ServicoMNI(args[1]);
            var ouvinte = new HttpListener();
            ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/");
            ouvinte.Start();
            Console.WriteLine($"TJ (MNI 2.2.2): http://127.0.0.1:{porta}/ (dados em {Path.GetFullPath(args[1])})");

            // One request at a time: the numbers and protocols it assigns need no other lock.
            while (true)
            {
                var contexto = ouvinte.GetContext();
                XElement resposta = null;
                string falha = null;
                try
                {
                    var chamada = XDocument.Load(contexto.Request.InputStream).Root.Element(Soap + "Body").Elements().First();
                    var conteudo = servico.Executar(chamada.Name.LocalName, chamada);
                    if (conteudo == null) falha = $"Operação {chamada.Name.LocalName} não suportada.";
                    else resposta = new XElement(chamada.Name + "Resposta", conteudo);
                }
                catch (Exception ex)
                {
                    falha = ex.Message;
                }
                Responder(contexto.Response, resposta, falha);
            }
        }

        static void Responder(HttpListenerResponse saida, XElement resposta, string falha)
        {
            var corpo = falha == null
                ? resposta
                : new XElement(Soap + "Fault", new XElement("faultcode", "s:Server"), new XElement("faultstring", falha));
            var envelope = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "s", Soap), new XElement(Soap + "Body", corpo));
            var bytes = new UTF8Encoding(false).GetBytes(envelope.ToString(SaveOptions.DisableFormatting));
            saida.StatusCode = falha == null ? 200 : 500;
            saida.ContentType = "text/xml; charset=utf-8";
            saida.ContentLength64 = bytes.Length;
            saida.OutputStream.Write(bytes, 0, bytes.Length);
            saida.Close();
        }
    }
}
