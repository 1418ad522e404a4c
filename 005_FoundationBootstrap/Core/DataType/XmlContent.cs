/*
 * Keeps XML as raw text. Equals and GetHashCode compare that exact string, so two documents that
 * differ only in whitespace or attribute order are unequal.
 */
using System.Xml.Linq;

namespace Foundation.Core.DataType
{
    /// <summary>
    /// An XML document kept as its text; Document parses the text.
    /// </summary>
    public class XmlContent
    {
        public string Content { get; set; }

        public XDocument Document
        {
            // Parses again on every read and returns a new XDocument each time. Malformed text
            // throws XmlException here, not when Content is set.
            get { return string.IsNullOrEmpty(Content) ? null : XDocument.Parse(Content); }
        }

        public override bool Equals(object obj)
        {
            var other = obj as XmlContent;
            return other != null && string.Equals(Content, other.Content);
        }

        public override int GetHashCode()
        {
            return Content == null ? 0 : Content.GetHashCode();
        }

        public override string ToString()
        {
            return Content;
        }
    }
}
