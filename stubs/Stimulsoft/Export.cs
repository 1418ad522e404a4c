// Stand-in for Stimulsoft.Report.Export (Stimulsoft Reports.Net is not served): export settings and plain PDF and CSV writers of the rendered pages.
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using Stimulsoft.Report;

namespace Stimulsoft.Report.Export
{
    public class StiExportSettings
    {
    }

    public class StiPdfExportSettings : StiExportSettings
    {
        /// <summary>Accepted; the plain writer below does not add the PDF/A metadata.</summary>
        public bool PdfACompliance { get; set; }
    }

    /// <summary>A minimal PDF 1.4: one page object per rendered page, texts in Helvetica (WinAnsi), no images or lines.</summary>
    internal static class PdfWriter
    {
        private static readonly Encoding Ansi = Encoding.GetEncoding(1252);

        public static void Write(List<RenderedPage> pages, Stream stream)
        {
            var objects = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" + string.Join(" ", pages.Select((p, i) => (5 + 2 * i) + " 0 R")) + "] /Count " + pages.Count + " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica-Bold /Encoding /WinAnsiEncoding >>"
            };

            foreach (var page in pages)
            {
                var k = page.PointsPerUnit;
                var height = page.Height * k;
                var content = new StringBuilder();
                foreach (var item in page.Items.Where(t => t.Text.Length > 0))
                {
                    var size = item.Size;
                    // The text width is estimated as half the font size per character, so centred
                    // and right-aligned texts land only roughly; Stimulsoft measures the text with
                    // the component's font.
                    var textWidth = item.Text.Length * size * 0.5;
                    var x = item.X * k;
                    if (item.Align == "Center") x += (item.Width * k - textWidth) / 2;
                    else if (item.Align == "Right") x += item.Width * k - textWidth;
                    var y = height - item.Y * k - size * 0.9;
                    content.AppendFormat(CultureInfo.InvariantCulture, "BT /{0} {1:0.##} Tf {2:0.###} {3:0.###} {4:0.###} rg 1 0 0 1 {5:0.##} {6:0.##} Tm ({7}) Tj ET\n",
                        item.Bold ? "F2" : "F1", size, item.Color.R / 255.0, item.Color.G / 255.0, item.Color.B / 255.0, x, y, Escape(item.Text));
                }

                objects.Add(string.Format(CultureInfo.InvariantCulture,
                    "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Resources << /Font << /F1 3 0 R /F2 4 0 R >> >> /Contents {2} 0 R >>",
                    page.Width * k, height, objects.Count + 2));
                var bytes = Ansi.GetByteCount(content.ToString());
                objects.Add("<< /Length " + bytes + " >>\nstream\n" + content + "endstream");
            }

            var output = new MemoryStream();
            var offsets = new List<long>();
            Append(output, "%PDF-1.4\n");
            for (var i = 0; i < objects.Count; i++)
            {
                offsets.Add(output.Length);
                Append(output, (i + 1) + " 0 obj\n" + objects[i] + "\nendobj\n");
            }

            var xref = output.Length;
            var trailer = new StringBuilder("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var offset in offsets)
                trailer.Append(offset.ToString("0000000000") + " 00000 n \n");
            trailer.Append("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            Append(output, trailer.ToString());
            output.WriteTo(stream);
        }

        private static string Escape(string text)
        {
            var result = new StringBuilder();
            foreach (var c in text)
            {
                if (c == '\\' || c == '(' || c == ')') result.Append('\\').Append(c);
                else if (c < ' ') result.Append(' ');
                else result.Append(c);
            }
            return result.ToString();
        }

        private static void Append(Stream stream, string text)
        {
            var bytes = Ansi.GetBytes(text);
            stream.Write(bytes, 0, bytes.Length);
        }
    }

    /// <summary>One line per printed band, its texts left to right, separated by ';'.</summary>
    internal static class CsvWriter
    {
        public static void Write(List<RenderedPage> pages, Stream stream)
        {
            using (var writer = new StreamWriter(stream, new UTF8Encoding(true)))
            {
                foreach (var line in pages.SelectMany(p => p.Items).Where(t => t.Line > 0).GroupBy(t => t.Line).OrderBy(g => g.Key))
                    writer.WriteLine(string.Join(";", line.OrderBy(t => t.X).Select(t => Quote(t.Text))));
            }
        }

        private static string Quote(string text)
        {
            return text.IndexOfAny(new[] { ';', '"', '\r', '\n' }) < 0 ? text : "\"" + text.Replace("\"", "\"\"") + "\"";
        }
    }
}
