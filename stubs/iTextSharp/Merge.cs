// Stand-in for iTextSharp 5 (not served): the Document, PageSize, Utilities, PdfWriter, PdfReader(Stream),
// GetImportedPage and PdfContentByte.AddTemplate members with which 002's StimulsoftHelper merges PDFs page by page.
// The reader takes PDFs with plain objects (no object streams); each imported page becomes a form XObject of the new
// document, its content decoded (Flate) and its resources copied with the objects they name.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace iTextSharp.text
{
    public partial class Rectangle
    {
        public Rectangle(float urx, float ury) : this(0f, 0f, urx, ury)
        {
        }

        public float Width { get { return Right - Left; } }
        public float Height { get { return Top - Bottom; } }

        /// <summary>The same page turned a quarter: width and height swapped.</summary>
        public Rectangle Rotate()
        {
            return new Rectangle(Bottom, Left, Top, Right);
        }
    }

    public static class PageSize
    {
        public static readonly Rectangle A4 = new Rectangle(595f, 842f);
    }

    public static class Utilities
    {
        public static float MillimetersToPoints(float value)
        {
            return value / 25.4f * 72f;
        }
    }

    public partial class Document
    {
        public Document(Rectangle pageSize)
        {
            PageSize = pageSize;
        }

        public Rectangle PageSize { get; private set; }
        internal pdf.PdfWriter Writer { get; set; }

        /// <summary>
        /// Does nothing here: no byte reaches the output stream before Close, which writes the
        /// whole file at once, whereas the real Document.Open has its PdfWriter write the PDF
        /// header then.
        /// </summary>
        public void Open()
        {
        }

        /// <summary>Ends the current page; like iText, does nothing while the page is still empty.</summary>
        public bool NewPage()
        {
            // Writer is set only by PdfWriter.GetInstance and is not checked, so without a writer
            // this and Close throw NullReferenceException; the real Document then simply has no
            // listeners and does nothing.
            return Writer.NewPage();
        }

        public void Close()
        {
            Writer.Close();
        }
    }
}

namespace iTextSharp.text.pdf
{
    internal class PdfObject
    {
        public string Text { get; set; }
        public byte[] Stream { get; set; }
    }

    internal static class PdfSyntax
    {
        public static readonly Encoding Latin1 = Encoding.GetEncoding(28591);
        public static readonly Regex Reference = new Regex(@"(\d+)\s+(\d+)\s+R\b");

        public static string Entry(string dictionary, string key)
        {
            var match = Regex.Match(dictionary, "/" + key + @"(?![A-Za-z0-9])\s*(\d+\s+\d+\s+R\b|\[[^\]]*\]|<<|/[^\s/\[<>()]+|[-\d.]+)");
            if (!match.Success) return null;
            var value = match.Groups[1].Value;
            return value == "<<" ? Balanced(dictionary, match.Groups[1].Index) : value;
        }

        /// <summary>The dictionary starting at index, with its nested dictionaries and strings.</summary>
        public static string Balanced(string text, int index)
        {
            var depth = 0;
            for (var i = index; i < text.Length; i++)
            {
                if (text[i] == '(')
                {
                    for (var parens = 0; i < text.Length; i++)
                    {
                        if (text[i] == '\\') i++;
                        else if (text[i] == '(') parens++;
                        else if (text[i] == ')' && --parens == 0) break;
                    }
                }
                else if (text[i] == '<' && i + 1 < text.Length && text[i + 1] == '<')
                {
                    depth++;
                    i++;
                }
                else if (text[i] == '>' && i + 1 < text.Length && text[i + 1] == '>')
                {
                    i++;
                    if (--depth == 0) return text.Substring(index, i + 1 - index);
                }
            }
            throw new IOException("Dicionário PDF sem fim.");
        }

        public static int Number(string reference)
        {
            return int.Parse(Reference.Match(reference).Groups[1].Value, CultureInfo.InvariantCulture);
        }
    }

    public partial class PdfReader
    {
        private Dictionary<int, PdfObject> _objects;
        private List<PdfImportedPageSource> _pages;

        public PdfReader(Stream stream) : this(ReadAll(stream))
        {
        }

        /// <summary>
        /// Parsing waits for the first call here or to a page or object, so a file this stub cannot
        /// read fails at that call, not in the constructor as with the real PdfReader.
        /// </summary>
        public int NumberOfPages { get { Parse(); return _pages.Count; } }

        private static byte[] ReadAll(Stream stream)
        {
            var copy = new MemoryStream();
            stream.CopyTo(copy);
            return copy.ToArray();
        }

        internal PdfObject Object(int number)
        {
            Parse();
            PdfObject value;
            if (!_objects.TryGetValue(number, out value))
                throw new IOException("Objeto PDF " + number + " não encontrado.");
            return value;
        }

        internal PdfImportedPageSource Page(int pageNumber)
        {
            Parse();
            if (pageNumber < 1 || pageNumber > _pages.Count)
                throw new ArgumentException("Página inválida: " + pageNumber);
            return _pages[pageNumber - 1];
        }

        /// <summary>Reads the objects in file order (a later copy of an object replaces an earlier one), then the page tree.</summary>
        private void Parse()
        {
            if (_objects != null) return;
            // An encrypted file is read as if it were plain, while the real PdfReader decrypts it.
            var text = PdfSyntax.Latin1.GetString(Bytes);
            var objects = new Dictionary<int, PdfObject>();
            var position = 0;
            foreach (Match header in Regex.Matches(text, @"(?<![\d])(\d+)\s+(\d+)\s+obj\b"))
            {
                // A header inside the data of a stream already read is no object.
                if (header.Index < position) continue;
                var start = header.Index + header.Length;
                while (start < text.Length && char.IsWhiteSpace(text[start])) start++;
                var end = text.IndexOf("endobj", start, StringComparison.Ordinal);
                if (end < 0) continue;
                var item = new PdfObject();
                if (string.CompareOrdinal(text, start, "<<", 0, 2) == 0)
                {
                    item.Text = PdfSyntax.Balanced(text, start);
                    var after = start + item.Text.Length;
                    var stream = Regex.Match(text.Substring(after, Math.Min(32, text.Length - after)), @"^\s*stream\r?\n");
                    if (stream.Success)
                    {
                        var dataStart = after + stream.Length;
                        var length = LengthOf(text, item.Text);
                        item.Stream = new byte[length];
                        Array.Copy(Bytes, dataStart, item.Stream, 0, length);
                        end = text.IndexOf("endobj", dataStart + length, StringComparison.Ordinal);
                    }
                }
                else
                    item.Text = text.Substring(start, end - start).Trim();
                position = end;
                objects[int.Parse(header.Groups[1].Value, CultureInfo.InvariantCulture)] = item;
            }
            _objects = objects;

            var roots = Regex.Matches(text, @"/Root\s+(\d+\s+\d+\s+R)");
            if (roots.Count == 0 || objects.Values.Any(o => Regex.IsMatch(o.Text, @"/Type\s*/ObjStm\b")))
                throw new NotSupportedException("PDF com fluxos de objetos comprimidos não é lido pelo stand-in.");
            var catalog = Object(PdfSyntax.Number(roots[roots.Count - 1].Groups[1].Value));
            _pages = new List<PdfImportedPageSource>();
            AddPages(PdfSyntax.Entry(catalog.Text, "Pages"), null, null);
        }

        private int LengthOf(string text, string dictionary)
        {
            var length = PdfSyntax.Entry(dictionary, "Length");
            if (PdfSyntax.Reference.IsMatch(length))
            {
                var number = PdfSyntax.Number(length);
                length = Regex.Match(text, @"(?<![\d])" + number + @"\s+\d+\s+obj\s*(\d+)").Groups[1].Value;
            }
            return int.Parse(length, CultureInfo.InvariantCulture);
        }

        private void AddPages(string reference, string mediaBox, string resources, string rotate = null)
        {
            var node = Object(PdfSyntax.Number(reference)).Text;
            mediaBox = PdfSyntax.Entry(node, "MediaBox") ?? mediaBox;
            resources = PdfSyntax.Entry(node, "Resources") ?? resources;
            rotate = PdfSyntax.Entry(node, "Rotate") ?? rotate;
            if (Regex.IsMatch(node, @"/Type\s*/Pages\b"))
            {
                foreach (Match kid in PdfSyntax.Reference.Matches(PdfSyntax.Entry(node, "Kids")))
                    AddPages(kid.Value, mediaBox, resources, rotate);
                return;
            }
            _pages.Add(new PdfImportedPageSource { MediaBox = mediaBox ?? "[0 0 595 842]", Resources = resources ?? "<< >>", Contents = PdfSyntax.Entry(node, "Contents"), Rotate = rotate });
        }
    }

    internal class PdfImportedPageSource
    {
        public string MediaBox { get; set; }
        public string Resources { get; set; }
        public string Contents { get; set; }
        public string Rotate { get; set; }
    }

    public class PdfTemplate
    {
        internal int Number { get; set; }
    }

    public class PdfImportedPage : PdfTemplate
    {
    }

    public class PdfContentByte
    {
        private readonly PdfWriter _writer;

        internal PdfContentByte(PdfWriter writer)
        {
            _writer = writer;
        }

        /// <summary>Draws the template (an imported page) at x, y of the current page.</summary>
        public void AddTemplate(PdfTemplate template, float x, float y)
        {
            AddTemplate(template, 1f, 0f, 0f, 1f, x, y);
        }

        public void AddTemplate(PdfTemplate template, float a, float b, float c, float d, float e, float f)
        {
            _writer.Draw(template, new[] { a, b, c, d, e, f });
        }
    }

    public partial class PdfWriter
    {
        private readonly Document _document;
        private readonly Stream _output;
        private readonly List<byte[]> _objects = new List<byte[]> { null, null };
        private readonly List<int> _pages = new List<int>();
        private readonly Dictionary<PdfReader, Dictionary<int, int>> _copied = new Dictionary<PdfReader, Dictionary<int, int>>();
        private readonly StringBuilder _content = new StringBuilder();
        private readonly List<int> _xObjects = new List<int>();

        private PdfWriter(Document document, Stream output)
        {
            _document = document;
            _output = output;
            CloseStream = true;
            DirectContent = new PdfContentByte(this);
        }

        public bool CloseStream { get; set; }
        public PdfContentByte DirectContent { get; private set; }

        public static PdfWriter GetInstance(Document document, Stream os)
        {
            var writer = new PdfWriter(document, os);
            document.Writer = writer;
            return writer;
        }

        public PdfImportedPage GetImportedPage(PdfReader reader, int pageNumber)
        {
            var page = reader.Page(pageNumber);
            var content = new MemoryStream();
            var contents = page.Contents == null ? Enumerable.Empty<Match>() : PdfSyntax.Reference.Matches(page.Contents).Cast<Match>();
            foreach (Match reference in contents)
            {
                var data = Decode(reader.Object(PdfSyntax.Number(reference.Value)));
                content.Write(data, 0, data.Length);
                content.WriteByte((byte)'\n');
            }

            var resources = PdfSyntax.Reference.IsMatch(page.Resources) && !page.Resources.StartsWith("<<")
                ? reader.Object(PdfSyntax.Number(page.Resources)).Text : page.Resources;
            // The form's content is written uncompressed, with no /Filter, while iText compresses
            // the streams it creates by default.
            var form = string.Format(CultureInfo.InvariantCulture, "<< /Type /XObject /Subtype /Form /BBox {0} /Resources {1} /Length {2} >>",
                page.MediaBox, Renumber(reader, resources), content.Length);
            return new PdfImportedPage { Number = Add(Stream(form, content.ToArray())) };
        }

        /// <summary>Objects already copied from the reader are copied again for later pages.</summary>
        public void FreeReader(PdfReader reader)
        {
            _copied.Remove(reader);
        }

        internal void Draw(PdfTemplate template, float[] matrix)
        {
            if (!_xObjects.Contains(template.Number)) _xObjects.Add(template.Number);
            _content.AppendFormat(CultureInfo.InvariantCulture, "q {0} {1} {2} {3} {4} {5} cm /Xf{6} Do Q\n",
                matrix[0], matrix[1], matrix[2], matrix[3], matrix[4], matrix[5], template.Number);
        }

        internal bool NewPage()
        {
            var size = _pageSize ?? _document.PageSize;
            _pageSize = _document.PageSize;
            if (_content.Length == 0 && !_pageUsed) return false;
            _pageUsed = false;
            var content = PdfSyntax.Latin1.GetBytes(_content.ToString());
            var contents = Add(Stream("<< /Length " + content.Length + " >>", content));
            _pages.Add(Add(PdfSyntax.Latin1.GetBytes(string.Format(CultureInfo.InvariantCulture,
                "<< /Type /Page /Parent 2 0 R /MediaBox [{0} {1} {2} {3}] /Resources << /XObject << {4} >> >> /Contents {5} 0 R >>",
                size.Left, size.Bottom, size.Right, size.Top, string.Join(" ", _xObjects.Select(n => "/Xf" + n + " " + n + " 0 R")), contents))));
            _content.Clear();
            _xObjects.Clear();
            return true;
        }

        internal void Close()
        {
            NewPage();
            if (_pages.Count == 0)
                throw new IOException("The document has no pages.");
            _objects[0] = PdfSyntax.Latin1.GetBytes("<< /Type /Catalog /Pages 2 0 R" + Names() + " >>");
            _objects[1] = PdfSyntax.Latin1.GetBytes("<< /Type /Pages /Kids [" + string.Join(" ", _pages.Select(n => n + " 0 R")) + "] /Count " + _pages.Count + " >>");

            var output = new MemoryStream();
            var offsets = new List<long>();
            // iText follows the header with a comment line of high bytes that marks the file as
            // binary; this stub writes the header alone.
            Write(output, "%PDF-1.4\n");
            for (var i = 0; i < _objects.Count; i++)
            {
                offsets.Add(output.Length);
                Write(output, (i + 1) + " 0 obj\n");
                output.Write(_objects[i], 0, _objects[i].Length);
                Write(output, "\nendobj\n");
            }
            var xref = output.Length;
            var trailer = new StringBuilder("xref\n0 " + (_objects.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var offset in offsets)
                trailer.Append(offset.ToString("0000000000") + " 00000 n \n");
            // Only /Size and /Root are written, while the real PdfWriter also writes an /Info
            // dictionary and an /ID.
            trailer.Append("trailer\n<< /Size " + (_objects.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            Write(output, trailer.ToString());
            output.WriteTo(_output);
            _output.Flush();
            if (CloseStream) _output.Close();
        }

        private int Add(byte[] value)
        {
            _objects.Add(value);
            return _objects.Count;
        }

        /// <summary>Copies the objects that the text names (and theirs in turn), giving their new numbers.</summary>
        private string Renumber(PdfReader reader, string text)
        {
            Dictionary<int, int> copied;
            if (!_copied.TryGetValue(reader, out copied)) _copied[reader] = copied = new Dictionary<int, int>();
            return PdfSyntax.Reference.Replace(text, m =>
            {
                var old = int.Parse(m.Groups[1].Value, CultureInfo.InvariantCulture);
                int number;
                if (!copied.TryGetValue(old, out number))
                {
                    number = Add(null);
                    copied[old] = number;
                    var source = reader.Object(old);
                    var dictionary = Renumber(reader, source.Text);
                    _objects[number - 1] = source.Stream == null ? PdfSyntax.Latin1.GetBytes(dictionary) : Stream(dictionary, source.Stream);
                }
                return number + " 0 R";
            });
        }

        private static byte[] Stream(string dictionary, byte[] data)
        {
            var result = new MemoryStream();
            Write(result, dictionary + "\nstream\n");
            result.Write(data, 0, data.Length);
            Write(result, "\nendstream");
            return result.ToArray();
        }

        private static byte[] Decode(PdfObject content)
        {
            var filter = PdfSyntax.Entry(content.Text, "Filter");
            if (filter == null) return content.Stream;
            // Any filter but a lone FlateDecode throws NotSupportedException, and DecodeParms is
            // not read, while the real reader decodes every standard filter and applies
            // predictors.
            if (!filter.Contains("FlateDecode") || filter.StartsWith("[") && Regex.Matches(filter, "/").Count > 1)
                throw new NotSupportedException("Filtro PDF não lido pelo stand-in: " + filter);
            using (var input = new MemoryStream(content.Stream, 2, content.Stream.Length - 2))
            using (var inflater = new DeflateStream(input, CompressionMode.Decompress))
            {
                var output = new MemoryStream();
                inflater.CopyTo(output);
                return output.ToArray();
            }
        }

        private static void Write(Stream stream, string text)
        {
            var bytes = PdfSyntax.Latin1.GetBytes(text);
            stream.Write(bytes, 0, bytes.Length);
        }
    }
}
