// Stand-in for iTextSharp 5 (not served): the PdfReader, PdfStamper.CreateSignature, PdfSignatureAppearance and
// Rectangle members that the CertificateHelpers (015's AssinarPdf, 002's PDFSignature) call. The stamper keeps the
// document bytes; MakeSignature (pdf.security) writes them out. Merge.cs has the page-merging members.
using System;
using System.IO;

namespace iTextSharp.text
{
    public partial class Rectangle
    {
        /// <summary>
        /// Nothing here.
        /// </summary>
        public Rectangle(float llx, float lly, float urx, float ury)
        {
            Left = llx;
            Bottom = lly;
            Right = urx;
            Top = ury;
        }

        public float Left { get; private set; }
        public float Bottom { get; private set; }
        public float Right { get; private set; }
        public float Top { get; private set; }
    }
}

namespace iTextSharp.text.pdf
{
    public partial class PdfReader
    {
        /// <summary>
        /// Takes a copy of the document; like iText, refuses bytes that are not a PDF.
        /// </summary>
        public PdfReader(byte[] pdfIn)
        {
            // This stub only checks the header and keeps a copy of the bytes, while iText's
            // PdfReader parses the whole document structure when it is constructed.
            if (pdfIn == null || pdfIn.Length < 5 || System.Text.Encoding.ASCII.GetString(pdfIn, 0, 5) != "%PDF-")
                throw new IOException("PDF header signature not found.");
            Bytes = (byte[])pdfIn.Clone();
        }

        internal byte[] Bytes { get; private set; }
    }

    public class PdfStamper
    {
        private PdfStamper(PdfReader reader, Stream os, bool append)
        {
            SignatureAppearance = new PdfSignatureAppearance(reader, os, append);
        }

        public PdfSignatureAppearance SignatureAppearance { get; private set; }

        /// <summary>
        /// The pdfVersion and tempFile arguments are ignored here. In iText, a non-null tempFile
        /// makes the stamper buffer the signed output in a temporary file rather than in memory.
        /// </summary>
        public static PdfStamper CreateSignature(PdfReader reader, Stream os, char pdfVersion, string tempFile, bool append)
        {
            return new PdfStamper(reader, os, append);
        }

        public static PdfStamper CreateSignature(PdfReader reader, Stream os, char pdfVersion)
        {
            return new PdfStamper(reader, os, false);
        }
    }

    public class PdfSignatureAppearance
    {
        public enum RenderingMode
        {
            DESCRIPTION,
            NAME_AND_DESCRIPTION,
            GRAPHIC_AND_DESCRIPTION,
            GRAPHIC
        }

        internal PdfSignatureAppearance(PdfReader reader, Stream os, bool append)
        {
            Reader = reader;
            Output = os;
            Append = append;
        }

        internal PdfReader Reader { get; private set; }
        internal Stream Output { get; private set; }
        internal bool Append { get; private set; }

        public DateTime SignDate { get; set; }
        public string Reason { get; set; }
        public string Contact { get; set; }
        public string Location { get; set; }
        public RenderingMode SignatureRenderingMode { get; set; }

        public Rectangle Rect { get; private set; }
        public int Page { get; private set; }
        public string FieldName { get; private set; }

        public void SetVisibleSignature(Rectangle pageRect, int page, string fieldName)
        {
            Rect = pageRect;
            Page = page;
            FieldName = fieldName;
        }
    }
}
