/*
 * Keeps the database handle and named connection strings for the process in static properties, and
 * rewrites a report's data sources. Configure stores both and sets the admin flag for the current
 * user code. MakeConnections puts a SQL database built from the given string under each name,
 * replacing any report database with that name.
 */
using System.Collections.Generic;
using System.Linq;
using Stimulsoft.Report;
using Stimulsoft.Report.Dictionary;

namespace Torravo.DevReport.Manager
{
  internal static class SqlUtil
  {
    internal static Database DatabaseConnection { get; set; }

    internal static Dictionary<string, string> Connections { get; set; }

    internal static void MakeConnections(StiReport report, Dictionary<string, string> connections)
    {
      foreach (string connectionName in connections.Keys)
      {
        // Removing the match first leaves a single database under each name.
        StiDatabase db = report.Dictionary.Databases.Items.FirstOrDefault(d => d.Name == connectionName);
        if (db != null)
        {
          report.Dictionary.Databases.Remove(db);
        }

        Torravo.DevReport.Report.CustomConnection connection = new Torravo.DevReport.Report.CustomConnection(connectionName, connections[connectionName]);

        report.Dictionary.Databases.Add(new StiSqlDatabase(connection.Name, connection.ConnectionString));
      }
    }

    public static void Configure(Database database, Dictionary<string, string> connections)
    {
      DatabaseConnection = database;
      Connections = connections;
      Util.IsUserAdmin = DatabaseConnection.IsUserAdmin(Util.UserCode);
    }
  }
}
