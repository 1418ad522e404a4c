/*
 * Public entry point that sets up the shared Util settings, opens the main database and registers
 * its connection string under the system name. ShowWindow and GetReportList first hand the
 * database and the named-connection map to SqlUtil, then open the modal main window or query the
 * report list. Dispose releases the database and any window that was opened.
 */
using System;
using System.Collections.Generic;
using Stimulsoft.Report;

namespace Torravo.DevReport.Manager
{
    public class ReportWindow : IDisposable
    {
        private readonly Dictionary<string, string> _connections;
        private readonly Database _database;
        private MainWindow _mainWindow;
        
        public ReportWindow(string system, string mainConnection, bool isClient, int userCode, string serialNumber)
        {
            _connections = new Dictionary<string, string>();
            
            // Configures the static Util state before the database opens; this runs even if the
            // connection then fails.
            Util.Configure(system, isClient, userCode, serialNumber);

            try
            {
                _database = new Database(mainConnection);
                _database.DatabaseMaintenance();
                AddConnection(system, mainConnection);
            }
            catch (Exception ex)
            {
                // _database is still null if the Database constructor itself threw, hence the
                // check before disposing.
                if (_database != null)
                    _database.Dispose();
                // The wrapped message carries the original error text and stack trace, with the
                // original exception kept as the inner exception.
                throw new InvalidOperationException("Não foi possível abrir a conexão com o banco de dados. " + ex.Message + "\r\n" + ex.StackTrace, ex);
            }
        }

        public void Dispose()
        {
            _database.Dispose();
            if (_mainWindow != null)
                _mainWindow.Dispose();
        }
        
        public void ShowWindow()
        {
            try
            {
                // Hands the connection map over on every call, so connections added after
                // construction are seen too.
                SqlUtil.Configure(_database, _connections);

                // A window from an earlier call is disposed before a new one is created.
                if (_mainWindow != null)
                    _mainWindow.Dispose();
                _mainWindow = new MainWindow();
                _mainWindow.ShowDialog();
            }
            catch (Exception ex)
            {
                MessageBoxUtil.Error("Um erro inesperado ocorreu.", ex);
            }
        }

        public void AddConnection(string name, string connectionString)
        {
            // Remove on a missing key does nothing, so Remove then Add acts as insert-or-replace;
            // a repeated name keeps the newest string.
            _connections.Remove(name);
            _connections.Add(name, connectionString);
        }

        public void AddSystemVariable(string key, string value)
        {
            // Same insert-or-replace pattern, but on the static map shared by every ReportWindow.
            Util.SystemVariables.Remove(key);
            Util.SystemVariables.Add(key, value);
        }

        /// <summary>
        /// Re-hands the database and connection map to SqlUtil so the query uses this instance's
        /// settings.
        /// </summary>
        public List<Dictionary<string, string>> GetReportList()
        {
            SqlUtil.Configure(_database, _connections);
            return SqlUtil.DatabaseConnection.GetReportDictList(true, "");
        }
    }
}
