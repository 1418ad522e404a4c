// Stand-in for iTextSharp 5 (not served): the members with which 018's CertidaoDividaAtivaServico.GerarUnicoPDF merges
// the CDA PDFs: a page size for each output page (Document.SetPageSize, as the source page's size with rotation), the
// source page's /Rotate, and an empty Chunk that marks the first page of each source as a named destination (written
// as the catalog's /Names /Dests tree, as iText writes local destinations).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace iTextSharp.text
{
    public partial class Document
    {
        /// <summary>A4, as iText's default.</summary>
        public Document() : this(text.PageSize.A4)
        {
        }

        /// <summary>The size of the pages begun after this (the current page keeps its own).</summary>
        public bool SetPageSize(Rectangle pageSize)
        {
            PageSize = pageSize;
            return true;
        }

        /// <summary>Adds the chunk to the current page: its local destination names that page.</summary>
        public bool Add(Chunk element)
        {
            Writer.Mark(element.LocalDestination);
            return true;
        }
    }

    public class Chunk
    {
        internal string LocalDestination { get; private set; }

        public Chunk SetLocalDestination(string name)
        {
            LocalDestination = name;
            return this;
        }
    }
}

namespace iTextSharp.text.pdf
{
    public partial class PdfReader
    {
        /// <summary>The page's /Rotate (inherited from the page tree), as 0, 90, 180 or 270.</summary>
        public int GetPageRotation(int index)
        {
            var rotate = Page(index).Rotate;
            var degrees = rotate == null ? 0 : (int)double.Parse(rotate, CultureInfo.InvariantCulture) % 360;
            return degrees < 0 ? degrees + 360 : degrees;
        }

        /// <summary>The page's MediaBox, turned a quarter for each 90 degrees of its rotation.</summary>
        public Rectangle GetPageSizeWithRotation(int index)
        {
            var box = Page(index).MediaBox.Trim('[', ']', ' ').Split((char[])null, StringSplitOptions.RemoveEmptyEntries)
                .Select(v => float.Parse(v, CultureInfo.InvariantCulture)).ToArray();
            var rect = new Rectangle(Math.Min(box[0], box[2]), Math.Min(box[1], box[3]), Math.Max(box[0], box[2]), Math.Max(box[1], box[3]));
            for (var rotation = GetPageRotation(index); rotation > 0; rotation -= 90)
                rect = rect.Rotate();
            return rect;
        }
    }

    public partial class PdfWriter
    {
        private Rectangle _pageSize;
        private bool _pageUsed;
        private readonly List<KeyValuePair<string, int>> _destinations = new List<KeyValuePair<string, int>>();

        /// <summary>The current page holds an element; a name given points at the page (its index among the pages).</summary>
        internal void Mark(string destination)
        {
            _pageUsed = true;
            if (destination != null) _destinations.Add(new KeyValuePair<string, int>(destination, _pages.Count));
        }

        /// <summary>The catalog's /Names entry: the destinations sorted by name, each at the top left of its page.</summary>
        private string Names()
        {
            if (_destinations.Count == 0) return "";
            var names = new StringBuilder(" /Names << /Dests << /Names [");
            foreach (var destination in _destinations.OrderBy(d => d.Key, StringComparer.Ordinal))
            {
                var page = _pages[Math.Min(destination.Value, _pages.Count - 1)];
                names.AppendFormat(CultureInfo.InvariantCulture, " ({0}) [{1} 0 R /XYZ 0 {2} 0]",
                    destination.Key.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)"), page, PageTop(page));
            }
            return names.Append(" ] >> >>").ToString();
        }

        private string PageTop(int page)
        {
            var text = PdfSyntax.Latin1.GetString(_objects[page - 1]);
            var box = PdfSyntax.Entry(text, "MediaBox").Trim('[', ']').Split(' ');
            return box[3];
        }
    }
}
