/*
 * Wraps an XmlDocument with a movable cursor node. The constructor either loads a file or, when
 * there is no path or loading fails, starts an empty document holding only an XML declaration. Ler
 * reads text relative to the cursor, Selecionar moves the cursor by an XPath evaluated from the
 * document root, and Adicionar appends child elements without moving it. Callers build nested
 * trees by assigning Atual to the node Adicionar returns.
 */
using System;
using System.Xml;

namespace Torravo.Susinc
{
    internal class ArquivoXml
    {
        private XmlDocument _doc;
        private XmlNode _current;

        public XmlNode Atual
        {
            get { return _current; }
            set { _current = value; }
        }

        public ArquivoXml()
            : this(null)
        {
        }

        public ArquivoXml(string caminho)
        {
            var carregou = false;
            _doc = new XmlDocument();
            // A null resolver stops Load from fetching external DTDs or entities referenced by the
            // file.
            _doc.XmlResolver = null;
            if (!String.IsNullOrEmpty(caminho))
            {
                try
                {
                    _doc.Load(caminho);
                    carregou = true;
                }
                catch (Exception ex)
                {
                    Log.Print(ex.ToString());
                    // Clears whatever the failed Load left behind, so the fallback below starts
                    // from an empty tree.
                    _doc.RemoveAll();
                }
            }
            if (!carregou)
            {
                _doc.AppendChild(_doc.CreateXmlDeclaration("1.0", null, null));
            }
            // The cursor starts at the document node itself, so the first Adicionar creates the
            // root element.
            this._current = _doc;
        }

        public void Salvar(string caminho)
        {
            _doc.Save(caminho);
        }

        public string Ler(string xpath)
        {
            return Ler(xpath, null);
        }

        public string Ler(string xpath, string defvalue)
        {
            // Evaluated relative to the cursor, unlike Selecionar. A missing node yields defvalue,
            // which is null for the one-argument overload.
            var node = _current.SelectSingleNode(xpath);
            if (node != null)
            {
                return node.InnerText;
            }
            return defvalue;
        }

        public XmlNode Selecionar(string xpath)
        {
            // When nothing matches, the cursor stays put and the previous node is returned. A
            // caller cannot tell a miss from a hit by the return value alone.
            var node = _doc.SelectSingleNode(xpath);
            if (node != null)
            {
                _current = node;
            }
            return _current;
        }

        public XmlNode Adicionar(string nome)
        {
            return Adicionar(_current, nome, null);
        }

        public XmlNode Adicionar(string nome, string valor)
        {
            return Adicionar(_current, nome, valor);
        }

        public XmlNode Adicionar(XmlNode parent, string nome)
        {
            return Adicionar(parent, nome, null);
        }

        public XmlNode Adicionar(XmlNode parent, string nome, string valor)
        {
            // A null valor leaves the element with no text node. An empty string instead sets
            // empty text.
            var node = _doc.CreateElement(nome);
            if (valor != null)
            {
                node.InnerText = valor;
            }
            parent.AppendChild(node);
            return node;
        }
    }
}
