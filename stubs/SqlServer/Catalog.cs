// SQL Server stand-in: what the database holds (tables, columns, identities, defaults) and SQL Server's system views over SQLite's schema.
using Microsoft.Data.Sqlite;

namespace SqlServerStub;

sealed class ColInfo
{
    public string Name;
    public SqlType Type;
    public bool Nullable = true, Identity, Pk;
    public string Default; // T-SQL text of the default, if any
}

sealed class TableInfo
{
    public string Name, Schema; // Schema: the SQLite schema ("main", "temp" or an attached database)
    public bool IsView;
    public List<ColInfo> Cols = new();
    public List<string> UniqueKey; // the columns of the primary key, else of a unique index
    public ColInfo Col(string name) => Cols.FirstOrDefault(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
    public ColInfo IdentityCol => Cols.FirstOrDefault(c => c.Identity);
}

/// <summary>Reads tables from SQLite's schema plus the stand-in's own metadata tables (__tsql_*), caching until the schema changes.</summary>
sealed class Catalog
{
    public const string Setup = @"
CREATE TABLE IF NOT EXISTS __tsql_identity (tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, seed INTEGER, incr INTEGER, cur INTEGER, PRIMARY KEY (tbl));
CREATE TABLE IF NOT EXISTS __tsql_defaults (tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, expr TEXT, name TEXT COLLATE NOCASE, PRIMARY KEY (tbl, col));
CREATE TABLE IF NOT EXISTS __tsql_objects (name TEXT COLLATE NOCASE PRIMARY KEY, type TEXT, parent TEXT COLLATE NOCASE, crdate TEXT, definition TEXT);";

    readonly SqliteConnection _db;
    readonly Dictionary<string, TableInfo> _cache = new(StringComparer.OrdinalIgnoreCase);
    long _version = -1;

    public Catalog(SqliteConnection db) { _db = db; }

    public void Invalidate() => _cache.Clear();

    public void CheckVersion()
    {
        long v = (long)Scalar("PRAGMA schema_version");
        if (v != _version) { _cache.Clear(); _version = v; }
    }

    object Scalar(string sql, params (string, object)[] args)
    {
        using var cmd = _db.CreateCommand();
        cmd.CommandText = sql;
        foreach (var (n, v) in args) cmd.Parameters.AddWithValue(n, v ?? DBNull.Value);
        return cmd.ExecuteScalar();
    }

    /// <summary>A table or view by name in a SQLite schema, or null.</summary>
    public TableInfo Get(string name, string schema = "main")
    {
        string key = schema + "." + name;
        if (_cache.TryGetValue(key, out var t)) return t;
        if (SystemViews.TryGetValue(name, out var sys) && schema == "main") return _cache[key] = sys.Info;
        string sch = "\"" + schema.Replace("\"", "\"\"") + "\"";
        using (var cmd = _db.CreateCommand())
        {
            cmd.CommandText = "SELECT name, type FROM " + sch + ".sqlite_master WHERE type IN ('table','view') AND name = @n COLLATE NOCASE";
            cmd.Parameters.AddWithValue("@n", name);
            using var r = cmd.ExecuteReader();
            if (!r.Read()) return null;
            t = new TableInfo { Name = r.GetString(0), Schema = schema, IsView = r.GetString(1) == "view" };
        }
        using (var cmd = _db.CreateCommand())
        {
            cmd.CommandText = "SELECT name, type, \"notnull\", pk FROM pragma_table_info(@n, @s) ORDER BY cid";
            cmd.Parameters.AddWithValue("@n", t.Name);
            cmd.Parameters.AddWithValue("@s", schema);
            using var r = cmd.ExecuteReader();
            var pk = new SortedList<long, string>();
            while (r.Read())
            {
                var c = new ColInfo { Name = r.GetString(0), Type = SqlType.Parse(r.GetString(1)), Nullable = r.GetInt64(2) == 0 };
                if (r.GetInt64(3) > 0) { c.Pk = true; pk.Add(r.GetInt64(3), c.Name); }
                t.Cols.Add(c);
            }
            if (pk.Count > 0) t.UniqueKey = pk.Values.ToList();
        }
        if (t.UniqueKey == null && !t.IsView)
        {
            using var cmd = _db.CreateCommand();
            cmd.CommandText = "SELECT (SELECT group_concat(ii.name, char(1)) FROM pragma_index_info(il.name, @s) ii) FROM pragma_index_list(@n, @s) il WHERE il.\"unique\" = 1 ORDER BY il.seq LIMIT 1";
            cmd.Parameters.AddWithValue("@n", t.Name);
            cmd.Parameters.AddWithValue("@s", schema);
            if (cmd.ExecuteScalar() is string cols) t.UniqueKey = cols.Split('\u0001').ToList();
        }
        if (schema == "main" && MetaExists())
        {
            using (var cmd = _db.CreateCommand())
            {
                cmd.CommandText = "SELECT col FROM __tsql_identity WHERE tbl = @n";
                cmd.Parameters.AddWithValue("@n", t.Name);
                if (cmd.ExecuteScalar() is string idc && t.Col(idc) is { } ic) { ic.Identity = true; ic.Nullable = false; }
            }
            using (var cmd = _db.CreateCommand())
            {
                cmd.CommandText = "SELECT col, expr FROM __tsql_defaults WHERE tbl = @n";
                cmd.Parameters.AddWithValue("@n", t.Name);
                using var r = cmd.ExecuteReader();
                while (r.Read()) if (t.Col(r.GetString(0)) is { } dc) dc.Default = r.GetString(1);
            }
        }
        return _cache[key] = t;
    }

    bool MetaExists() => Scalar("SELECT count(*) FROM sqlite_master WHERE name = '__tsql_identity'") is long n && n > 0;

    // ---- system views ----

    public sealed class SystemView
    {
        public string Sql;
        public TableInfo Info;
        public bool Refresh; // filled from the server's state before each use (sysprocesses, sysdatabases)
    }

    public static readonly Dictionary<string, SystemView> SystemViews = new(StringComparer.OrdinalIgnoreCase);

    static void View(string name, string cols, string sql, bool refresh = false)
    {
        var info = new TableInfo { Name = name, Schema = "temp", IsView = true };
        foreach (var c in cols.Split(',', StringSplitOptions.TrimEntries))
        {
            var parts = c.Split(' ', 2);
            info.Cols.Add(new ColInfo { Name = parts[0], Type = SqlType.Parse(parts[1]) });
        }
        SystemViews[name] = new SystemView { Sql = sql, Info = info, Refresh = refresh };
    }

    const string UserTables = "main.sqlite_master m WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%' AND substr(m.name, 1, 7) <> '__tsql_'";
    const string UserIndexes = "main.sqlite_master m, main.sqlite_master x WHERE x.type = 'index' AND x.tbl_name = m.name AND m.type = 'table' AND substr(m.name, 1, 7) <> '__tsql_'";
    static string IndexName(string x) => "CASE WHEN instr(" + x + ", '.') > 0 THEN substr(" + x + ", instr(" + x + ", '.') + 1) ELSE " + x + " END";

    static Catalog()
    {
        // Unnamed primary keys and unique constraints are named PK_<table> and UQ_<table>_<seq>
        // here, whereas SQL Server generates names with a hexadecimal suffix, such as PK__table__
        // followed by hex digits.
        string indexes = "SELECT m.name AS tbl, x.name AS xname, CASE WHEN il.origin = 'pk' THEN coalesce((SELECT o.name FROM main.__tsql_objects o WHERE o.parent = m.name AND o.type = 'PK'), 'PK_' || m.name) WHEN x.name LIKE 'sqlite_autoindex%' THEN 'UQ_' || m.name || '_' || il.seq ELSE " + IndexName("x.name") + " END AS name, (SELECT count(*) FROM main.sqlite_master y WHERE y.type = 'index' AND y.tbl_name = m.name AND y.rowid <= x.rowid) AS indid, il.\"unique\" AS isunique, il.origin AS origin FROM "
            + UserIndexes.Replace(" WHERE ", ", pragma_index_list(m.name) il WHERE il.name = x.name AND ");
        // Objects with no row in __tsql_objects, and every key, get the fixed date 2000-01-01,
        // unlike SQL Server, which records each object's real creation time.
        string objects = "SELECT m.name AS name, t_objid(m.name) AS id, CASE m.type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype, 0 AS parent_obj, coalesce(o.crdate, '2000-01-01 00:00:00.000') AS crdate FROM "
            + UserTables.Replace(" WHERE ", " LEFT JOIN main.__tsql_objects o ON o.name = m.name WHERE ")
            + " UNION ALL SELECT o.name, t_objid(o.name), o.type, t_objid(o.parent), o.crdate FROM main.__tsql_objects o WHERE o.type NOT IN ('U','V')"
            + " UNION ALL SELECT i.name, t_objid(i.name), CASE i.origin WHEN 'pk' THEN 'PK' ELSE 'UQ' END, t_objid(i.tbl), '2000-01-01 00:00:00.000' FROM (" + indexes + ") i WHERE (i.origin = 'pk' AND NOT EXISTS (SELECT 1 FROM main.__tsql_objects o WHERE o.parent = i.tbl AND o.type = 'PK')) OR i.origin = 'u'";
        View("sysobjects", "name NVARCHAR(128), id INT, xtype CHAR(2), type CHAR(2), uid SMALLINT, parent_obj INT, crdate DATETIME, refdate DATETIME",
            "SELECT name, id, xtype, xtype AS type, 1 AS uid, parent_obj, crdate, crdate AS refdate FROM (" + objects + ") WHERE xtype <> 'I'");
        string sysObjects = "SELECT name, id AS object_id, 1 AS schema_id, parent_obj AS parent_object_id, xtype AS type, CASE xtype WHEN 'U' THEN 'USER_TABLE' WHEN 'V' THEN 'VIEW' WHEN 'FN' THEN 'SQL_SCALAR_FUNCTION' WHEN 'TR' THEN 'SQL_TRIGGER' WHEN 'P' THEN 'SQL_STORED_PROCEDURE' WHEN 'PK' THEN 'PRIMARY_KEY_CONSTRAINT' ELSE xtype END AS type_desc, crdate AS create_date, crdate AS modify_date, 0 AS is_ms_shipped FROM (" + objects + ") WHERE xtype <> 'I'";
        string objCols = "name NVARCHAR(128), object_id INT, schema_id INT, parent_object_id INT, type CHAR(2), type_desc NVARCHAR(60), create_date DATETIME, modify_date DATETIME, is_ms_shipped BIT";
        View("sys_objects", objCols, sysObjects);
        View("sys_tables", objCols, "SELECT * FROM (" + sysObjects + ") WHERE type = 'U'");
        View("sys_views", objCols, "SELECT * FROM (" + sysObjects + ") WHERE type = 'V'");
        View("sys_triggers", objCols, "SELECT * FROM (" + sysObjects + ") WHERE type = 'TR'");
        View("sys_procedures", objCols, "SELECT * FROM (" + sysObjects + ") WHERE type = 'P'");
        // Always empty here, unlike SQL Server, where sys.foreign_keys lists each foreign key
        // constraint.
        View("sys_foreign_keys", "name NVARCHAR(128), object_id INT, parent_object_id INT, referenced_object_id INT",
            "SELECT NULL AS name, NULL AS object_id, NULL AS parent_object_id, NULL AS referenced_object_id WHERE 0");
        string cols = "SELECT m.name AS tbl, p.name AS name, p.cid + 1 AS colid, p.type AS decl, 1 - p.\"notnull\" AS isnullable, p.dflt_value AS dflt, EXISTS (SELECT 1 FROM main.__tsql_identity i WHERE i.tbl = m.name AND i.col = p.name) AS isidentity FROM "
            + UserTables.Replace(" WHERE ", ", pragma_table_info(m.name) p WHERE ");
        View("syscolumns", "name NVARCHAR(128), id INT, colid SMALLINT, xtype TINYINT, type TINYINT, length SMALLINT, prec SMALLINT, scale INT, isnullable INT",
            "SELECT name, t_objid(tbl) AS id, colid, t_typeid(decl) AS xtype, t_typeid(decl) AS type, t_typelen(decl) AS length, t_prec(decl) AS prec, t_scale(decl) AS scale, isnullable FROM (" + cols + ")");
        View("sys_columns", "object_id INT, name NVARCHAR(128), column_id INT, system_type_id TINYINT, user_type_id INT, max_length SMALLINT, precision TINYINT, scale TINYINT, is_nullable BIT, is_identity BIT",
            "SELECT t_objid(tbl) AS object_id, name, colid AS column_id, t_typeid(decl) AS system_type_id, t_typeid(decl) AS user_type_id, t_typelen(decl) AS max_length, t_prec(decl) AS precision, t_scale(decl) AS scale, isnullable AS is_nullable, isidentity AS is_identity FROM (" + cols + ")");
        // Every table is reported in schema dbo, whereas SQL Server gives each table's own schema.
        View("information_schema_tables", "TABLE_CATALOG NVARCHAR(128), TABLE_SCHEMA NVARCHAR(128), TABLE_NAME NVARCHAR(128), TABLE_TYPE VARCHAR(10)",
            "SELECT t_db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, CASE m.type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM " + UserTables);
        View("information_schema_columns", "TABLE_CATALOG NVARCHAR(128), TABLE_SCHEMA NVARCHAR(128), TABLE_NAME NVARCHAR(128), COLUMN_NAME NVARCHAR(128), ORDINAL_POSITION INT, COLUMN_DEFAULT NVARCHAR(4000), IS_NULLABLE VARCHAR(3), DATA_TYPE NVARCHAR(128), CHARACTER_MAXIMUM_LENGTH INT, NUMERIC_PRECISION TINYINT, NUMERIC_SCALE INT",
            "SELECT t_db_name(), 'dbo', tbl, name, colid, dflt, CASE isnullable WHEN 1 THEN 'YES' ELSE 'NO' END, t_typename(decl), t_charlen(decl), t_prec(decl), t_scale(decl) FROM (" + cols + ")");
        // indid numbers a table's indexes from 1 in SQLite creation order, whereas SQL Server
        // keeps indid 0 for a heap and 1 for the clustered index.
        View("sysindexes", "id INT, indid SMALLINT, name NVARCHAR(128), status INT, keycnt SMALLINT",
            "SELECT t_objid(tbl) AS id, indid, name, CASE WHEN isunique THEN 2 ELSE 0 END + CASE WHEN origin = 'pk' THEN 2048 ELSE 0 END AS status, (SELECT count(*) FROM pragma_index_info(xname)) AS keycnt FROM (" + indexes + ")");
        View("sysindexkeys", "id INT, indid SMALLINT, colid SMALLINT, keyno SMALLINT",
            "SELECT t_objid(tbl) AS id, indid, ii.cid + 1 AS colid, ii.seqno + 1 AS keyno FROM (" + indexes + "), pragma_index_info(xname) ii");
        // Every index is reported as nonclustered (type 2), unlike SQL Server, where a primary key
        // is clustered by default and a table without a clustered index has a heap row with
        // index_id 0.
        View("sys_indexes", "object_id INT, name NVARCHAR(128), index_id INT, type TINYINT, type_desc NVARCHAR(60), is_unique BIT, is_primary_key BIT, is_unique_constraint BIT",
            "SELECT t_objid(tbl) AS object_id, name, indid AS index_id, 2 AS type, 'NONCLUSTERED' AS type_desc, isunique AS is_unique, origin = 'pk' AS is_primary_key, origin = 'u' AS is_unique_constraint FROM (" + indexes + ")");
        View("sys_index_columns", "object_id INT, index_id INT, index_column_id INT, column_id INT, key_ordinal TINYINT",
            "SELECT t_objid(tbl) AS object_id, indid AS index_id, ii.seqno + 1 AS index_column_id, ii.cid + 1 AS column_id, ii.seqno + 1 AS key_ordinal FROM (" + indexes + "), pragma_index_info(xname) ii");
        View("sys_stats", "object_id INT, name NVARCHAR(128), stats_id INT", "SELECT t_objid(tbl) AS object_id, name, indid AS stats_id FROM (" + indexes + ")");
        View("sys_stats_columns", "object_id INT, stats_id INT, stats_column_id INT, column_id INT",
            "SELECT t_objid(tbl) AS object_id, indid AS stats_id, ii.seqno + 1 AS stats_column_id, ii.cid + 1 AS column_id FROM (" + indexes + "), pragma_index_info(xname) ii");
        // Both views stay empty, unlike SQL Server, which lists the database's constraints and
        // foreign key columns in them.
        View("sysconstraints", "constid INT, id INT, colid SMALLINT, status INT", "SELECT NULL AS constid, NULL AS id, NULL AS colid, NULL AS status WHERE 0");
        View("sysforeignkeys", "constid INT, fkeyid INT, rkeyid INT, fkey SMALLINT, rkey SMALLINT, keyno SMALLINT", "SELECT NULL AS constid, NULL AS fkeyid, NULL AS rkeyid, NULL AS fkey, NULL AS rkey, NULL AS keyno WHERE 0");
        // Only these types are listed, while SQL Server's sys.types also holds datetime2, time,
        // datetimeoffset, timestamp, sql_variant, hierarchyid, geometry and geography. There,
        // sysname also has a user_type_id different from its system_type_id, but here both come
        // from t_typeid.
        string types = string.Join(", ", "int bigint smallint tinyint bit float real decimal(38,0) numeric(38,0) money smallmoney datetime smalldatetime date char(8000) varchar(8000) nchar(4000) nvarchar(4000) text ntext binary(8000) varbinary(8000) image uniqueidentifier xml sysname"
            .Split(' ').Select(d => "('" + d + "')"));
        View("sys_types", "name NVARCHAR(128), system_type_id TINYINT, user_type_id INT, max_length SMALLINT, is_nullable BIT, is_user_defined BIT, is_table_type BIT",
            "SELECT CASE instr(column1, '(') WHEN 0 THEN column1 ELSE substr(column1, 1, instr(column1, '(') - 1) END AS name, t_typeid(column1) AS system_type_id, t_typeid(column1) AS user_type_id, t_typelen(column1) AS max_length, 1 AS is_nullable, 0 AS is_user_defined, 0 AS is_table_type FROM (VALUES " + types + ")");
        // Empty here, unlike SQL Server, whose sys.assemblies holds at least the built-in
        // Microsoft.SqlServer.Types.
        View("sys_assemblies", "name NVARCHAR(128), assembly_id INT", "SELECT NULL AS name, NULL AS assembly_id WHERE 0");
        View("sys_assembly_types", "name NVARCHAR(128), assembly_id INT, assembly_class NVARCHAR(128), is_nullable BIT, is_fixed_length BIT, max_length SMALLINT",
            "SELECT NULL AS name, NULL AS assembly_id, NULL AS assembly_class, NULL AS is_nullable, NULL AS is_fixed_length, NULL AS max_length WHERE 0");
        // No lock is ever listed here, unlike SQL Server's syslockinfo.
        View("syslockinfo", "rsc_objid INT, req_spid INT", "SELECT NULL AS rsc_objid, NULL AS req_spid WHERE 0");
        View("sysprocesses", "spid SMALLINT, kpid SMALLINT, blocked SMALLINT, dbid SMALLINT, uid SMALLINT, login_time DATETIME, last_batch DATETIME, status NCHAR(30), hostname NCHAR(128), program_name NCHAR(128), hostprocess NCHAR(10), cmd NCHAR(16), nt_domain NCHAR(128), nt_username NCHAR(128), net_address NCHAR(12), loginame NCHAR(128)", null, true);
        View("sysdatabases", "name NVARCHAR(128), dbid SMALLINT, crdate DATETIME, filename NVARCHAR(260), cmptlevel TINYINT", null, true);
        View("sys_databases", "name NVARCHAR(128), database_id INT, create_date DATETIME, compatibility_level TINYINT, state_desc NVARCHAR(60)", "SELECT name, dbid AS database_id, crdate AS create_date, cmptlevel AS compatibility_level, 'ONLINE' AS state_desc FROM temp.sysdatabases");
    }
}
