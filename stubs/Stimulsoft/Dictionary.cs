// Stand-in for Stimulsoft.Report.Dictionary (Stimulsoft Reports.Net is not served): the report's variables, databases, data sources and restrictions.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using Stimulsoft.Report.Components;

namespace Stimulsoft.Report.Dictionary
{
    public enum StiDataType { Database, DataSource, DataRelation, BusinessObject, Variable, Total }

    [Flags]
    public enum StiRestrictionTypes { None = 0, DenyEdit = 1, DenyDelete = 2, DenyMove = 4, DenyShow = 8 }

    public enum StiDateTimeType { Date, DateAndTime, Time }

    public class StiDictionary
    {
        internal StiDictionary()
        {
            Variables = new StiVariablesCollection();
            Databases = new StiDatabaseCollection();
            DataSources = new List<StiDataSource>();
            Restrictions = new StiRestrictions();
        }

        public StiVariablesCollection Variables { get; private set; }
        public StiDatabaseCollection Databases { get; private set; }
        public StiRestrictions Restrictions { get; private set; }
        internal List<StiDataSource> DataSources { get; private set; }

        /// <summary>The stand-in keeps no state of the data between renderings: nothing to clear.</summary>
        public void ClearAllStates()
        {
        }

        /// <summary>Registered data are read as they are at each rendering: there is no schema to synchronise.</summary>
        public void SynchronizeBusinessObjects()
        {
        }

        /// <summary>
        /// The body is empty in this stub, so the dictionary is left as it is; Stimulsoft's
        /// Synchronize adds data sources and columns for the registered data.
        /// </summary>
        public void Synchronize()
        {
        }
    }

    public class StiDataSourcesCollection
    {
        private readonly List<StiDataSource> _items;

        internal StiDataSourcesCollection(List<StiDataSource> items)
        {
            _items = items;
        }

        public void Clear()
        {
            _items.Clear();
        }
    }

    public class StiRestrictions
    {
        private readonly Dictionary<string, StiRestrictionTypes> _items = new Dictionary<string, StiRestrictionTypes>();

        public void Add(string name, StiDataType dataType, StiRestrictionTypes type)
        {
            _items[dataType + "." + name] = type;
        }

        internal bool IsDenied(string name, StiDataType dataType, StiRestrictionTypes type)
        {
            StiRestrictionTypes value;
            return _items.TryGetValue(dataType + "." + name, out value) && (value & type) == type;
        }
    }

    public class StiVariablesCollection : IEnumerable
    {
        private readonly List<StiVariable> _items = new List<StiVariable>();

        public StiVariable this[string name]
        {
            get { return _items.FirstOrDefault(v => v.Name == name); }
        }

        public int Count { get { return _items.Count; } }

        public void Add(StiVariable variable)
        {
            _items.Add(variable);
        }

        public void Remove(string name)
        {
            _items.RemoveAll(v => v.Name == name);
        }

        public IEnumerator GetEnumerator()
        {
            return _items.GetEnumerator();
        }
    }

    public class StiDialogInfo
    {
        public StiDialogInfo(StiDateTimeType dateTimeType, string mask, bool allowUserValues, string[] keys, string[] values)
        {
            DateTimeType = dateTimeType; Mask = mask; AllowUserValues = allowUserValues; Keys = keys; Values = values;
        }

        public StiDateTimeType DateTimeType { get; set; }
        public string Mask { get; set; }
        public bool AllowUserValues { get; set; }
        public string[] Keys { get; set; }
        public string[] Values { get; set; }
    }

    /// <summary>
    /// A report variable: Value is its text as written in the definition, ValueObject the typed value; setting one sets the other.
    /// </summary>
    public class StiVariable : StiExpression
    {
        private object _valueObject;

        public StiVariable(string name, object value)
        {
            Name = name;
            Alias = name;
            Description = string.Empty;
            Category = string.Empty;
            Type = value == null ? typeof(string) : value.GetType();
            RequestFromUser = false;
            ValueObject = value;
        }

        internal StiVariable(string category, string name, string alias, string description, Type type, string value, bool requestFromUser)
        {
            Category = category; Name = name; Alias = alias; Description = description; Type = type; RequestFromUser = requestFromUser;
            Value = value;
        }

        public string Name { get; set; }
        public string Alias { get; set; }
        public string Description { get; set; }
        public string Category { get; set; }
        public Type Type { get; set; }
        public bool RequestFromUser { get; set; }
        public StiDialogInfo DialogInfo { get; set; }

        public override string Value
        {
            get { return base.Value; }
            set { base.Value = value; _valueObject = Parse(value, Type); }
        }

        public object ValueObject
        {
            get { return _valueObject; }
            set
            {
                _valueObject = value;
                base.Value = value is DateTime ? ((DateTime)value).ToString(CultureInfo.CurrentCulture)
                    : value is IFormattable ? ((IFormattable)value).ToString(null, CultureInfo.CurrentCulture)
                    : value is StiDialogInfo ? string.Join(";", ((StiDialogInfo)value).Keys) : value == null ? string.Empty : value.ToString();
            }
        }

        private static object Parse(string text, Type type)
        {
            if (type == null || type == typeof(string)) return text;
            if (typeof(Range).IsAssignableFrom(type)) return Activator.CreateInstance(type, new object[] { null, null });
            if (type == typeof(bool)) return string.Equals(text, "true", StringComparison.OrdinalIgnoreCase);
            if (string.IsNullOrEmpty(text)) return null;
            try
            {
                if (type == typeof(TimeSpan)) return TimeSpan.Parse(text, CultureInfo.InvariantCulture);
                if (type == typeof(DateTime)) return DateTime.Parse(text, CultureInfo.InvariantCulture);
                return Convert.ChangeType(text, type, CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                // An expression (or a "/* SQL=... */" lookup) is no literal of the type: it stays text only.
                return null;
            }
        }
    }

    public abstract class StiDatabase
    {
        protected StiDatabase(string name)
        {
            Name = name;
            Alias = name;
        }

        public string Name { get; set; }
        public string Alias { get; set; }
    }

    public class StiSqlDatabase : StiDatabase
    {
        public StiSqlDatabase(string name, string connectionString) : base(name)
        {
            ConnectionString = connectionString;
        }

        public string ConnectionString { get; set; }

        internal virtual string SqlClientConnectionString { get { return ConnectionString; } }
    }

    /// <summary>An ODBC connection of the report (the program's DRIVER=...;SERVER=...;DATABASE=...;UID=...;PWD=... or
    /// Trusted_Connection=...): its sources are read through SqlClient, which takes the same keys less the driver.</summary>
    public class StiOdbcDatabase : StiSqlDatabase
    {
        /// <summary>
        /// The promptUserNameAndPassword argument is ignored in this stub, where Stimulsoft's
        /// StiSqlDatabase keeps it as PromptUserNameAndPassword.
        /// </summary>
        public StiOdbcDatabase(string name, string alias, string connectionString, bool promptUserNameAndPassword)
            : base(name, connectionString)
        {
            Alias = alias;
        }

        internal override string SqlClientConnectionString
        {
            get
            {
                var odbc = new DbConnectionStringBuilder(true) { ConnectionString = ConnectionString };
                var sql = new SqlConnectionStringBuilder();
                foreach (string key in odbc.Keys)
                    if (!key.Equals("driver", StringComparison.OrdinalIgnoreCase)) sql[key] = odbc[key];
                return sql.ConnectionString;
            }
        }
    }

    public class StiXmlDatabase : StiDatabase
    {
        public StiXmlDatabase(string name, string pathSchema, string pathData) : base(name)
        {
            PathSchema = pathSchema;
            PathData = pathData;
        }

        public string PathSchema { get; set; }
        public string PathData { get; set; }
    }

    public class StiDatabaseCollection
    {
        private readonly List<StiDatabase> _items = new List<StiDatabase>();

        public IEnumerable<StiDatabase> Items { get { return _items; } }

        public void Add(StiDatabase database)
        {
            _items.Add(database);
        }

        public void Remove(StiDatabase database)
        {
            _items.Remove(database);
        }
    }

    /// <summary>
    /// A data source of the dictionary: an SQL command run on a database of the report (StiSqlSource),
    /// or a table of registered data (StiDataTableSource, NameInSource "Data.Table").
    /// </summary>
    internal class StiDataSource
    {
        public string Kind { get; set; }
        public string Name { get; set; }
        public string Alias { get; set; }
        public string NameInSource { get; set; }
        public string SqlCommand { get; set; }

        public DataTable Fill(StiReport report)
        {
            if (SqlCommand != null)
            {
                var database = report.Dictionary.Databases.Items.OfType<StiSqlDatabase>().FirstOrDefault(d => d.Name == NameInSource);
                if (database == null)
                    throw new InvalidOperationException("Conexão \"" + NameInSource + "\" da fonte de dados \"" + Name + "\" não encontrada.");

                using (var connection = new SqlConnection(database.SqlClientConnectionString))
                using (var adapter = new SqlDataAdapter(report.Evaluate(SqlCommand), connection))
                {
                    var table = new DataTable(Name);
                    adapter.Fill(table);
                    return table;
                }
            }

            return report.FindRegisteredTable(NameInSource ?? Name);
        }
    }
}
