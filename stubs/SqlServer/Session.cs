// SQL Server stand-in: one login's session: runs T-SQL batches and RPCs statement by statement against its SQLite database.
using System.Text;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStub;

sealed class ResultSet
{
    public List<OutCol> Columns = new();
    public List<object[]> Rows = new();
}

/// <summary>A T-SQL scalar function, procedure or trigger kept in __tsql_objects and run by the session.</summary>
sealed class Routine
{
    public string Name, Type;
    public SqlType Returns = SqlType.Unknown;
    public List<(string Name, SqlType Type, ScalarExpression Default)> Params = new();
    public IList<TSqlStatement> Body;
}

/// <summary>Where the tokens of statements go, with SQL Server's DONE/DONEINPROC bookkeeping.</summary>
sealed class Output
{
    public readonly TokenWriter W;
    readonly bool _inProc;
    (ushort status, ushort cmd, long count)? _pending;
    public bool Failed;
    public Output(TokenWriter w, bool inProc) { W = w; _inProc = inProc; }
    byte Token => (byte)(_inProc ? 0xFF : 0xFD);
    void Flush() { if (_pending is var (s, c, n)) W.Done((ushort)(s | TokenWriter.DoneMore), c, n, Token); _pending = null; }
    public void Done(ushort cmd, long? count) { Flush(); _pending = ((ushort)(count.HasValue ? TokenWriter.DoneCount : 0), cmd, count ?? 0); }
    public void Result(ResultSet rs, bool browse) { Flush(); W.Result(rs, browse); }
    public void Error(SqlError e, string server) { Flush(); W.Error(e.Number, e.Message, e.Class, server); _pending = (TokenWriter.DoneError, 0, 0); Failed = true; }
    public void Info(string msg, string server) { Flush(); W.Info(0, msg, server); }
    public TokenWriter Env() { Flush(); return W; }
    public void Finish()
    {
        if (_inProc) Flush();
        else { var (s, c, n) = _pending ?? (0, 0, 0); W.Done(s, c, n); _pending = null; }
    }
}

sealed class Session : IDisposable
{
    readonly Server _server;
    SqliteConnection _db;
    public Catalog Catalog;
    public string Database, Login;
    readonly string _loginDatabase;
    public readonly int Spid;
    public string ServerName => _server.Name;
    public bool DayFirst, NoCount, FmtOnly, Browse;
    public long? LastIdentity;
    public long RowCount, LastError;
    public int TranCount;
    public Dictionary<string, (string table, string prefix)> TriggerRows; // set while a trigger body is translated
    public readonly Dictionary<string, Routine> Routines = new(StringComparer.OrdinalIgnoreCase);
    Dictionary<string, (SqlType Type, object Value)> _vars = new(StringComparer.OrdinalIgnoreCase);
    readonly HashSet<string> _identityInsert = new(StringComparer.OrdinalIgnoreCase);
    readonly HashSet<string> _attached = new(StringComparer.OrdinalIgnoreCase);
    readonly Dictionary<int, (string sql, List<RpcParam> decl)> _prepared = new();
    object _return; bool _returned;
    public readonly DateTime LoginTime = DateTime.Now;
    public string Command = "AWAITING COMMAND";
    public Action Kill; // ends the session's connection (ALTER DATABASE ... WITH ROLLBACK IMMEDIATE)

    public Session(Server server, string database, string login, int spid)
    {
        _server = server; Login = login; Spid = spid;
        Open(database);
        _loginDatabase = Database;
        server.Register(this);
    }

    public void Dispose()
    {
        _server.Unregister(this);
        _db?.Dispose();
    }

    void Open(string database)
    {
        string path = _server.DatabasePath(database) ?? throw new SqlError(4060, "Cannot open database \"" + database + "\" requested by the login. The login failed.", 11);
        _server.CheckSingleUser(Path.GetFileNameWithoutExtension(path), this);
        var db = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Pooling = false, DefaultTimeout = 30 }.ToString());
        db.Open();
        _db?.Dispose();
        _db = db;
        Database = Path.GetFileNameWithoutExtension(path);
        _attached.Clear();
        Functions.Register(_db, this);
        Xml.Register(_db, this);
        _db.CreateFunction("t_db_name", () => Database, false);
        Run("PRAGMA journal_mode = WAL; PRAGMA busy_timeout = 30000; PRAGMA recursive_triggers = OFF;" + Catalog.Setup);
        Catalog = new Catalog(_db);
        LoadRoutines();
    }

    public static string ParamName(string name) => "@v_" + name.TrimStart('@').ToLowerInvariant();

    public SqlType VarType(string name) => _vars.TryGetValue(name, out var v) ? v.Type : throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".");

    public string Attach(string db)
    {
        if (db.Equals("master", StringComparison.OrdinalIgnoreCase) && !_server.Exists("master")) return "main";
        if (_attached.Add(db))
        {
            string path = _server.DatabasePath(db) ?? throw new SqlError(911, "Database '" + db + "' does not exist. Make sure that the name is entered correctly.");
            using var cmd = _db.CreateCommand();
            cmd.CommandText = "ATTACH DATABASE @p AS " + Translator.Q(db);
            cmd.Parameters.AddWithValue("@p", path);
            cmd.ExecuteNonQuery();
        }
        return db;
    }

    public void EnsureSystemView(string name)
    {
        var v = Catalog.SystemViews[name];
        string q = "temp." + Translator.Q(name.ToLowerInvariant());
        if (name.Equals("sys_databases", StringComparison.OrdinalIgnoreCase)) EnsureSystemView("sysdatabases");
        if (!v.Refresh) { Run("CREATE TEMP VIEW IF NOT EXISTS " + Translator.Q(name.ToLowerInvariant()) + " (" + string.Join(", ", v.Info.Cols.Select(c => Translator.Q(c.Name))) + ") AS " + v.Sql); return; }
        Run("CREATE TEMP TABLE IF NOT EXISTS " + Translator.Q(name.ToLowerInvariant()) + " (" + string.Join(", ", v.Info.Cols.Select(c => Translator.Q(c.Name) + " " + c.Type.ToDecl())) + "); DELETE FROM " + q);
        // Each session gets the fixed text .Net SqlClient Data Provider and this server machine's
        // name, not the program and host its client sent at login as SQL Server reports them.
        var rows = name.Equals("sysprocesses", StringComparison.OrdinalIgnoreCase)
            ? _server.Sessions().Select(s => new object[] { (long)s.Spid, 0L, 0L, (long)(_server.DatabaseId(s.Database)), 1L, Values.DateText(s.LoginTime), Values.DateText(DateTime.Now), s == this ? "runnable" : "sleeping", Environment.MachineName, ".Net SqlClient Data Provider", "", s.Command, "", s.Login, "", s.Login })
            : _server.Databases().Select((d, i) => new object[] { d.name, (long)(i + 1), Values.DateText(d.created), d.path, (long)_server.CompatibilityLevel(d.name) });
        foreach (var r in rows)
        {
            using var cmd = _db.CreateCommand();
            cmd.CommandText = "INSERT INTO " + q + " VALUES (" + string.Join(", ", r.Select((_, i) => "@p" + i)) + ")";
            for (int i = 0; i < r.Length; i++) cmd.Parameters.AddWithValue("@p" + i, r[i]);
            cmd.ExecuteNonQuery();
        }
    }

    // ---- running SQLite ----

    SqliteCommand Cmd(string sql)
    {
        var cmd = _db.CreateCommand();
        cmd.CommandText = sql;
        cmd.CommandTimeout = 30;
        foreach (var (k, v) in _vars)
        {
            string n = ParamName(k);
            if (sql.Contains(n, StringComparison.Ordinal)) cmd.Parameters.AddWithValue(n, Values.ToSqlite(v.Value, v.Type, DayFirst) ?? DBNull.Value);
        }
        return cmd;
    }

    public int Run(string sql)
    {
        try { using var cmd = Cmd(sql); return cmd.ExecuteNonQuery(); }
        catch (SqliteException e) { throw Map(e); }
    }

    List<object[]> Rows(string sql, out string[] declTypes)
    {
        try
        {
            using var cmd = Cmd(sql);
            using var r = cmd.ExecuteReader();
            declTypes = Enumerable.Range(0, r.FieldCount).Select(i => { try { return r.GetDataTypeName(i); } catch { return ""; } }).ToArray();
            var rows = new List<object[]>();
            while (r.Read())
            {
                var row = new object[r.FieldCount];
                for (int i = 0; i < row.Length; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
                rows.Add(row);
            }
            return rows;
        }
        catch (SqliteException e) { throw Map(e); }
    }

    object Scalar(string sql) { var rows = Rows(sql, out _); return rows.Count > 0 ? rows[0][0] : null; }

    /// <summary>SQLite's errors as SQL Server's error numbers and messages.</summary>
    static SqlError Map(SqliteException e)
    {
        if (e.InnerException is SqlError se) return se;
        string m = e.Message;
        if (SqlError.Last is { } last && m.Contains(last.Message, StringComparison.Ordinal)) return last;
        int i = m.IndexOf("SQLite Error", StringComparison.Ordinal);
        if (i >= 0) { int c = m.IndexOf(": ", i, StringComparison.Ordinal); if (c > 0) m = m[(c + 2)..].Trim().TrimEnd('.').Trim('\''); }
        if (m.StartsWith("no such table: ")) return new SqlError(208, "Invalid object name '" + m[15..] + "'.");
        if (m.StartsWith("no such column: ")) return new SqlError(207, "Invalid column name '" + m[16..] + "'.");
        if (m.StartsWith("UNIQUE constraint failed: ")) return new SqlError(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key (" + m[26..] + ").", 14);
        if (m.StartsWith("NOT NULL constraint failed: ")) { var p = m[28..].Split('.'); return new SqlError(515, "Cannot insert the value NULL into column '" + p.Last() + "', table '" + p[0] + "'; column does not allow nulls. INSERT fails."); }
        if (m.StartsWith("FOREIGN KEY constraint failed")) return new SqlError(547, "The statement conflicted with a FOREIGN KEY constraint.");
        // A writer blocked past the 30-second busy timeout fails with 1222 here, while SQL Server
        // by default waits for a lock with no time limit (LOCK_TIMEOUT -1).
        if (m.Contains("database is locked")) return new SqlError(1222, "Lock request time out period exceeded.");
        // Any other SQLite message comes out under number 50000, the number SQL Server gives to
        // text raised with RAISERROR, not the number SQL Server would use for that error.
        return new SqlError(50000, m);
    }

    // ---- routines ----

    void LoadRoutines()
    {
        Routines.Clear();
        foreach (var row in Rows("SELECT name, type, definition FROM __tsql_objects WHERE type IN ('FN','P')", out _))
        {
            try { DefineRoutine((string)row[2], register: true); }
            catch (Exception ex) { Console.Error.WriteLine("routine " + row[0] + ": " + ex.Message); }
        }
    }

    Routine DefineRoutine(string text, bool register)
    {
        var stmt = Parse(text).Batches.SelectMany(b => b.Statements).First();
        var r = new Routine();
        switch (stmt)
        {
            case CreateFunctionStatement f:
                r.Name = f.Name.BaseIdentifier.Value; r.Type = "FN";
                r.Returns = f.ReturnType is ScalarFunctionReturnType sr ? Translator.TypeOf(sr.DataType) : throw Translator.NotServed(f.ReturnType);
                foreach (var p in f.Parameters) r.Params.Add((p.VariableName.Value, Translator.TypeOf(p.DataType), p.Value));
                r.Body = f.StatementList.Statements;
                break;
            case CreateProcedureStatement p:
                r.Name = p.ProcedureReference.Name.BaseIdentifier.Value; r.Type = "P";
                foreach (var a in p.Parameters) r.Params.Add((a.VariableName.Value, Translator.TypeOf(a.DataType), a.Value));
                r.Body = p.StatementList.Statements;
                break;
            default: throw Translator.NotServed(stmt);
        }
        Routines[r.Name] = r;
        if (register && r.Type == "FN")
            _db.CreateFunction<object>(r.Name, args => CallFunction(r, args), false);
        return r;
    }

    object CallFunction(Routine r, object[] args)
    {
        var saved = (_vars, _return, _returned);
        _vars = new(StringComparer.OrdinalIgnoreCase);
        try
        {
            for (int i = 0; i < r.Params.Count; i++) _vars[r.Params[i].Name] = (r.Params[i].Type, Values.Coerce(i < args.Length ? args[i] : null, r.Params[i].Type, DayFirst));
            _return = null; _returned = false;
            RunStatements(r.Body, null);
            return Values.ToSqlite(_return, r.Returns, DayFirst);
        }
        finally { (_vars, _return, _returned) = saved; }
    }

    // ---- requests ----

    static TSqlScript Parse(string sql)
    {
        // TSql160Parser reads the grammar of SQL Server 2022, so syntax that SQL Server 2012, the
        // version this stub reports, rejects with a syntax error can pass the parser here.
        var parser = new TSql160Parser(true);
        var script = (TSqlScript)parser.Parse(new StringReader(sql), out var errors);
        if (errors.Count > 0)
        {
            var e = errors[0];
            string near = e.Message.Contains("near ") ? e.Message[(e.Message.IndexOf("near ") + 5)..].TrimEnd('.') : "'" + e.Message + "'";
            throw new SqlError(102, "Incorrect syntax near " + near + ".", 15);
        }
        return script;
    }

    public void ExecuteBatch(string sql, List<RpcParam> args, TokenWriter w, bool inProc)
    {
        var o = new Output(w, inProc);
        RunBatch(sql, args, o);
        o.Finish();
    }

    void RunBatch(string sql, List<RpcParam> args, Output o)
    {
        var saved = _vars;
        _vars = new(StringComparer.OrdinalIgnoreCase);
        if (args != null) foreach (var a in args) _vars[a.Name] = (a.Type, a.Value);
        try
        {
            Catalog.CheckVersion();
            if (Scalar("SELECT count(*) FROM __tsql_objects WHERE type IN ('FN','P')") is long n && n != Routines.Count) LoadRoutines();
            var script = Parse(sql);
            foreach (var batch in script.Batches) RunStatements(batch.Statements, o);
            if (args != null) foreach (var a in args) if (a.Output) a.Value = _vars[a.Name].Value;
        }
        catch (SqlError e) { LastError = e.Number; o.Error(e, ServerName); }
        finally { _vars = saved; Command = "AWAITING COMMAND"; }
    }

    public void ExecuteRpc(int procId, string proc, List<RpcParam> args, TokenWriter w)
    {
        var o = new Output(w, true);
        string name = procId switch { 10 => "sp_executesql", 11 => "sp_prepare", 12 => "sp_execute", 13 => "sp_prepexec", 15 => "sp_unprepare", 0 => proc, _ => "sp_" + procId };
        name = name.Split('.').Last().Trim('[', ']');
        var outputs = new List<RpcParam>();
        try
        {
            switch (name.ToLowerInvariant())
            {
                case "sp_executesql":
                    // The parameter-declaration string in the second argument is skipped, so each
                    // parameter's type comes from the RPC parameter itself, whereas SQL Server
                    // checks the arguments against that declaration.
                    RunBatch((string)args[0].Value, args.Skip(2).ToList(), o);
                    outputs.AddRange(args.Skip(2).Where(a => a.Output));
                    break;
                case "sp_prepare": case "sp_prepexec":
                    {
                        int handle = _prepared.Count + 1;
                        _prepared[handle] = ((string)args[2].Value, args.Skip(3).ToList());
                        args[0].Value = (long)handle; args[0].Type = SqlType.Int;
                        outputs.Add(args[0]);
                        if (name.Equals("sp_prepexec", StringComparison.OrdinalIgnoreCase)) { RunBatch((string)args[2].Value, args.Skip(3).ToList(), o); outputs.AddRange(args.Skip(3).Where(a => a.Output)); }
                        break;
                    }
                case "sp_execute":
                    {
                        var (sql, _) = _prepared.TryGetValue(System.Convert.ToInt32(args[0].Value), out var p) ? p : throw new SqlError(8179, "Could not find prepared statement with handle " + args[0].Value + ".");
                        RunBatch(sql, args.Skip(1).ToList(), o);
                        outputs.AddRange(args.Skip(1).Where(a => a.Output));
                        break;
                    }
                case "sp_unprepare": _prepared.Remove(System.Convert.ToInt32(args[0].Value)); break;
                default:
                    Procedure(name, args.Select(a => (a.Name, a.Type, a.Value)).ToList(), o);
                    break;
            }
        }
        catch (SqlError e) { o.Error(e, ServerName); }
        o.Finish();
        // The status sent is always 0, because a RETURN value set in a procedure is not passed
        // back, whereas SQL Server sends the procedure's RETURN value in this token.
        w.ReturnStatus(0);
        for (int i = 0; i < outputs.Count; i++) w.ReturnValue(i, outputs[i]);
        w.Done(o.Failed ? TokenWriter.DoneError : (ushort)0, 0, 0, 0xFE);
    }

    public void Reset(TokenWriter w)
    {
        if (TranCount > 0) { try { Run("ROLLBACK"); } catch (SqlError) { } TranCount = 0; }
        _vars.Clear(); _identityInsert.Clear(); _prepared.Clear();
        NoCount = FmtOnly = Browse = DayFirst = false;
        if (!Database.Equals(_loginDatabase, StringComparison.OrdinalIgnoreCase)) { string old = Database; Open(_loginDatabase); w.EnvChange(1, Database, old); }
    }

    byte[] TxnDescriptor => BitConverter.GetBytes((long)Spid << 32 | 1);

    public void BeginTran(TokenWriter w)
    {
        if (TranCount++ == 0)
        {
            // BEGIN IMMEDIATE takes SQLite's write lock on the whole database file at BEGIN
            // TRANSACTION, so a second session's writes wait from that moment, while SQL Server
            // locks rows and pages only as statements touch them.
            Run("BEGIN IMMEDIATE");
            w.EnvChangeBytes(8, TxnDescriptor, Array.Empty<byte>());
        }
    }

    public void CommitTran(TokenWriter w)
    {
        if (TranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (--TranCount == 0)
        {
            Run("COMMIT");
            w.EnvChangeBytes(9, Array.Empty<byte>(), TxnDescriptor);
        }
    }

    public void RollbackTran(TokenWriter w)
    {
        if (TranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        TranCount = 0;
        Run("ROLLBACK");
        w.EnvChangeBytes(10, Array.Empty<byte>(), TxnDescriptor);
    }

    public object ObjectId(string name, string type)
    {
        if (name == null) return null;
        var parts = name.Split('.').Select(p => p.Trim().Trim('[', ']', '"')).ToArray();
        string obj = parts.Last();
        string db = parts.Length >= 3 ? parts[^3] : null;
        // tempdb.dbo.x (not #x) lives in the session's own database, where Translator.Table puts it
        if (db != null && !db.Equals(Database, StringComparison.OrdinalIgnoreCase) && !db.Equals("tempdb", StringComparison.OrdinalIgnoreCase)) return null;
        string t = type?.Trim().ToUpperInvariant();
        bool found = false;
        if (t is null or "U" or "V") { var ti = Catalog.Get(obj, obj.StartsWith('#') ? "temp" : "main"); found = ti != null && (t == null || (t == "V") == ti.IsView); }
        if (!found && t is null or "FN" or "P" or "TR" or "IF" or "TF")
            found = Scalar("SELECT count(*) FROM __tsql_objects WHERE name = " + Translator.Lit(obj) + (t == null ? "" : " AND type = " + Translator.Lit(t))) is long n && n > 0;
        return found ? Functions.ObjectId(obj) : null;
    }

    // ---- statements ----

    void RunStatements(IList<TSqlStatement> list, Output o)
    {
        foreach (var st in list)
        {
            if (_returned) return;
            Exec(st, o);
        }
    }

    (object, SqlType) Eval(ScalarExpression e)
    {
        var tr = new Translator(this);
        var x = tr.Expr(e, new Scope());
        Refresh(tr);
        return (Values.Coerce(Scalar("SELECT " + x.Sql), x.T.Kind == SqlKind.Unknown ? SqlType.Unknown : x.T, DayFirst), x.T);
    }

    bool Test(BooleanExpression b)
    {
        var tr = new Translator(this);
        string sql = "SELECT CASE WHEN " + tr.Bool(b, new Scope()) + " THEN 1 ELSE 0 END";
        Refresh(tr);
        return Scalar(sql) is long l && l == 1;
    }

    void Refresh(Translator tr)
    {
        foreach (var v in tr.Touched) if (Catalog.SystemViews[v].Refresh || v.Equals("sys_databases", StringComparison.OrdinalIgnoreCase)) EnsureSystemView(v);
    }

    void SetVar(string name, object value)
    {
        var t = VarType(name);
        _vars[name] = (t, t.Kind == SqlKind.Unknown ? value : Values.Coerce(value, t, DayFirst));
    }

    void Exec(TSqlStatement st, Output o)
    {
        Command = st switch { SelectStatement => "SELECT", InsertStatement => "INSERT", UpdateStatement => "UPDATE", DeleteStatement => "DELETE", _ => "EXECUTE" };
        if (FmtOnly && st is InsertStatement or UpdateStatement or DeleteStatement) { o?.Done(0, null); return; }
        switch (st)
        {
            case SelectStatement s: Select(s, o); break;
            case InsertStatement i: Dml.Insert(this, i, o); break;
            case UpdateStatement u: Dml.Update(this, u, o); break;
            case DeleteStatement d: Dml.Delete(this, d, o); break;
            case BeginEndBlockStatement b: RunStatements(b.StatementList.Statements, o); break;
            case IfStatement ifs:
                if (Test(ifs.Predicate)) Exec(ifs.ThenStatement, o);
                else if (ifs.ElseStatement != null) Exec(ifs.ElseStatement, o);
                break;
            case WhileStatement ws:
                for (int guard = 0; Test(ws.Predicate) && !_returned; guard++)
                {
                    // SQL Server sets no cap on WHILE iterations, but this stub raises an error
                    // after about a million passes.
                    if (guard > 1_000_000) throw new SqlError(50000, "WHILE loop ran too long.");
                    Exec(ws.Statement, o);
                }
                break;
            case DeclareVariableStatement dv:
                foreach (var d in dv.Declarations)
                {
                    _vars[d.VariableName.Value] = (Translator.TypeOf(d.DataType), null);
                    if (d.Value != null) SetVar(d.VariableName.Value, Eval(d.Value).Item1);
                }
                break;
            case SetVariableStatement sv:
                {
                    var cur = _vars.TryGetValue(sv.Variable.Name, out var c) ? c.Value : throw new SqlError(137, "Must declare the scalar variable \"" + sv.Variable.Name + "\".");
                    object v = Eval(sv.Expression).Item1;
                    if (sv.AssignmentKind != AssignmentKind.Equals) v = Dml.Compound(sv.AssignmentKind, cur, v);
                    SetVar(sv.Variable.Name, v);
                    break;
                }
            case ReturnStatement rs:
                _return = rs.Expression == null ? null : Eval(rs.Expression).Item1;
                _returned = true;
                break;
            case PrintStatement ps: o?.Info(Functions.Text(Eval(ps.Expression).Item1) ?? "", ServerName); break;
            case RaiseErrorStatement re:
                {
                    string msg = Functions.Text(Eval(re.FirstParameter).Item1);
                    int sev = System.Convert.ToInt32(Eval(re.SecondParameter).Item1);
                    var args = re.OptionalParameters.Select(p => Eval(p).Item1).ToList();
                    int ai = 0;
                    // Each %-specification is replaced by the plain text of the next argument,
                    // with flags and width ignored, unlike SQL Server's printf-style formatting of
                    // RAISERROR arguments.
                    msg = System.Text.RegularExpressions.Regex.Replace(msg ?? "", "%[-+ 0#]*[0-9]*[disuxXo]", m => ai < args.Count ? Functions.Text(args[ai++]) : m.Value);
                    if (sev <= 10) o?.Info(msg, ServerName); else throw new SqlError(50000, msg, sev);
                    break;
                }
            case BeginTransactionStatement: BeginTran(o?.Env() ?? new TokenWriter()); o?.Done(0, null); break;
            case CommitTransactionStatement: CommitTran(o?.Env() ?? new TokenWriter()); o?.Done(0, null); break;
            case RollbackTransactionStatement: RollbackTran(o?.Env() ?? new TokenWriter()); o?.Done(0, null); break;
            // SAVE TRANSACTION is accepted but marks nothing, and ROLLBACK TRANSACTION above
            // always undoes the whole transaction, whereas in SQL Server a rollback to a savepoint
            // name keeps the work done before it.
            case SaveTransactionStatement: break;
            case PredicateSetStatement ps:
                {
                    bool on = ps.IsOn;
                    if (ps.Options.HasFlag(SetOptions.NoCount)) NoCount = on;
                    if (ps.Options.HasFlag(SetOptions.FmtOnly)) FmtOnly = on;
                    if (ps.Options.HasFlag(SetOptions.NoBrowsetable)) Browse = on;
                    break;
                }
            case SetCommandStatement sc:
                foreach (var c in sc.Commands.OfType<GeneralSetCommand>())
                {
                    string val = (c.Parameter as Literal)?.Value ?? (c.Parameter as ColumnReferenceExpression)?.MultiPartIdentifier.Identifiers.Last().Value ?? "";
                    // Only whether the format begins with d is kept, so ydm counts as month-first.
                    // Any language but English also turns on day-first dates here, while in SQL
                    // Server each language has its own date format, such as ymd for Japanese.
                    if (c.CommandType.ToString() == "DateFormat") DayFirst = val.StartsWith("d", StringComparison.OrdinalIgnoreCase);
                    if (c.CommandType.ToString() == "Language") DayFirst = !val.Equals("us_english", StringComparison.OrdinalIgnoreCase) && !val.Equals("english", StringComparison.OrdinalIgnoreCase);
                }
                break;
            case SetIdentityInsertStatement sii:
                if (sii.IsOn) _identityInsert.Add(sii.Table.BaseIdentifier.Value); else _identityInsert.Remove(sii.Table.BaseIdentifier.Value);
                break;
            // These SET commands are accepted with no effect, whereas in SQL Server SET ROWCOUNT,
            // for one, caps the rows a statement returns or changes, and the isolation level
            // changes locking.
            case SetTransactionIsolationLevelStatement: case SetRowCountStatement: case SetTextSizeStatement: case SetStatisticsStatement: case SetOffsetsStatement: case SetErrorLevelStatement: break;
            case UseStatement us:
                {
                    string old = Database;
                    Open(us.DatabaseName.Value);
                    o?.Env().EnvChange(1, Database, old);
                    o?.Info("Changed database context to '" + Database + "'.", ServerName);
                    break;
                }
            case ExecuteStatement es: ExecuteProc(es, o); break;
            case CreateDatabaseStatement cd:
                if (!_server.CreateDatabase(cd.DatabaseName.Value)) throw new SqlError(1801, "Database '" + cd.DatabaseName.Value + "' already exists. Choose a different database name.");
                o?.Done(0, null);
                break;
            case DropDatabaseStatement dd:
                foreach (var d in dd.Databases)
                    if (!_server.DropDatabase(d.Value) && !dd.IsIfExists) throw new SqlError(3701, "Cannot drop the database '" + d.Value + "', because it does not exist or you do not have permission.");
                break;
            case AlterDatabaseSetStatement ad:
                {
                    string db = ad.UseCurrent ? Database : ad.DatabaseName.Value;
                    if (TranCount > 0) throw new SqlError(226, "ALTER DATABASE statement not allowed within multi-statement transaction.");
                    foreach (var opt in ad.Options)
                        switch (opt.OptionKind)
                        {
                            case DatabaseOptionKind.CompatibilityLevel when opt is LiteralDatabaseOption { Value: IntegerLiteral lv }:
                                int level = int.Parse(lv.Value);
                                if (level is not (90 or 100 or 110)) throw new SqlError(15048, "Valid values of the database compatibility level are 90, 100, or 110.");
                                _server.CompatibilityLevel(db, level);
                                break;
                            case DatabaseOptionKind.SingleUser: case DatabaseOptionKind.MultiUser:
                                _server.SetSingleUser(db, opt.OptionKind == DatabaseOptionKind.SingleUser, this, ad.Termination?.ImmediateRollback == true);
                                break;
                            case DatabaseOptionKind.ReadCommittedSnapshot when opt is OnOffDatabaseOption { OptionState: OptionState.On }:
                                if (!_server.Exists(db)) throw new SqlError(5011, "User does not have permission to alter database '" + db + "', the database does not exist, or the database is not in a state that allows access checks.");
                                break; // SQLite's WAL journal already gives readers the last committed rows without waiting for writers
                            default: throw new SqlError(40000, "This SQL Server stand-in does not serve ALTER DATABASE SET " + opt.OptionKind + ".");
                        }
                    o?.Done(0, null);
                    break;
                }
            case CreateFunctionStatement or CreateProcedureStatement:
                {
                    string text = Text(st);
                    var r = DefineRoutine(text, register: true);
                    if (ObjectId(r.Name, null) != null && Scalar("SELECT count(*) FROM __tsql_objects WHERE name = " + Translator.Lit(r.Name)) is long n && n > 0)
                        throw new SqlError(2714, "There is already an object named '" + r.Name + "' in the database.");
                    Run("INSERT INTO __tsql_objects (name, type, crdate, definition) VALUES (" + Translator.Lit(r.Name) + ", " + Translator.Lit(r.Type) + ", getdate(), " + Translator.Lit(text) + ")");
                    o?.Done(0, null);
                    break;
                }
            case CreateTriggerStatement ct: Ddl.CreateTrigger(this, ct, Text(st)); o?.Done(0, null); break;
            case DropFunctionStatement or DropProcedureStatement or DropTriggerStatement:
                foreach (var obj in ((DropObjectsStatement)st).Objects)
                {
                    string n = obj.BaseIdentifier.Value;
                    if (st is DropTriggerStatement) foreach (var suffix in new[] { "", "__insert", "__update", "__delete" }) Run("DROP TRIGGER IF EXISTS " + Translator.Q(n + suffix));
                    if (Run("DELETE FROM __tsql_objects WHERE name = " + Translator.Lit(n)) == 0 && !((DropObjectsStatement)st).IsIfExists)
                        throw new SqlError(3701, "Cannot drop the object '" + n + "', because it does not exist or you do not have permission.");
                    Routines.Remove(n);
                }
                break;
            default:
                Ddl.Exec(this, st, o);
                break;
        }
    }

    static string Text(TSqlFragment f) => string.Concat(Enumerable.Range(f.FirstTokenIndex, f.LastTokenIndex - f.FirstTokenIndex + 1).Select(i => f.ScriptTokenStream[i].Text));

    void Select(SelectStatement s, Output o)
    {
        var tr = new Translator(this) { Browse = Browse };
        string sql = tr.Query(s.QueryExpression, null, out var cols, top: true);
        Refresh(tr);
        var spec = s.QueryExpression as QuerySpecification;
        if (spec != null && spec.SelectElements.Any(e => e is SelectSetVariable))
        {
            if (FmtOnly) return;
            var rows = Rows(sql, out _);
            if (rows.Count > 0)
            {
                var last = rows[^1];
                for (int i = 0; i < spec.SelectElements.Count; i++)
                    if (spec.SelectElements[i] is SelectSetVariable sv)
                        SetVar(sv.Variable.Name, sv.AssignmentKind == AssignmentKind.Equals ? last[i] : Dml.Compound(sv.AssignmentKind, _vars[sv.Variable.Name].Value, last[i]));
            }
            RowCount = rows.Count;
            return;
        }
        if (s.Into != null) { Dml.SelectInto(this, s.Into, sql, cols, o); return; }
        if (FmtOnly) sql = "SELECT * FROM (" + sql + ") LIMIT 0";
        var data = Rows(sql, out var decl);
        var rs = new ResultSet { Rows = data };
        for (int i = 0; i < cols.Count; i++)
        {
            var c = cols[i];
            if (c.Type.Kind == SqlKind.Unknown) c.Type = i < decl.Length && SqlType.Parse(decl[i]) is { Kind: not SqlKind.Unknown } dt && data.All(r => r[i] == null || r[i] is string == dt.IsString) ? dt : Infer(data, i);
            if (!Browse) { c.Key = false; }
            rs.Columns.Add(c);
        }
        RowCount = data.Count;
        if (o == null) return;
        o.Result(rs, Browse);
        o.Done(TokenWriter.CmdSelect, NoCount ? null : data.Count);
    }

    static SqlType Infer(List<object[]> rows, int i)
    {
        SqlType t = null;
        int len = 1;
        foreach (var r in rows)
        {
            var v = r[i];
            if (v == null) continue;
            var vt = Values.TypeOf(v);
            if (v is string s) len = Math.Max(len, s.Length);
            if (t == null || (vt.Kind == SqlKind.BigInt && t.Kind == SqlKind.Int) || (vt.Kind == SqlKind.Float && t.IsInteger)) t = vt;
            else if (vt.Kind != t.Kind && !(vt.IsInteger && t.Kind == SqlKind.Float)) t = SqlType.NVarChar;
        }
        if (t == null) return SqlType.Int;
        if (t.Kind == SqlKind.NVarChar) return new SqlType(SqlKind.NVarChar, len > 4000 ? -1 : Math.Max(len, 1));
        return t;
    }

    // ---- EXEC ----

    void ExecuteProc(ExecuteStatement es, Output o)
    {
        if (es.ExecuteSpecification.ExecutableEntity is not ExecutableProcedureReference pr || pr.ProcedureReference?.ProcedureReference == null)
        {
            if (es.ExecuteSpecification.ExecutableEntity is ExecutableStringList sl)
            {
                string sql = string.Concat(sl.Strings.Select(s => Functions.Text(Eval(s).Item1)));
                foreach (var b in Parse(sql).Batches) RunStatements(b.Statements, o);
                // The string runs with the batch's own variables in view, whereas SQL Server runs
                // EXEC of a string in a new scope where the caller's variables are not declared.
                return;
            }
            throw Translator.NotServed(es);
        }
        string name = pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value;
        var args = pr.Parameters.Select(p => { var (v, t) = Eval(p.ParameterValue); return (p.Variable?.Name, t, v); }).ToList();
        if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            var saved = _vars;
            // As in the RPC form, the declaration list in the second argument is not read: unnamed
            // arguments are dropped, and each variable's type comes from its value's expression,
            // or NVARCHAR where that type is unknown.
            var inner = args.Skip(2).Where(a => a.Item1 != null).Select(a => new RpcParam { Name = a.Item1, Type = a.t.Kind == SqlKind.Unknown ? SqlType.NVarChar : a.t, Value = a.v }).ToList();
            try { foreach (var b in Parse(Functions.Text(args[0].v)).Batches) { _vars = inner.ToDictionary(a => a.Name, a => (a.Type, a.Value), StringComparer.OrdinalIgnoreCase); RunStatements(b.Statements, o); } }
            finally { _vars = saved; }
            return;
        }
        Procedure(name, args, o);
    }

    /// <summary>System procedures the program calls, and procedures created with CREATE PROCEDURE.</summary>
    void Procedure(string name, List<(string Name, SqlType Type, object Value)> args, Output o)
    {
        ResultSet Table(string cols, params object[][] rows)
        {
            var rs = new ResultSet();
            foreach (var c in cols.Split(',')) { var p = c.Trim().Split(' '); rs.Columns.Add(new OutCol { Name = p[0], Type = SqlType.Parse(p[1]) }); }
            rs.Rows.AddRange(rows);
            return rs;
        }
        switch (name.ToLowerInvariant())
        {
            case "sp_helpsrvrolemember":
                {
                    string role = args.Count > 0 ? Functions.Text(args[0].Value) : "sysadmin";
                    var rs = Table("ServerRole NVARCHAR(128), MemberName NVARCHAR(128), MemberSID VARBINARY(85)");
                    // This is a fixed answer: sa with a one-byte SID is the only sysadmin member
                    // and every other role is empty, whatever logins exist, whereas SQL Server
                    // lists the real members.
                    if (role.Equals("sysadmin", StringComparison.OrdinalIgnoreCase)) rs.Rows.Add(new object[] { "sysadmin", "sa", new byte[] { 1 } });
                    o?.Result(rs, false); o?.Done(TokenWriter.CmdSelect, rs.Rows.Count);
                    return;
                }
            case "sp_helpuser":
                {
                    // This is one fixed dbo row whatever the database or arguments, whereas SQL
                    // Server's sp_helpuser lists the users of the current database.
                    var rs = Table("UserName NVARCHAR(128), RoleName NVARCHAR(128), LoginName NVARCHAR(128), DefDBName NVARCHAR(128), DefSchemaName NVARCHAR(128), UserID INT, SID VARBINARY(85)",
                        new object[] { "dbo", "db_owner", "sa", "master", "dbo", 1L, new byte[] { 1 } });
                    o?.Result(rs, false); o?.Done(TokenWriter.CmdSelect, rs.Rows.Count);
                    return;
                }
            case "sp_rename":
                Ddl.Rename(this, Functions.Text(args[0].Value), Functions.Text(args[1].Value), args.Count > 2 ? Functions.Text(args[2].Value) : null);
                o?.Info("Caution: Changing any part of an object name could break scripts and stored procedures.", ServerName);
                return;
        }
        if (!Routines.TryGetValue(name, out var r) || r.Type != "P") throw new SqlError(2812, "Could not find stored procedure '" + name + "'.");
        var saved = _vars;
        _vars = new(StringComparer.OrdinalIgnoreCase);
        try
        {
            for (int i = 0; i < r.Params.Count; i++)
            {
                var p = r.Params[i];
                int k = args.FindIndex(a => string.Equals(a.Name, p.Name, StringComparison.OrdinalIgnoreCase));
                object v = k >= 0 ? args[k].Value : i < args.Count && args[i].Name == null ? args[i].Value : p.Default != null ? null : throw new SqlError(201, "Procedure or function '" + r.Name + "' expects parameter '" + p.Name + "', which was not supplied.");
                _vars[p.Name] = (p.Type, Values.Coerce(v, p.Type, DayFirst));
                if (k < 0 && !(i < args.Count && args[i].Name == null) && p.Default != null) SetVar(p.Name, Eval(p.Default).Item1);
            }
            _returned = false;
            RunStatements(r.Body, o);
            _returned = false;
        }
        finally { _vars = saved; }
    }

    // used by Dml/Ddl
    public List<object[]> Query(string sql, out string[] decl) => Rows(sql, out decl);
    public object Value(string sql) => Scalar(sql);
    public bool IdentityInsert(string table) => _identityInsert.Contains(table);
    public (object, SqlType) Evaluate(ScalarExpression e) => Eval(e);
    public void Touch(Translator tr) => Refresh(tr);
    public static string SourceText(TSqlFragment f) => Text(f);
    public static TSqlScript ParseScript(string sql) => Parse(sql);
    public void Forget(string routine) => Routines.Remove(routine);
}
