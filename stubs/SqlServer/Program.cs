// SQL Server stand-in: the server process: command line, databases in a data folder, start-up scripts, the TCP listener on 127.0.0.1.
using System.Net;
using System.Net.Sockets;

namespace SqlServerStub;

sealed class Server
{
    public const string Version = "Microsoft SQL Server 2012 - 11.0.7001.0 (X64) (stand-in over SQLite)";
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
        lock (_sessions) if (_sessions.Any(s => string.Equals(s.Database, name, StringComparison.OrdinalIgnoreCase))) throw new SqlError(3702, "Cannot drop database \"" + name + "\" because it is currently in use.");
        foreach (var x in new[] { f, f + "-wal", f + "-shm" }) File.Delete(x);
        return true;
    }

    public IEnumerable<(string name, DateTime created, string path)> Databases() =>
        Directory.EnumerateFiles(_dataDir, "*.sqlite").OrderBy(f => f).Select(f => (Path.GetFileNameWithoutExtension(f), File.GetCreationTime(f), f));

    public int DatabaseId(string name) => Databases().Select((d, i) => (d.name, i)).FirstOrDefault(d => string.Equals(d.name, name, StringComparison.OrdinalIgnoreCase)).i + 1;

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
