/*
 * Turns an ODBC connection string, optionally prefixed with "odbc;", into a SqlClient connection
 * string. ToSqlConnectionString first reads the credentials and then the server and database into
 * private fields, and builds its result from them. When no Server key is given, the server comes
 * from the DSN's registry entry, checked under the local machine and then the current user, with
 * the DSN name itself as a last resort.
 */
using System;
using Microsoft.Win32;
using System.Data.Odbc;
using System.Data.SqlClient;

namespace Torravo.DevReport.Report
{
    internal class OdbcConnectionConverter
    {
        private readonly OdbcConnectionStringBuilder _csBuilder;
        private readonly string _alias;

        private string _server;
        private string _database;
        private string _userName;
        private string _password;
        private bool _trustedConnection;

        public OdbcConnectionConverter(string alias, string connectionString)
        {
            _alias = alias;
            _server = string.Empty;
            _database = string.Empty;
            _userName = string.Empty;
            _password = string.Empty;
            // The prefix is stripped case-insensitively, so "ODBC;DSN=Sales" is parsed as
            // "DSN=Sales".
            if (connectionString.StartsWith("odbc;", StringComparison.OrdinalIgnoreCase))
            {
                connectionString = connectionString.Substring("odbc;".Length);
            }
            _csBuilder = new OdbcConnectionStringBuilder(connectionString);
        }

        private void ExtractAuthentication()
        {
            _userName = GetProperty("Uid");
            _password = GetProperty("Pwd");
            // Only the value "yes", in any case, counts as trusted; "true" or "1" leave this
            // false.
            _trustedConnection = GetProperty("trusted_Connection").Equals("yes", StringComparison.OrdinalIgnoreCase);
            // Either integrated security or a user id is required; an empty password is accepted.
            if (!_trustedConnection && string.IsNullOrEmpty(_userName))
            {
                throw new InvalidOperationException("Não foi possível carregar as informações utilizadas para autenticação.");
            }
        }

        private string GetProperty(string name)
        {
            object val;
            // Absent keys give an empty string, which is why callers test with IsNullOrEmpty.
            return _csBuilder.TryGetValue(name, out val) ? val.ToString() : string.Empty;
        }

        private void ExtractServerAndDatabase()
        {
            _server = GetProperty("Server");
            _database = GetProperty("Database");
            if (string.IsNullOrEmpty(_server))
            {
                if (string.IsNullOrEmpty(_csBuilder.Dsn))
                {
                    throw new InvalidOperationException("Não foi possível recuperar as informações do servidor e base de dados.");
                }
                // The 32-bit registry view is read, so DSNs registered for 32-bit ODBC are found
                // even from a 64-bit process.
                using (var baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32))
                {
                    using (var dsnKey = baseKey.OpenSubKey(@"SOFTWARE\ODBC\ODBC.INI\" + _csBuilder.Dsn))
                    {
                        if (dsnKey != null)
                        {
                            // If the value is not a string, the "as" cast leaves null, which the
                            // later IsNullOrEmpty checks also catch.
                            _server = dsnKey.GetValue("Server", string.Empty) as string;
                        }
                    }
                }
                // A machine DSN takes priority over a user DSN with the same name.
                if (string.IsNullOrEmpty(_server))
                {
                    using (var baseKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Registry32))
                    {
                        using (var dsnKey = baseKey.OpenSubKey(@"SOFTWARE\ODBC\ODBC.INI\" + _csBuilder.Dsn))
                        {
                            if (dsnKey != null)
                            {
                                _server = dsnKey.GetValue("Server", string.Empty) as string;
                            }
                        }
                    }
                }
                if (string.IsNullOrEmpty(_server))
                {
                    // When the registry has no entry, the DSN name is used directly as the server
                    // name.
                    _server = _csBuilder.Dsn;
                }
            }
        }

        public string ToSqlConnectionString()
        {
            // Credentials are checked first, so their error is thrown before any registry lookup.
            ExtractAuthentication();
            ExtractServerAndDatabase();
            var sqlBuilder = new SqlConnectionStringBuilder
            {
                DataSource = string.Empty,
                InitialCatalog = string.Empty,
                UserID = string.Empty,
                Password = string.Empty,
                IntegratedSecurity = false,
                ConnectTimeout = 0
            };
            // When the server or the database is empty, nothing is copied, and the result holds
            // only the defaults set above.
            if (!string.IsNullOrEmpty(_server) && !string.IsNullOrEmpty(_database))
            {
                sqlBuilder.DataSource = _server;
                sqlBuilder.InitialCatalog = _database;
                if (!_trustedConnection)
                {
                    sqlBuilder.UserID = _userName;
                    sqlBuilder.Password = _password;
                }
                else
                {
                    sqlBuilder.IntegratedSecurity = true;
                }
            }
            return sqlBuilder.ToString();
        }
    }
}
