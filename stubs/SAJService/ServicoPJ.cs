// Replacement of the court's SAJ petitioning web service for this machine: the operations the program calls.
// - SolicitaLogon: takes the XML-signed request, keeps a random challenge with the signer's certificate under the
//   message's Code and answers it in Resposta/Desafio.
// - confirmaLogon: checks DesafioAssinado (PKCS#1 v1.5, SHA-1 over the challenge's ISO-8859-1 bytes) with that
//   certificate's public key; on success the certificate is logged on.
// - ajuizar / peticionarIntermediariaDiversa: take the signed XML (Processo / Peticao in MessageBody) of a logged-on
//   certificate and the Base64 zip that must hold the petition file the XML names; keep both under
//   <data>/<operation>/<sequence>/ and answer, as Base64, a zip holding Resposta.xml with the protocol assigned here
//   (a CNJ process number for ajuizar, "<year>.<sequence>" for an intermediate petition) and DataHora.
// Every reply is a Message whose Resposta carries Mensagem (Codigo 0 = accepted, else the reason).
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Numerics;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Xml;
using System.Xml.Linq;

namespace SAJService
{
    class ServicoPJ
    {
        readonly string pasta;
        readonly Dictionary<string, Tuple<string, X509Certificate2>> desafios = new Dictionary<string, Tuple<string, X509Certificate2>>();
        readonly HashSet<string> logados = new HashSet<string>();

        public ServicoPJ(string pasta)
        {
            this.pasta = pasta;
        }

        // The reply text of the operation (any case of its name), or null for one not served.
        public string Executar(string operacao, string in0, string in1)
        {
            switch (operacao.ToLowerInvariant())
            {
                case "solicitalogon": return SolicitaLogon(in0);
                case "confirmalogon": return ConfirmaLogon(in0);
                case "ajuizar": return Peticionar(operacao, in0, in1, "Processo", "NomePeticaoInicial");
                case "peticionarintermediariadiversa": return Peticionar(operacao, in0, in1, "Peticao", "NomePeticao");
                default: return null;
            }
        }

        string SolicitaLogon(string xml)
        {
            var mensagem = Ler(xml, out var certificado, out var erro);
            if (erro != null) return Resposta(mensagem, "SolicitaLogon", 1, erro);
            var bytes = new byte[24];
            using (var aleatorio = RandomNumberGenerator.Create()) aleatorio.GetBytes(bytes);
            var desafio = Convert.ToBase64String(bytes);
            desafios[Codigo(mensagem)] = Tuple.Create(desafio, certificado);
            return Resposta(mensagem, "SolicitaLogon", 0, "Desafio de logon gerado.", new XElement("Desafio", desafio));
        }

        string ConfirmaLogon(string xml)
        {
            var mensagem = Ler(xml, out var certificado, out var erro);
            if (erro != null) return Resposta(mensagem, "ConfirmaLogon", 1, erro);
            if (!desafios.TryGetValue(Codigo(mensagem), out var pendente))
                return Resposta(mensagem, "ConfirmaLogon", 1, $"Não há desafio de logon pendente para a mensagem {Codigo(mensagem)}.");
            desafios.Remove(Codigo(mensagem));
            if (pendente.Item2.Thumbprint != certificado.Thumbprint)
                return Resposta(mensagem, "ConfirmaLogon", 1, "O certificado da confirmação não é o da solicitação de logon.");

            bool confere;
            try
            {
                var assinatura = Convert.FromBase64String(mensagem.Element("MessageBody")?.Element("DesafioAssinado")?.Value ?? "");
                byte[] hash;
                using (var sha1 = SHA1.Create()) hash = sha1.ComputeHash(Encoding.GetEncoding("ISO-8859-1").GetBytes(pendente.Item1));
                var verificador = new RSAPKCS1SignatureDeformatter((RSA)pendente.Item2.PublicKey.Key);
                verificador.SetHashAlgorithm("SHA1");
                confere = verificador.VerifySignature(hash, assinatura);
            }
            catch (FormatException)
            {
                confere = false;
            }
            if (!confere) return Resposta(mensagem, "ConfirmaLogon", 2, "O desafio assinado não confere com o certificado.");
            logados.Add(certificado.Thumbprint);
            return Resposta(mensagem, "ConfirmaLogon", 0, "Logon efetuado.");
        }

        string Peticionar(string operacao, string xml, string zipBase64, string elemento, string atributoPeticao)
        {
            var mensagem = Ler(xml, out var certificado, out var erro);
            var corpo = mensagem?.Element("MessageBody")?.Element(elemento);
            byte[] zip = null;
            if (erro == null && !logados.Contains(certificado.Thumbprint))
                erro = "Logon não efetuado para o certificado da mensagem.";
            else if (erro == null && corpo == null)
                erro = $"A mensagem não traz o elemento {elemento}.";
            else if (erro == null)
                erro = Documentos(zipBase64, (string)corpo.Attribute(atributoPeticao), out zip);
            if (erro != null) return Zip(Resposta(mensagem, operacao, 1, erro));

            // The received message and documents and the reply are kept under the next sequence number.
            var pastaOperacao = Directory.CreateDirectory(Path.Combine(pasta, operacao));
            var sequencia = pastaOperacao.GetDirectories().Length + 1;
            var destino = pastaOperacao.CreateSubdirectory(sequencia.ToString("D7")).FullName;
            var agora = DateTime.Now;
            var protocolo = elemento == "Processo" ? NumeroCNJ(sequencia, agora.Year, (int?)corpo.Attribute("Foro") ?? 0) : $"{agora.Year}.{sequencia:D8}";
            var resposta = Resposta(mensagem, operacao, 0, $"Petição recebida sob o protocolo {protocolo}.",
                new XElement("Protocolo", protocolo), new XElement("DataHora", agora.ToString("yyyy-MM-ddTHH:mm:ss")));
            File.WriteAllText(Path.Combine(destino, "Mensagem.xml"), xml);
            File.WriteAllBytes(Path.Combine(destino, "Documentos.zip"), zip);
            File.WriteAllText(Path.Combine(destino, "Resposta.xml"), resposta);
            return Zip(resposta);
        }

        // Null when the Base64 text is a zip that holds the petition file (by its name, whatever folder), else the reason.
        static string Documentos(string zipBase64, string nomePeticao, out byte[] zip)
        {
            zip = null;
            try
            {
                zip = Convert.FromBase64String(zipBase64 ?? "");
                using (var arquivo = new ZipArchive(new MemoryStream(zip)))
                {
                    var nomes = arquivo.Entries.Select(e => e.FullName.Split('/', '\\').Last()).ToList();
                    if (!string.IsNullOrEmpty(nomePeticao) && !nomes.Contains(nomePeticao, StringComparer.OrdinalIgnoreCase))
                        return $"O arquivo {nomePeticao} não foi enviado no arquivo compactado.";
                }
                return null;
            }
            catch (Exception ex) when (ex is FormatException || ex is InvalidDataException)
            {
                return "Os documentos enviados não formam um arquivo compactado válido.";
            }
        }

        // The message as XML (null if it is not XML) and the certificate of its valid enveloped XML signature.
        static XElement Ler(string xml, out X509Certificate2 certificado, out string erro)
        {
            certificado = null;
            var documento = new XmlDocument { PreserveWhitespace = false, XmlResolver = null };
            try { documento.LoadXml(xml ?? ""); }
            catch (XmlException ex) { erro = $"Mensagem inválida: {ex.Message}"; return null; }
            var mensagem = XElement.Parse(documento.OuterXml);

            var assinatura = documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl).OfType<XmlElement>().FirstOrDefault();
            if (assinatura == null) { erro = "A mensagem não está assinada digitalmente."; return mensagem; }
            var assinado = new SignedXml(documento);
            assinado.LoadXml(assinatura);
            var dados = assinado.KeyInfo.OfType<KeyInfoX509Data>().SelectMany(d => d.Certificates.Cast<X509Certificate>()).FirstOrDefault();
            if (dados == null) { erro = "A assinatura da mensagem não traz o certificado."; return mensagem; }
            certificado = new X509Certificate2(dados);
            erro = assinado.CheckSignature(certificado, true) ? null : "A assinatura digital da mensagem não confere.";
            return mensagem;
        }

        static string Codigo(XElement mensagem) => (string)mensagem?.Element("MessageId")?.Element("Code") ?? "";

        static string Resposta(XElement pedido, string servico, int codigo, string descricao, params XElement[] dados)
        {
            long.TryParse(Codigo(pedido), out var code);
            var resposta = new XElement("Message",
                new XElement("MessageId",
                    new XElement("ServiceId", servico), new XElement("Version", "1.0"), new XElement("MsgDesc", "Resposta de " + servico),
                    new XElement("Code", code), new XElement("FromAddress", "TJ"), new XElement("ToAddress", "PGE"),
                    new XElement("Date", DateTime.Now.ToString("yyyy-MM-dd"))),
                new XElement("MessageBody",
                    new XElement("Resposta", new XElement("Mensagem", new XElement("Codigo", codigo), new XElement("Descricao", descricao)), dados)));
            return new XDeclaration("1.0", "utf-8", null) + Environment.NewLine + resposta;
        }

        // Base64 of a zip holding Resposta.xml (UTF-8).
        static string Zip(string resposta)
        {
            var memoria = new MemoryStream();
            using (var arquivo = new ZipArchive(memoria, ZipArchiveMode.Create, true))
            using (var w = new StreamWriter(arquivo.CreateEntry("Resposta.xml").Open(), new UTF8Encoding(false)))
                w.Write(resposta);
            return Convert.ToBase64String(memoria.ToArray());
        }

        // CNJ unified number NNNNNNN-DD.AAAA.J.TR.OOOO (Res. CNJ 65/2008): segment 8.26 (state court), the SAJ foro as
        // origin, check digits DD = 98 - (NNNNNNN AAAA J TR OOOO 00 mod 97).
        static string NumeroCNJ(int sequencia, int ano, int foro)
        {
            var n = $"{sequencia % 10000000:D7}";
            var resto = $"{ano}826{foro % 10000:D4}";
            var dd = 98 - (int)(BigInteger.Parse(n + resto + "00") % 97);
            return $"{n}-{dd:D2}.{ano}.8.26.{foro % 10000:D4}";
        }
    }
}
