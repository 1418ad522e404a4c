/*
 * Holds what CustomReport needs to load and feed a report: the source as a path or as UTF-8 XML, a
 * parameter string, variable values and named connections. Variables and connections are kept in
 * lists in the order they are added.
 */
namespace Torravo.DevReport.Report
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Text;

    public class ReportConfiguration : IReportConfiguration
    {
        public IList<Variable> Variables { get; private set; }
        public IList<CustomConnection> Connections { get; private set; }
        public string FileName { get; set; }
        public string Parameters { get; set; }
        public bool PermissionDenied { get; set; }
        public byte[] ReportXML { get; set; }
        /// <summary>
        /// A UTF-8 string view over ReportXML; reading it requires ReportXML to be set.
        /// </summary>
        public String ReportXMLString { get { return Encoding.UTF8.GetString(ReportXML); } set { ReportXML = Encoding.UTF8.GetBytes(value); } }
		
        public ReportConfiguration()
        {
            // Empty by default so CustomReport.Show can search it without a null check.
            Parameters = string.Empty;
            this.Variables = new List<Variable>();
            this.Connections = new List<CustomConnection>();
        }
        
        public void SetVariable(string key, object value)
        {
            if (string.IsNullOrEmpty(key))
                throw new ArgumentNullException("key");

            // dsWhere is refused in any letter case because CustomReport always sets it itself.
            if (key.Equals(Variable.DsWhere, StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("A variável dsWhere não pode ser atribuída, a mesma é gerada através dos filtros.");

            // Duplicate keys are kept; CustomReport applies them in order, so the last value wins.
            Variables.Add(new Variable(key, value));
        }

        public void AddConnection(string name, string connectionString)
        {
            Connections.Add(new CustomConnection(name, connectionString));
        }
    }
}
