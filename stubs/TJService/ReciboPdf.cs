// Replacement of the TJ's MNI 2.2.2 service for this machine: writes the delivery receipt as a plain PDF (A4,
// Helvetica, WinAnsi), one text line after another, 60 lines a page.
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace TJService
{
    static class ReciboPdf
    {
        static readonly Encoding Latin1 = Encoding.GetEncoding(28591);

        public static byte[] Gerar(IList<string> linhas)
        {
            var paginas = linhas.Select((l, i) => new { l, i }).GroupBy(x => x.i / 60, x => x.l).Select(g => g.ToList()).ToList();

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

        // Characters outside Latin-1 become "?", control characters spaces; backslash and parentheses are escaped.
        static string Escapar(string s) =>
            new string(s.Select(c => c > 255 ? '?' : c < ' ' ? ' ' : c).ToArray()).Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)");
    }
}
