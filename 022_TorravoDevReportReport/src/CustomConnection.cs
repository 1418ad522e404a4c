/*
 * Wraps a named connection string and classifies it: a string containing "PathData=" is treated as
 * an XML data set and kept as is, and any other string is treated as ODBC and rewritten into a SQL
 * Server string by OdbcConnectionConverter. The resulting string is parsed once so the indexer can
 * look up single keys.
 */
namespace Torravo.DevReport.Report
{
    public class CustomConnection
    {
        public string Name { get; private set; }
        public string ConnectionString { get; private set; }
        public ConnectionType ConnectionType { get; private set; }

        private readonly System.Data.Common.DbConnectionStringBuilder _builder = new System.Data.Common.DbConnectionStringBuilder();

        public CustomConnection(string name, string connectionString)
        {
            Name = name;
            // The check is a case-sensitive substring test, so "pathdata=" would select SQL
            // Server.
            ConnectionType = connectionString.Contains("PathData=") ? ConnectionType.XmlDataSet : ConnectionType.SqlServer;
            switch (ConnectionType)
            {

                case ConnectionType.SqlServer:
                    ConnectionString = new OdbcConnectionConverter(name, connectionString).ToSqlConnectionString();
                    break;
                case ConnectionType.XmlDataSet:
                    ConnectionString = connectionString;
                    break;
            }
            _builder.ConnectionString = ConnectionString;
        }

        public string this[string key]
        {
            get
            {
                object val;
                // A missing key yields an empty string instead of throwing.
                return _builder.TryGetValue(key, out val) ? val.ToString() : string.Empty;
            }
        }
    }
}
