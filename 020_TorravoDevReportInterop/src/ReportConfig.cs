/*
 * Exposes a ReportConfiguration to COM clients by wrapping one instance made in the constructor
 * and forwarding every property and method to it. The client sets the file name, parameters,
 * report XML, variables and connections here. ReportService then takes the wrapped instance
 * through Config and hands it to CustomReport, so rendering and editing see exactly what was set
 * on this object.
 */
using System.Runtime.InteropServices;
using Torravo.DevReport.Report;

namespace Torravo.DevReport.Interop
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ProgId("Torravo.DevReport.Interop.ReportConfig")]
    [Guid("6C063358-370D-42FB-9D3F-07A5B37B00F2")]
    public class ReportConfig : IReportConfiguration
    {
        private readonly ReportConfiguration _config;

        public ReportConfig()
        {
            _config = new ReportConfiguration();
        }

        /// <summary>
        /// Returns the wrapped instance itself, so changes made through it also show through this
        /// wrapper's properties.
        /// </summary>
        public ReportConfiguration Config
        {
            get { return _config; }
        }

        public string FileName
        {
            get { return _config.FileName; }
            set { _config.FileName = value; }
        }

        public string Parameters
        {
            get { return _config.Parameters; }
            set { _config.Parameters = value; }
        }

        public bool PermissionDenied
        {
            get { return _config.PermissionDenied; }
            set { _config.PermissionDenied = value; }
        }

        public byte[] ReportXML
        {
            get { return _config.ReportXML; }
            set { _config.ReportXML = value; }
        }

        public string ReportXMLString
        {
            get { return _config.ReportXMLString; }
            set { _config.ReportXMLString = value; }
        }

        public void SetVariable(string key, object value)
        {
            _config.SetVariable(key, value);
        }

        public void AddConnection(string name, string connectionString)
        {
            _config.AddConnection(name, connectionString);
        }
    }
}
