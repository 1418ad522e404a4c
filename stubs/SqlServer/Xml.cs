// SQL Server stand-in: the xml type's value() and nodes() methods, evaluating their XPath over the stored XML text (System.Xml.XPath).
using System.Globalization;
using System.Text.Json;
using System.Text.RegularExpressions;
using System.Xml;
using System.Xml.XPath;
using Microsoft.Data.Sqlite;

namespace SqlServerStub;

static class Xml
{
    [ThreadStatic] static string t_lastText;
    [ThreadStatic] static XPathNavigator t_lastDoc;

    public static void Register(SqliteConnection c, Session s)
    {
        c.CreateFunction("t_xml_value", (string xml, string xpath, string type, long node) => Value(xml, xpath, SqlType.Parse(type), node != 0, s.DayFirst), false);
        c.CreateFunction("t_xml_nodes", (string xml, string xpath) => Nodes(xml, xpath), false);
    }

    /// <summary>The document (or, for a row of nodes(), its element) that an XPath starts from.</summary>
    static XPathNavigator Context(string xml, bool node)
    {
        if (!ReferenceEquals(xml, t_lastText) && xml != t_lastText)
        {
            try { t_lastDoc = new XPathDocument(new StringReader(xml)).CreateNavigator(); }
            catch (XmlException e) { throw new SqlError(9400, "XML parsing: " + e.Message); }
            t_lastText = xml;
        }
        var nav = t_lastDoc.Clone();
        if (node) nav.MoveToChild(XPathNodeType.Element);
        return nav;
    }

    static object Evaluate(XPathNavigator nav, string xpath)
    {
        try { return nav.Evaluate(xpath); }
        catch (XPathException e) { throw new SqlError(2370, "XQuery [value()]: " + e.Message); }
    }

    /// <summary>xml.value('xpath', 'type'): the first node's text (or the number or string the expression gives), converted to the SQL type.</summary>
    static object Value(string xml, string xpath, SqlType type, bool node, bool dayFirst)
    {
        if (xml == null) return null;
        string text;
        switch (Evaluate(Context(xml, node), xpath))
        {
            case XPathNodeIterator it: if (!it.MoveNext()) return null; text = it.Current.Value; break;
            case double d: if (double.IsNaN(d)) return null; return Values.ToSqlite(d, type);
            case bool b: text = b ? "true" : "false"; break;
            case var v: text = Convert.ToString(v, CultureInfo.InvariantCulture); break;
        }
        // An xs:dateTime with a time zone becomes UTC, as SQL Server converts it to datetime.
        if (type.IsDate && Regex.IsMatch(text.Trim(), @"^\d{4}-\d\d-\d\d(T[0-9:.]+)?(Z|[+-]\d\d:\d\d)$") && DateTimeOffset.TryParse(text.Trim(), CultureInfo.InvariantCulture, DateTimeStyles.None, out var dto))
            return Values.DateText(dto.UtcDateTime);
        return Functions.Convert(type, text, 0, "NVARCHAR(-1)", dayFirst);
    }

    /// <summary>A value stored as xml: it must be well-formed, and the XML declaration is not kept.</summary>
    public static string Store(string xml)
    {
        if (xml == null) return null;
        try { using var r = XmlReader.Create(new StringReader(xml), new XmlReaderSettings { ConformanceLevel = ConformanceLevel.Fragment, DtdProcessing = DtdProcessing.Ignore }); while (r.Read()) { } }
        catch (XmlException e) { throw new SqlError(9400, "XML parsing: " + e.Message); }
        return Regex.Replace(xml, @"^\s*<\?xml\s[^?]*\?>\s*", "");
    }

    /// <summary>xml.nodes('xpath'): the matching elements as a JSON array of their XML, for json_each to give one row each.</summary>
    static string Nodes(string xml, string xpath)
    {
        if (xml == null) return null;
        var list = new List<string>();
        if (Evaluate(Context(xml, false), xpath) is not XPathNodeIterator it) throw new SqlError(2370, "XQuery [nodes()]: the expression must give nodes.");
        while (it.MoveNext()) list.Add(it.Current.OuterXml);
        return JsonSerializer.Serialize(list);
    }
}
