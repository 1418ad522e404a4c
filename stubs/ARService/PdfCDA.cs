// Replacement of the AR integration server for this machine: renders a CDA's XML as a plain PDF (A4, Helvetica,
// WinAnsi): a title with year and number, then one line per attribute and text element of the XML, indented by depth.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Text;
using System.Xml.Linq;

namespace ARService
{
    static class PdfCDA
    {
        const int LinhasPorPagina = 60;

        public static byte[] Gerar(string xml, short ano, int numero)
        {
            XElement raiz;
            try { raiz = XElement.Parse(xml ?? throw new FormatException("vazio")); }
            catch (Exception ex) { throw new FaultException($"XML da Certidão de Dívida Ativa {ano}/{numero} inválido: {ex.Message}"); }

            var linhas = new List<string> { $"CERTIDÃO DE DÍVIDA ATIVA {numero}/{ano}", "" };
            Linhas(raiz, 0, linhas);
            var paginas = linhas.Select((l, i) => new { l, i }).GroupBy(x => x.i / LinhasPorPagina, x => x.l).Select(g => g.ToList()).ToList();

            // Objects: 1 catalog, 2 page tree, 3 font, then a page and its content stream for each page.
            var objetos = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                $"<< /Type /Pages /Count {paginas.Count} /Kids [{string.Join(" ", paginas.Select((p, i) => $"{4 + 2 * i} 0 R"))}] >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"
            };
            for (int i = 0; i < paginas.Count; i++)
            {
                var texto = "BT /F1 10 Tf 12 TL 40 800 Td " + string.Concat(paginas[i].Select(l => $"({Escapar(l)}) Tj T* ")) + "ET";
                objetos.Add($"<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents {5 + 2 * i} 0 R >>");
                objetos.Add($"<< /Length {Latin1.GetByteCount(texto)} >>\nstream\n{texto}\nendstream");
            }

            var pdf = new StringBuilder("%PDF-1.4\n");
            var posicoes = new List<int>();
            for (int i = 0; i < objetos.Count; i++)
            {
                posicoes.Add(Latin1.GetByteCount(pdf.ToString()));
                pdf.Append($"{i + 1} 0 obj\n{objetos[i]}\nendobj\n");
            }
            int xref = Latin1.GetByteCount(pdf.ToString());
            pdf.Append($"xref\n0 {objetos.Count + 1}\n0000000000 65535 f \n");
            foreach (var p in posicoes) pdf.Append($"{p:D10} 00000 n \n");
            pdf.Append($"trailer\n<< /Size {objetos.Count + 1} /Root 1 0 R >>\nstartxref\n{xref}\n%%EOF\n");
            return Latin1.GetBytes(pdf.ToString());
        }

        static readonly Encoding Latin1 = Encoding.GetEncoding(28591);

        static void Linhas(XElement e, int nivel, List<string> linhas)
        {
            var recuo = new string(' ', 2 * nivel);
            var texto = e.HasElements ? "" : e.Value.Trim();
            linhas.Add(Cortar($"{recuo}{e.Name.LocalName}{(texto.Length > 0 ? ": " + texto : "")}"));
            foreach (var a in e.Attributes().Where(a => !a.IsNamespaceDeclaration)) linhas.Add(Cortar($"{recuo}  {a.Name.LocalName}: {a.Value}"));
            foreach (var filho in e.Elements()) Linhas(filho, nivel + 1, linhas);
        }

        static string Cortar(string linha) => linha.Length > 100 ? linha.Substring(0, 97) + "..." : linha;

        // Characters outside Latin-1 become "?", control characters spaces; backslash and parentheses are escaped inside the PDF string.
        static string Escapar(string s) =>
            new string(s.Select(c => c > 255 ? '?' : c < ' ' ? ' ' : c).ToArray()).Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)");
    }
}
