/*
 * Declares the two connection kinds a report can use and the configuration contract: report
 * source, parameter text, permission flag, variable values and named connections.
 */
namespace Torravo.DevReport.Report
{
    public enum ConnectionType
    {
        SqlServer = 0,
        XmlDataSet = 1
    }

    public interface IReportConfiguration
    {
        string FileName { get; set; }
        string Parameters { get; set; }
        bool PermissionDenied { get; set; }
        byte[] ReportXML { get; set; }
        string ReportXMLString { get; set; }
        void SetVariable(string key, object value);
        void AddConnection(string name, string connectionString);
    }
}
