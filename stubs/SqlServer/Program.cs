// SQL Server stand-in: the server process: command line, databases in a data folder, start-up scripts, the TCP listener on 127.0.0.1.
using System.Net;
using System.Net.Sockets;

namespace SqlServerStub;

sealed class Server
{
    public const string ProductVersion = "11.0.7001.0"; // SQL Server 2012, as the pre-login answer says
    public const string Version = "Microsoft SQL Server 2012 - " + ProductVersion + " (X64) (stand-in over SQLite)";
    public string Name = "127.0.0.1", DefaultDatabase = "master";
    readonly string _dataDir;
    readonly List<Session> _sessions = new();

    public Server(string dataDir)
    {
        _dataDir = Path.GetFullPath(dataDir);
        Directory.CreateDirectory(_dataDir);
        CreateDatabase("master");
    }

    string FileOf(string name) => Directory.EnumerateFiles(_dataDir, "*.sqlite").FirstOrDefault(f => string.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase));

    public string DatabasePath(string name) => FileOf(name.Trim('[', ']'));
    public bool Exists(string name) => FileOf(name) != null;

    public bool CreateDatabase(string name)
    {
        if (FileOf(name) != null) return false;
        if (name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0) throw new SqlError(1801, "Invalid database name '" + name + "'.");
        File.WriteAllBytes(Path.Combine(_dataDir, name + ".sqlite"), Array.Empty<byte>());
        return true;
    }

    public bool DropDatabase(string name)
    {
        var f = FileOf(name);
        if (f == null) return false;
        // A connection that its client has just closed ends its session once the server reads the closed socket.
        for (var until = DateTime.UtcNow.AddSeconds(2); ; Thread.Sleep(20))
        {
            lock (_sessions) if (!_sessions.Any(s => string.Equals(s.Database, name, StringComparison.OrdinalIgnoreCase))) break;
            // SQL Server refuses DROP DATABASE at once with error 3702 while the database is in
            // use, but this stub first waits up to two seconds for the other sessions to leave.
            if (DateTime.UtcNow > until) throw new SqlError(3702, "Cannot drop database \"" + name + "\" because it is currently in use.");
        }
        foreach (var x in new[] { f, f + "-wal", f + "-shm" }) File.Delete(x);
        return true;
    }

    public IEnumerable<(string name, DateTime created, string path)> Databases() =>
        Directory.EnumerateFiles(_dataDir, "*.sqlite").OrderBy(f => f).Select(f => (Path.GetFileNameWithoutExtension(f), File.GetCreationTime(f), f));

    /// <summary>
    /// Ids follow the name order of the data files, so they shift when databases are created or
    /// dropped, and master need not be 1, unlike SQL Server's fixed database_id; a name with no
    /// file gives 1 here.
    /// </summary>
    public int DatabaseId(string name) => Databases().Select((d, i) => (d.name, i)).FirstOrDefault(d => string.Equals(d.name, name, StringComparison.OrdinalIgnoreCase)).i + 1;

    /// <summary>A database's compatibility level (ALTER DATABASE ... SET COMPATIBILITY_LEVEL), kept in its file's user_version; 110 until set.</summary>
    public int CompatibilityLevel(string name, int? set = null)
    {
        string path = DatabasePath(name) ?? throw new SqlError(911, "Database '" + name + "' does not exist. Make sure that the name is entered correctly.");
        using var db = new Microsoft.Data.Sqlite.SqliteConnection("Data Source=" + path + ";Pooling=False;Default Timeout=30");
        db.Open();
        using var cmd = db.CreateCommand();
        cmd.CommandText = set is int level ? "PRAGMA user_version = " + level : "PRAGMA user_version";
        if (set != null) { cmd.ExecuteNonQuery(); return set.Value; }
        return cmd.ExecuteScalar() is long v && v != 0 ? (int)v : 110;
    }

    readonly HashSet<string> _singleUser = new(StringComparer.OrdinalIgnoreCase);

    /// <summary>ALTER DATABASE ... SET SINGLE_USER / MULTI_USER: in single-user mode one session at a time may use the database.</summary>
    public void SetSingleUser(string name, bool single, Session caller, bool rollbackImmediate)
    {
        if (!Exists(name)) throw new SqlError(911, "Database '" + name + "' does not exist. Make sure that the name is entered correctly.");
        lock (_sessions)
        {
            if (!single) { _singleUser.Remove(name); return; }
            var others = _sessions.Where(s => s != caller && string.Equals(s.Database, name, StringComparison.OrdinalIgnoreCase)).ToList();
            if (others.Count > 0 && !rollbackImmediate) throw new SqlError(5061, "ALTER DATABASE failed because a lock could not be placed on database '" + name + "'. Try again later.");
            foreach (var s in others) { _sessions.Remove(s); s.Kill?.Invoke(); } // WITH ROLLBACK IMMEDIATE: their connections end, their transactions roll back
            _singleUser.Add(name);
        }
    }

    /// <summary>Error 924 when a session would enter a single-user database that another session is in.</summary>
    public void CheckSingleUser(string name, Session entering)
    {
        lock (_sessions)
            if (_singleUser.Contains(name) && _sessions.Any(s => s != entering && string.Equals(s.Database, name, StringComparison.OrdinalIgnoreCase)))
                throw new SqlError(924, "Database '" + name + "' is already open and can only have one user at a time.", 14);
    }

    public void Register(Session s) { lock (_sessions) _sessions.Add(s); }
    public void Unregister(Session s) { lock (_sessions) _sessions.Remove(s); }
    public List<Session> Sessions() { lock (_sessions) return _sessions.ToList(); }

    /// <summary>Creates a database from a T-SQL script (batches separated by GO) when it does not exist yet.</summary>
    public void Init(string name, string script)
    {
        if (!CreateDatabase(name)) return;
        var w = new TokenWriter();
        using (var s = new Session(this, name, "sa", 0)) s.ExecuteBatch(File.ReadAllText(script), null, w, inProc: false);
        var errors = Errors(w.ToArray());
        if (errors.Count == 0) { Console.WriteLine("created database " + name + " from " + script); return; }
        DropDatabase(name);
        throw new InvalidOperationException("database " + name + " from " + script + ": " + string.Join("; ", errors));
    }

    /// <summary>The messages of the ERROR tokens in a reply.</summary>
    static List<string> Errors(byte[] d)
    {
        var list = new List<string>();
        for (int p = 0; p < d.Length;)
        {
            byte t = d[p];
            if (t is 0xFD or 0xFE or 0xFF) { p += 13; continue; }
            if (t == 0x79) { p += 5; continue; }
            int len = BitConverter.ToUInt16(d, p + 1);
            if (t == 0xAA) { int n = BitConverter.ToUInt16(d, p + 9); list.Add(System.Text.Encoding.Unicode.GetString(d, p + 11, n * 2)); }
            if (t is not (0xAA or 0xAB or 0xE3)) break;
            p += 3 + len;
        }
        return list;
    }

    static int Main(string[] args)
    {
        int port = 14330;
        string data = "sqlserver-data";
        var inits = new List<(string, string)>();
        for (int i = 0; i < args.Length; i++)
        {
            switch (args[i])
            {
                case "--port": port = int.Parse(args[++i]); break;
                case "--data": data = args[++i]; break;
                case "--init": { var kv = args[++i].Split('=', 2); inits.Add((kv[0], kv[1])); break; }
                default:
                    Console.Error.WriteLine("usage: SqlServerStub [--port 14330] [--data <folder>] [--init <database>=<script.sql>]...");
                    return 2;
            }
        }
        var server = new Server(data);
        try { foreach (var (db, script) in inits) server.Init(db, script); }
        catch (Exception ex) { Console.Error.WriteLine(ex.Message); return 1; }
        // The stub listens on the loopback address only, on port 14330 unless --port says
        // otherwise, not on SQL Server's usual 1433.
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," + port + " (data in " + Path.GetFullPath(data) + ")");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            client.NoDelay = true;
            new Thread(() => new TdsConnection(client, server).Run()) { IsBackground = true }.Start();
        }
    }
}
