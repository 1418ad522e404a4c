// Stand-in for Stimulsoft's StiReport (Stimulsoft Reports.Net is not served): loads and saves the .mrt definition (a plain subset of its XML),
// fills the data sources through their real connections and renders bands and texts into pages that ExportDocument writes out.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using System.Xml.Linq;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Export;

namespace Stimulsoft.Report
{
    public enum StiExportFormat { None, Pdf, Csv, Word2007, Excel2007 }

    public class StiReport : IDisposable
    {
        private const string TotalPageCountMark = "\u0001TotalPageCount\u0001";
        private readonly Dictionary<string, DataSet> _registeredData = new Dictionary<string, DataSet>(StringComparer.OrdinalIgnoreCase);
        private Dictionary<string, DataTable> _tables;
        private Dictionary<string, DataRow> _rows;
        private int _pageNumber;
        private int _line;

        public StiReport()
        {
            Dictionary = new StiDictionary();
            Pages = new StiPagesCollection { new StiPage() };
            ReportName = "Report";
            ReportUnit = "Centimeters";
        }

        public string ReportName { get; set; }
        public string ReportAlias { get; set; }
        public string ReportFile { get; set; }
        internal string ReportUnit { get; set; }
        public StiDictionary Dictionary { get; private set; }
        public StiPagesCollection Pages { get; private set; }

        /// <summary>The stand-in interprets the definition: there is no generated code to compile.</summary>
        public bool NeedsCompiling { get { return false; } }

        internal List<RenderedPage> RenderedPages { get; private set; }

        public event EventHandler BeginRender;
        public event EventHandler Rendering;
        public event EventHandler EndRender;

        /// <summary>
        /// Empty in this stub, whereas Stimulsoft's Compile builds the report's generated C# code
        /// into an assembly.
        /// </summary>
        public void Compile()
        {
        }

        /// <summary>
        /// Writes the same XML definition that SaveToString produces, not the C# class source that
        /// Stimulsoft writes to this path.
        /// </summary>
        public void SaveReportSourceCode(string path)
        {
            File.WriteAllText(path, SaveToString(), Encoding.UTF8);
        }

        public void Dispose()
        {
            RenderedPages = null;
        }

        public void RegData(string name, DataSet data)
        {
            _registeredData[name] = data;
        }

        /// <summary>
        /// Business objects: a table, or an object or list of objects that become the rows of a table named name
        /// (a column for each public property).
        /// </summary>
        public void RegData(string name, object data)
        {
            var dataSet = data as DataSet;
            if (dataSet == null)
            {
                var table = data as DataTable;
                table = table == null ? TableOf(name, data) : table.Copy();
                dataSet = new DataSet(name);
                dataSet.Tables.Add(table);
            }
            _registeredData[name] = dataSet;
        }

        private static DataTable TableOf(string name, object data)
        {
            var items = data is System.Collections.IEnumerable && !(data is string)
                ? ((System.Collections.IEnumerable)data).Cast<object>().ToList() : new List<object> { data };
            var table = new DataTable(name);
            var first = items.FirstOrDefault(i => i != null);
            if (first == null) return table;
            var properties = first.GetType().GetProperties().Where(p => p.CanRead && p.GetIndexParameters().Length == 0).ToList();
            foreach (var property in properties)
                table.Columns.Add(property.Name, Nullable.GetUnderlyingType(property.PropertyType) ?? property.PropertyType);
            foreach (var item in items.Where(i => i != null))
                table.Rows.Add(properties.Select(p => p.GetValue(item, null) ?? DBNull.Value).ToArray());
            return table;
        }

        /// <summary>The data sources of the report's dictionary.</summary>
        public StiDataSourcesCollection DataSources
        {
            get { return new StiDataSourcesCollection(Dictionary.DataSources); }
        }

        #region Load and save

        public void Load(string path)
        {
            Load(File.ReadAllBytes(path));
            ReportFile = path;
        }

        public void Load(byte[] bytes)
        {
            XElement root;
            using (var stream = new MemoryStream(bytes))
                root = XDocument.Load(stream).Root;
            if (root == null || root.Name.LocalName != "StiSerializer")
                throw new InvalidDataException("O arquivo não contém a definição de um relatório.");

            Dictionary = new StiDictionary();
            Pages = new StiPagesCollection();
            RenderedPages = null;
            ReportName = Prop(root, "ReportName") ?? "Report";
            ReportAlias = Prop(root, "ReportAlias");
            ReportUnit = Prop(root, "ReportUnit") ?? "Centimeters";

            var dictionary = root.Element("Dictionary");
            if (dictionary != null)
            {
                foreach (var item in List(dictionary, "Databases"))
                {
                    var type = (string)item.Attribute("type") ?? string.Empty;
                    var name = Prop(item, "Name") ?? XmlConvert.DecodeName(item.Name.LocalName);
                    // Only XML and SQL databases are kept; any other database type is skipped, so
                    // it is also missing from SaveToString's output, whereas Stimulsoft loads and
                    // saves every kind.
                    if (type.EndsWith("StiXmlDatabase"))
                        Dictionary.Databases.Add(new StiXmlDatabase(name, Prop(item, "PathSchema"), Prop(item, "PathData")) { Alias = Prop(item, "Alias") ?? name });
                    else if (type.EndsWith("SqlDatabase"))
                        Dictionary.Databases.Add(new StiSqlDatabase(name, Prop(item, "ConnectionString")) { Alias = Prop(item, "Alias") ?? name });
                }

                foreach (var item in List(dictionary, "DataSources"))
                {
                    var name = Prop(item, "Name") ?? XmlConvert.DecodeName(item.Name.LocalName);
                    Dictionary.DataSources.Add(new StiDataSource
                    {
                        Kind = ((string)item.Attribute("type") ?? "StiDataTableSource").Split('.').Last(),
                        Name = name,
                        Alias = Prop(item, "Alias") ?? name,
                        NameInSource = Prop(item, "NameInSource"),
                        SqlCommand = Prop(item, "SqlCommand")
                    });
                }

                foreach (var item in List(dictionary, "Variables"))
                    Dictionary.Variables.Add(ParseVariable(item.Value));
            }

            foreach (var item in List(root, "Pages"))
            {
                var page = (StiPage)ParseComponent(item, null, null);
                Pages.Add(page);
            }
        }

        public string SaveToString()
        {
            var dictionary = new XElement("Dictionary", new XAttribute("type", "Dictionary"),
                ListElement("Databases", Dictionary.Databases.Items.Select(d => new XElement(XmlConvert.EncodeLocalName(d.Name),
                    new XAttribute("type", d.GetType().FullName),
                    new XElement("Alias", d.Alias),
                    d is StiSqlDatabase ? new XElement("ConnectionString", ((StiSqlDatabase)d).ConnectionString) : null,
                    new XElement("Name", d.Name),
                    d is StiXmlDatabase ? new XElement("PathData", ((StiXmlDatabase)d).PathData) : null,
                    d is StiXmlDatabase ? new XElement("PathSchema", ((StiXmlDatabase)d).PathSchema) : null))),
                ListElement("DataSources", Dictionary.DataSources.Select(s => new XElement(XmlConvert.EncodeLocalName(s.Name),
                    new XAttribute("type", "Stimulsoft.Report.Dictionary." + s.Kind),
                    new XElement("Alias", s.Alias),
                    new XElement("Name", s.Name),
                    new XElement("NameInSource", s.NameInSource),
                    s.SqlCommand != null ? new XElement("SqlCommand", s.SqlCommand) : null))),
                ListElement("Variables", Dictionary.Variables.Cast<StiVariable>().Select(v => new XElement("value", string.Join(",",
                    new[] { v.Category, v.Name, v.Alias, v.Description, v.Type.FullName, v.Value, "False", "False", v.RequestFromUser.ToString(), "False" }
                    .Select(p => XmlConvert.EncodeName(p ?? string.Empty)))))));

            var root = new XElement("StiSerializer", new XAttribute("version", "1.02"), new XAttribute("type", "Net"), new XAttribute("application", "StiReport"),
                dictionary,
                ListElement("Pages", Pages.Select(SaveComponent)),
                new XElement("ReportAlias", ReportAlias ?? ReportName),
                new XElement("ReportName", ReportName),
                new XElement("ReportUnit", ReportUnit));

            return new XDeclaration("1.0", "utf-8", "yes") + Environment.NewLine + root;
        }

        private static string Prop(XElement element, string name)
        {
            var child = element.Element(name);
            return child == null ? null : child.Value;
        }

        private static IEnumerable<XElement> List(XElement element, string name)
        {
            var list = element.Element(name);
            return list == null ? Enumerable.Empty<XElement>() : list.Elements();
        }

        private static XElement ListElement(string name, IEnumerable<XElement> items)
        {
            var list = items.ToList();
            return new XElement(name, new XAttribute("isList", "true"), new XAttribute("count", list.Count), list);
        }

        /// <summary>
        /// Stimulsoft writes a variable as "Category,Name,Alias,Description,Type,Value,ReadOnly,Function,RequestFromUser,..."
        /// (older files: "Category,Name,Alias,Type,Value,ReadOnly,Function"), each part name-encoded (_x002C_ for a comma).
        /// </summary>
        private static StiVariable ParseVariable(string text)
        {
            // The ReadOnly and Function parts are read past and saved back as False, so a
            // read-only variable loses that flag on a load and save round trip, whereas Stimulsoft
            // keeps both flags.
            var parts = text.Split(',').Select(XmlConvert.DecodeName).ToArray();
            var newLayout = parts.Length >= 9;
            var typeName = parts[newLayout ? 4 : 3];
            return new StiVariable(parts[0], parts[1], parts[2], newLayout ? parts[3] : string.Empty, ResolveType(typeName),
                parts[newLayout ? 5 : 4], newLayout && string.Equals(parts[8], "True", StringComparison.OrdinalIgnoreCase));
        }

        private static Type ResolveType(string name)
        {
            return Type.GetType(name) ?? typeof(StiReport).Assembly.GetType(name) ?? typeof(Image).Assembly.GetType(name) ?? typeof(string);
        }

        private StiComponent ParseComponent(XElement element, StiPage page, StiComponent parent)
        {
            // Only Page, Text and PageFooterBand get their own classes here; every other kind
            // becomes a plain StiComponent that keeps just its kind, name, rectangle, data source
            // and children, unlike Stimulsoft, which builds the real component type.
            var kind = ((string)element.Attribute("type") ?? "Component").Split('.').Last();
            if (kind.StartsWith("Sti")) kind = kind.Substring(3);

            StiComponent component;
            switch (kind)
            {
                case "Page":
                    var newPage = new StiPage();
                    newPage.PageWidth = Number(Prop(element, "PageWidth"), newPage.PageWidth);
                    newPage.PageHeight = Number(Prop(element, "PageHeight"), newPage.PageHeight);
                    var margins = Numbers(Prop(element, "Margins"));
                    if (margins.Length == 4) newPage.Margins = new StiMargins(margins[0], margins[1], margins[2], margins[3]);
                    component = page = newPage;
                    break;
                case "Text":
                    var text = new StiText();
                    text.Text.Value = Prop(element, "Text") ?? string.Empty;
                    text.HorAlignment = Prop(element, "HorAlignment");
                    var font = (Prop(element, "Font") ?? string.Empty).Split(',');
                    if (font.Length >= 2)
                        text.Font = new Font(font[0], (float)Number(font[1], 8),
                            (font.Length > 2 && font[2].Contains("Bold") ? FontStyle.Bold : FontStyle.Regular) | (font.Length > 2 && font[2].Contains("Italic") ? FontStyle.Italic : FontStyle.Regular));
                    component = text;
                    break;
                case "PageFooterBand":
                    component = new StiPageFooterBand();
                    break;
                default:
                    component = new StiComponent(kind);
                    break;
            }

            component.Name = Prop(element, "Name") ?? XmlConvert.DecodeName(element.Name.LocalName);
            component.Enabled = !string.Equals(Prop(element, "Enabled"), "False", StringComparison.OrdinalIgnoreCase);
            component.DataSourceName = Prop(element, "DataSourceName");
            var rect = Numbers(Prop(element, "ClientRectangle"));
            if (rect.Length == 4) component.ClientRectangle = new RectangleD(rect[0], rect[1], rect[2], rect[3]);
            component.Page = page;
            component.Parent = parent;
            foreach (var child in List(element, "Components"))
                component.Components.Add(ParseComponent(child, page, component));
            return component;
        }

        private static XElement SaveComponent(StiComponent component)
        {
            // Only the properties written below survive a save: the italic style, the text brush
            // and all other component settings are dropped, whereas Stimulsoft serializes them
            // too.
            var r = component.ClientRectangle;
            var page = component as StiPage;
            var text = component as StiText;
            return new XElement(XmlConvert.EncodeLocalName(component.Name ?? component.Kind),
                new XAttribute("type", component.Kind),
                page == null ? new XElement("ClientRectangle", string.Join(",", new[] { r.X, r.Y, r.Width, r.Height }.Select(Format))) : null,
                ListElement("Components", component.Components.Select(SaveComponent)),
                component.DataSourceName != null ? new XElement("DataSourceName", component.DataSourceName) : null,
                component.Enabled ? null : new XElement("Enabled", "False"),
                text != null ? new XElement("Font", text.Font.Name + "," + Format(text.Font.Size) + (text.Font.Bold ? ",Bold" : string.Empty)) : null,
                text != null && text.HorAlignment != null ? new XElement("HorAlignment", text.HorAlignment) : null,
                page != null ? new XElement("Margins", string.Join(",", new[] { page.Margins.Left, page.Margins.Right, page.Margins.Top, page.Margins.Bottom }.Select(Format))) : null,
                new XElement("Name", component.Name),
                page != null ? new XElement("PageHeight", Format(page.PageHeight)) : null,
                page != null ? new XElement("PageWidth", Format(page.PageWidth)) : null,
                text != null ? new XElement("Text", text.Text.Value) : null);
        }

        private static string Format(double value)
        {
            return value.ToString(CultureInfo.InvariantCulture);
        }

        private static double Number(string text, double defaultValue)
        {
            double value;
            return double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out value) ? value : defaultValue;
        }

        private static double[] Numbers(string text)
        {
            return string.IsNullOrEmpty(text) ? new double[0] : text.Split(',').Select(t => Number(t, 0)).ToArray();
        }

        #endregion

        #region Render

        /// <summary>
        /// Bands are laid out in their design order: page headers and footers on every page, the report title once,
        /// a data band once per row of its data source, any other band once; texts directly on a page go on every page.
        /// </summary>
        public void Render(bool showProgress)
        {
            // showProgress is ignored in this stub, whereas Stimulsoft shows a progress window
            // while rendering when it is true.
            BeginRender?.Invoke(this, EventArgs.Empty);
            try
            {
                _tables = new Dictionary<string, DataTable>(StringComparer.OrdinalIgnoreCase);
                _rows = new Dictionary<string, DataRow>(StringComparer.OrdinalIgnoreCase);
                _pageNumber = 0;
                _line = 0;
                var pages = new List<RenderedPage>();

                foreach (var page in Pages.Where(p => p.Enabled))
                    RenderPage(page, pages);

                foreach (var item in pages.SelectMany(p => p.Items))
                    item.Text = item.Text.Replace(TotalPageCountMark, pages.Count.ToString());
                RenderedPages = pages;
            }
            finally
            {
                EndRender?.Invoke(this, EventArgs.Empty);
            }
        }

        private void RenderPage(StiPage page, List<RenderedPage> pages)
        {
            var components = page.Components.Where(c => c.Enabled).OrderBy(c => c.ClientRectangle.Y).ToList();
            var pageHeaders = components.Where(c => c.Kind == "PageHeaderBand").ToList();
            var pageFooters = components.Where(c => c.Kind == "PageFooterBand").ToList();
            var loose = components.Where(c => !c.Kind.EndsWith("Band")).ToList();
            var footerHeight = pageFooters.Sum(c => c.Height);
            RenderedPage current = null;
            double y = 0;

            Action closePage = () =>
            {
                var fy = page.Height - footerHeight;
                foreach (var footer in pageFooters) { PlaceBand(current, page, footer, fy); fy += footer.Height; }
            };
            Action newPage = () =>
            {
                if (current != null) closePage();
                _pageNumber++;
                current = new RenderedPage { Width = page.PageWidth, Height = page.PageHeight, Unit = ReportUnit };
                pages.Add(current);
                Rendering?.Invoke(this, EventArgs.Empty);
                y = 0;
                foreach (var component in loose) PlaceTexts(current, page, component, 0, 0, false);
                foreach (var header in pageHeaders) { PlaceBand(current, page, header, y); y += header.Height; }
            };
            Action<StiComponent> print = band =>
            {
                if (y + band.Height > page.Height - footerHeight && y > 0) newPage();
                PlaceBand(current, page, band, y);
                y += band.Height;
            };

            newPage();
            foreach (var band in components.Where(c => c.Kind.EndsWith("Band") && c.Kind != "PageHeaderBand" && c.Kind != "PageFooterBand"))
            {
                if (band.Kind == "DataBand" && !string.IsNullOrEmpty(band.DataSourceName))
                {
                    var table = GetTable(band.DataSourceName);
                    if (table == null)
                        throw new InvalidOperationException("Fonte de dados \"" + band.DataSourceName + "\" não encontrada.");
                    foreach (DataRow row in table.Rows)
                    {
                        _rows[band.DataSourceName] = row;
                        print(band);
                    }
                    _rows.Remove(band.DataSourceName);
                }
                else
                    print(band);
            }
            closePage();
        }

        private void PlaceBand(RenderedPage target, StiPage page, StiComponent band, double y)
        {
            _line++;
            foreach (var component in band.Components.Where(c => c.Enabled))
                PlaceTexts(target, page, component, 0, y, true);
        }

        private void PlaceTexts(RenderedPage target, StiPage page, StiComponent component, double x, double y, bool inBand)
        {
            var r = component.ClientRectangle;
            var text = component as StiText;
            if (text != null)
            {
                var brush = text.TextBrush as StiSolidBrush;
                target.Items.Add(new RenderedText
                {
                    X = page.Margins.Left + x + r.X,
                    Y = page.Margins.Top + y + r.Y,
                    Width = r.Width,
                    Height = r.Height,
                    Text = Evaluate(text.Text.Value),
                    Size = text.Font.Size,
                    Bold = text.Font.Bold,
                    Color = brush == null ? Color.Black : brush.Color,
                    Align = text.HorAlignment,
                    Line = inBand ? _line : 0
                });
            }
            foreach (var child in component.Components.Where(c => c.Enabled))
                PlaceTexts(target, page, child, x + r.X, y + r.Y, inBand);
        }

        internal DataTable GetTable(string name)
        {
            DataTable table;
            if (_tables.TryGetValue(name, out table)) return table;
            var source = Dictionary.DataSources.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase)
                                                                   || string.Equals(s.Alias, name, StringComparison.OrdinalIgnoreCase));
            table = source != null ? source.Fill(this) : FindRegisteredTable(name);
            if (table != null) _tables[name] = table;
            return table;
        }

        /// <summary>"Data.Table" names a table of the data registered as "Data"; a bare name is looked up in every registered data set.</summary>
        internal DataTable FindRegisteredTable(string name)
        {
            if (string.IsNullOrEmpty(name)) return null;
            var dot = name.IndexOf('.');
            DataSet data;
            if (dot > 0 && _registeredData.TryGetValue(name.Substring(0, dot), out data))
                return data.Tables[name.Substring(dot + 1)];
            return _registeredData.Values.Select(d => d.Tables[name]).FirstOrDefault(t => t != null);
        }

        /// <summary>
        /// Replaces each {expression}: a variable, DataSource.Column, PageNumber, TotalPageCount, PageNofM, Line, Today, Time,
        /// ReportName or ReportAlias. Any other expression (C# code, which the stand-in does not compile) stays as written.
        /// </summary>
        internal string Evaluate(string text)
        {
            if (string.IsNullOrEmpty(text)) return string.Empty;
            return Regex.Replace(text, @"\{([^{}]*)\}", m => Resolve(m.Groups[1].Value.Trim()) ?? m.Value);
        }

        private string Resolve(string expression)
        {
            var variable = Dictionary.Variables[expression];
            if (variable != null) return variable.Value;

            switch (expression)
            {
                case "PageNumber": return _pageNumber.ToString();
                case "TotalPageCount": return TotalPageCountMark;
                // The wording is fixed Portuguese text here, whereas Stimulsoft takes this phrase
                // from its loaded localization.
                case "PageNofM": return string.Format("Página {0} de {1}", _pageNumber, TotalPageCountMark);
                // Counts every band placed since Render began, page headers and footers included,
                // whereas Stimulsoft's Line is the number of the current row within its data band.
                case "Line": return _line.ToString();
                case "Today": return DateTime.Today.ToString("d", CultureInfo.CurrentCulture);
                case "Time": return DateTime.Now.ToString("g", CultureInfo.CurrentCulture);
                case "ReportName": return ReportName;
                case "ReportAlias": return ReportAlias ?? ReportName;
            }

            var dot = expression.IndexOf('.');
            if (dot <= 0 || _tables == null) return null;
            var sourceName = expression.Substring(0, dot);
            var column = expression.Substring(dot + 1);
            var table = GetTable(sourceName);
            if (table == null || !table.Columns.Contains(column)) return null;

            DataRow row;
            if (!_rows.TryGetValue(sourceName, out row))
                row = table.Rows.Count > 0 ? table.Rows[0] : null;
            var value = row == null ? null : row[column];
            if (value == null || value is DBNull) return string.Empty;
            if (value is DateTime)
                return ((DateTime)value).ToString(((DateTime)value).TimeOfDay == TimeSpan.Zero ? "d" : "g", CultureInfo.CurrentCulture);
            return value is IFormattable ? ((IFormattable)value).ToString(null, CultureInfo.CurrentCulture) : value.ToString();
        }

        #endregion

        #region Export

        public void ExportDocument(StiExportFormat format, string fileName)
        {
            ExportDocument(format, fileName, null);
        }

        /// <summary>
        /// settings is ignored in this stub, whereas Stimulsoft applies the given export settings.
        /// </summary>
        public void ExportDocument(StiExportFormat format, string fileName, StiExportSettings settings)
        {
            if (RenderedPages == null)
                Render(false);

            using (var stream = File.Create(fileName))
                Write(format, stream);
        }

        /// <summary>Writes into the stream, leaving it open (a CSV export closes it).</summary>
        public void ExportDocument(StiExportFormat format, Stream stream)
        {
            if (RenderedPages == null)
                Render(false);
            Write(format, stream);
        }

        private void Write(StiExportFormat format, Stream stream)
        {
            switch (format)
            {
                case StiExportFormat.Pdf:
                    PdfWriter.Write(RenderedPages, stream);
                    break;
                case StiExportFormat.Csv:
                    CsvWriter.Write(RenderedPages, stream);
                    break;
                // Word2007 and Excel2007 reach this branch and throw, whereas Stimulsoft exports
                // both formats.
                default:
                    throw new NotSupportedException("Formato de exportação não suportado: " + format);
            }
        }

        #endregion
    }

    internal class RenderedPage
    {
        public double Width { get; set; }
        public double Height { get; set; }
        public string Unit { get; set; }
        public List<RenderedText> Items { get; } = new List<RenderedText>();

        /// <summary>Points (1/72 inch) per unit of the report.</summary>
        public double PointsPerUnit
        {
            get
            {
                switch (Unit)
                {
                    case "Inches": return 72;
                    case "Millimeters": return 72 / 25.4;
                    case "HundredthsOfInch": return 0.72;
                    default: return 72 / 2.54;
                }
            }
        }
    }

    internal class RenderedText
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
        public string Text { get; set; }
        public float Size { get; set; }
        public bool Bold { get; set; }
        public Color Color { get; set; }
        public string Align { get; set; }
        public int Line { get; set; }
    }
}
