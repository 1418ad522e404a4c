// Replacement of the TJ's MNI 2.2.2 intercomunicação service for this machine: the operations the program calls.
// - entregarManifestacaoProcessual: with dadosBasicos and no process number, distributes a new process (a CNJ number
//   NNNNNNN-DD.AAAA.8.19.OOOO, 20 digits, OOOO from codigoLocalidade); with numeroProcesso, joins the documents to that
//   process. Each document (and documentoVinculado) gets idDocumento, dataHora and the parameter NUMERO_FOLHA_VIRTUAL
//   (its first page in the process), and the delivery a movement. Answers sucesso, a protocol it assigns, dataOperacao
//   (yyyyMMddHHmmss), a PDF receipt and the parameter NUMERO_PROCESSO.
// - consultarProcesso: answers from what was delivered: dadosBasicos; the movements if movimentos; the documents
//   without content if incluirDocumentos; with content those named in documento. Movements and listed documents are
//   those from dataReferencia on.
// The manifestante or consultante must be given with a password (the court's own credential check can't be had).
// Data: <data>/<number>/processo.xml (the process as tipoProcessoJudicial, root attribute folhas = pages used) and
// <data>/<number>/manifestacoes/<protocol>.xml (each delivery as received, without the password).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Numerics;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace TJService
{
    class ServicoMNI
    {
        static readonly XNamespace Tipos = "http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2";
        static readonly XNamespace MNI = "http://www.cnj.jus.br/intercomunicacao-2.2.2";
        const string FormatoData = "yyyyMMddHHmmss";
        readonly string pasta;

        public ServicoMNI(string pasta)
        {
            this.pasta = Directory.CreateDirectory(pasta).FullName;
        }

        // The children of the operation's reply, or null for an operation not served.
        public object[] Executar(string operacao, XElement pedido)
        {
            switch (operacao)
            {
                case "entregarManifestacaoProcessual": return Entregar(pedido);
                case "consultarProcesso": return Consultar(pedido);
                default: return null;
            }
        }

        object[] Entregar(XElement pedido)
        {
            var manifestante = (string)pedido.Element(Tipos + "idManifestante");
            if (string.IsNullOrWhiteSpace(manifestante) || string.IsNullOrWhiteSpace((string)pedido.Element(Tipos + "senhaManifestante")))
                return Falha("Manifestante não identificado: informe idManifestante e senhaManifestante.");
            var documentos = pedido.Elements(Tipos + "documento").ToList();
            if (documentos.Count == 0 || documentos.Any(d => string.IsNullOrEmpty((string)d.Element(MNI + "conteudo"))))
                return Falha("A manifestação deve trazer ao menos um documento, cada um com o seu conteúdo.");

            var agora = DateTime.Now;
            var informado = Digitos((string)pedido.Element(Tipos + "numeroProcesso"));
            var cabecalho = pedido.Element(Tipos + "dadosBasicos");
            string numero;
            XElement processo;
            bool inicial = informado.Trim('0').Length == 0;
            if (!inicial)
            {
                numero = informado;
                processo = Carregar(numero);
                if (processo == null) return Falha($"Processo {Formatado(numero)} não encontrado.");
            }
            else if (cabecalho != null)
            {
                numero = NovoNumero(agora.Year, Digitos((string)cabecalho.Attribute("codigoLocalidade")));
                var dados = new XElement(MNI + "dadosBasicos", Atributos(cabecalho), cabecalho.Elements());
                dados.SetAttributeValue("numero", numero);
                dados.SetAttributeValue("dataAjuizamento", agora.ToString(FormatoData));
                processo = new XElement(MNI + "processo", new XAttribute("folhas", 0), dados);
            }
            else return Falha("Informe o número do processo ou, para um processo novo, os seus dados básicos.");

            // Documents are numbered on from the highest id of the process; pages go on from the last one used.
            int proximoId = processo.Descendants().Where(e => e.Name == MNI + "documento" || e.Name == MNI + "documentoVinculado").Select(d => (int)d.Attribute("idDocumento")).DefaultIfEmpty(0).Max() + 1;
            int folhas = (int)processo.Attribute("folhas");
            XElement Documento(XElement d, string idPai)
            {
                var id = (proximoId++).ToString();
                var conteudo = d.Element(MNI + "conteudo");
                var documento = new XElement(MNI + "documento",
                    Atributos(d).Where(a => a.Name != "idDocumento" && a.Name != "idDocumentoVinculado" && a.Name != "dataHora"),
                    new XAttribute("idDocumento", id), new XAttribute("dataHora", agora.ToString(FormatoData)),
                    idPai == null ? null : new XAttribute("idDocumentoVinculado", idPai),
                    conteudo, d.Elements(MNI + "assinatura"), d.Elements(MNI + "outroParametro"),
                    new XElement(MNI + "outroParametro", new XAttribute("nome", "NUMERO_FOLHA_VIRTUAL"), new XAttribute("valor", folhas + 1)));
                folhas += Paginas((string)conteudo);
                documento.Add(d.Elements(MNI + "documentoVinculado").Select(v => Documento(v, id)).ToList()
                               .Select(v => new XElement(MNI + "documentoVinculado", Atributos(v), v.Elements())));
                return documento;
            }
            var novos = documentos.Select(d => Documento(d, null)).ToList();
            processo.SetAttributeValue("folhas", folhas);

            var protocolo = $"{agora:yyyy}{Directory.GetFiles(pasta, "*.xml", SearchOption.AllDirectories).Count(f => Path.GetFileName(Path.GetDirectoryName(f)) == "manifestacoes") + 1:D8}";
            var movimento = new XElement(MNI + "movimento",
                new XAttribute("identificadorMovimento", processo.Elements(MNI + "movimento").Count() + 1),
                new XAttribute("dataHora", agora.ToString(FormatoData)),
                new XElement(MNI + "movimentoLocal", new XAttribute("codigoMovimento", inicial ? 26 : 85), new XAttribute("codigoPaiNacional", inicial ? 26 : 85),
                    new XAttribute("descricao", inicial ? "Distribuição" : $"Juntada de Petição - protocolo {protocolo}")),
                novos.Select(d => new XElement(MNI + "idDocumentoVinculado", (string)d.Attribute("idDocumento"))));
            (processo.Elements(MNI + "movimento").LastOrDefault() ?? processo.Element(MNI + "dadosBasicos")).AddAfterSelf(movimento);
            processo.Add(novos);

            // The process and the delivery as received (without the password) are kept.
            var pastaProcesso = Path.Combine(pasta, numero);
            Directory.CreateDirectory(Path.Combine(pastaProcesso, "manifestacoes"));
            processo.Save(Path.Combine(pastaProcesso, "processo.xml"));
            var recebido = new XElement(pedido);
            recebido.Element(Tipos + "senhaManifestante")?.Remove();
            new XElement("manifestacao", new XAttribute("protocolo", protocolo), new XAttribute("dataOperacao", agora.ToString(FormatoData)),
                new XAttribute("numeroProcesso", numero), recebido).Save(Path.Combine(pastaProcesso, "manifestacoes", protocolo + ".xml"));

            var linhas = new List<string>
            {
                "PODER JUDICIÁRIO - TRIBUNAL DE JUSTIÇA", "RECIBO DE ENTREGA DE MANIFESTAÇÃO PROCESSUAL", "",
                $"Protocolo: {protocolo}", $"Data: {agora:dd/MM/yyyy HH:mm:ss}", $"Processo: {Formatado(numero)}",
                inicial ? "Manifestação: petição inicial (processo distribuído)" : "Manifestação: petição intermediária",
                $"Manifestante: {manifestante}", "", "Documentos recebidos:"
            };
            linhas.AddRange(novos.SelectMany(d => d.DescendantsAndSelf(MNI + "documento").Concat(d.Descendants(MNI + "documentoVinculado")))
                .Select(d => $"  {(string)d.Attribute("idDocumento")} - {(string)d.Attribute("descricao") ?? (string)d.Attribute("tipoDocumento")} (folha {(string)d.Elements(MNI + "outroParametro").Last().Attribute("valor")})"));

            return new object[]
            {
                new XElement(Tipos + "sucesso", true),
                new XElement(Tipos + "mensagem", inicial ? $"Processo distribuído sob o número {Formatado(numero)}." : $"Manifestação juntada ao processo {Formatado(numero)}."),
                new XElement(Tipos + "protocoloRecebimento", protocolo),
                new XElement(Tipos + "dataOperacao", agora.ToString(FormatoData)),
                new XElement(Tipos + "recibo", Convert.ToBase64String(ReciboPdf.Gerar(linhas))),
                new XElement(Tipos + "parametro", new XAttribute("nome", "NUMERO_PROCESSO"), new XAttribute("valor", numero))
            };
        }

        object[] Consultar(XElement pedido)
        {
            if (string.IsNullOrWhiteSpace((string)pedido.Element(Tipos + "idConsultante")) || string.IsNullOrWhiteSpace((string)pedido.Element(Tipos + "senhaConsultante")))
                return Falha("Consultante não identificado: informe idConsultante e senhaConsultante.");
            var numero = Digitos((string)pedido.Element(Tipos + "numeroProcesso"));
            var processo = numero.Length == 0 ? null : Carregar(numero);
            if (processo == null) return Falha($"Processo {Formatado(numero)} não encontrado.");

            DateTime? desde = DateTime.TryParseExact((string)pedido.Element(Tipos + "dataReferencia") ?? "", new[] { FormatoData, "yyyyMMdd" },
                CultureInfo.InvariantCulture, DateTimeStyles.None, out var data) ? data : (DateTime?)null;
            bool Recente(XElement e) => desde == null || DateTime.ParseExact((string)e.Attribute("dataHora"), FormatoData, CultureInfo.InvariantCulture) >= desde;
            var pedidos = pedido.Elements(Tipos + "documento").Select(e => e.Value.Trim()).ToList();
            var todos = processo.Descendants().Where(e => e.Name == MNI + "documento" || e.Name == MNI + "documentoVinculado").ToList();
            var ausente = pedidos.FirstOrDefault(id => todos.All(d => (string)d.Attribute("idDocumento") != id));
            if (ausente != null) return Falha($"Documento {ausente} não encontrado no processo {Formatado(numero)}.");

            // A document goes with its content only when asked for by its id; its linked documents go without theirs.
            XElement Copia(XElement d, string nome, bool comConteudo) => new XElement(MNI + nome, Atributos(d),
                d.Elements().Where(e => e.Name != MNI + "documentoVinculado" && (comConteudo || e.Name != MNI + "conteudo")),
                d.Elements(MNI + "documentoVinculado").Select(v => Copia(v, "documentoVinculado", false)));

            var listados = (bool?)pedido.Element(Tipos + "incluirDocumentos") == true
                ? processo.Elements(MNI + "documento").Where(Recente).ToList() : new List<XElement>();
            var resposta = new XElement(Tipos + "processo", processo.Element(MNI + "dadosBasicos"),
                (bool?)pedido.Element(Tipos + "movimentos") == true ? processo.Elements(MNI + "movimento").Where(Recente) : null,
                listados.Select(d => Copia(d, "documento", pedidos.Contains((string)d.Attribute("idDocumento")))),
                todos.Where(d => pedidos.Contains((string)d.Attribute("idDocumento")) && !listados.Contains(d)).Select(d => Copia(d, "documento", true)));
            return new object[] { new XElement(Tipos + "sucesso", true), new XElement(Tipos + "mensagem", "Consulta realizada."), resposta };
        }

        // The attributes of an element without its namespace declarations, which would clash where it is copied to.
        static IEnumerable<XAttribute> Atributos(XElement e) => e.Attributes().Where(a => !a.IsNamespaceDeclaration);

        static object[] Falha(string mensagem) => new object[] { new XElement(Tipos + "sucesso", false), new XElement(Tipos + "mensagem", mensagem) };

        XElement Carregar(string numero)
        {
            var arquivo = Path.Combine(pasta, numero, "processo.xml");
            return File.Exists(arquivo) ? XElement.Load(arquivo) : null;
        }

        // The year's next sequence at this court (TR 19, justice segment 8), check digits by Res. CNJ 65/2008:
        // DD = 98 - (NNNNNNN AAAA J TR OOOO 00 mod 97).
        string NovoNumero(int ano, string localidade)
        {
            var origem = $"{(localidade.Length == 0 ? 0 : BigInteger.Parse(localidade) % 10000):D4}";
            var sequencia = Directory.GetDirectories(pasta).Select(Path.GetFileName).Count(n => n.Length == 20 && n.Substring(9, 4) == ano.ToString()) + 1;
            var n7 = $"{sequencia % 10000000:D7}";
            var resto = $"{ano}819{origem}";
            var dd = 98 - (int)(BigInteger.Parse(n7 + resto + "00") % 97);
            return $"{n7}{dd:D2}{resto}";
        }

        static string Digitos(string texto) => new string((texto ?? "").Where(char.IsDigit).ToArray());

        static string Formatado(string n) => n.Length == 20 ? $"{n.Substring(0, 7)}-{n.Substring(7, 2)}.{n.Substring(9, 4)}.{n.Substring(13, 1)}.{n.Substring(14, 2)}.{n.Substring(16, 4)}" : n;

        // Pages of a PDF (its /Type /Page objects); any other content counts as one page.
        static int Paginas(string base64)
        {
            if (string.IsNullOrEmpty(base64)) return 0;
            var texto = Encoding.GetEncoding(28591).GetString(Convert.FromBase64String(base64));
            return Math.Max(1, Regex.Matches(texto, @"/Type\s*/Page(?![a-zA-Z])").Count);
        }
    }
}
