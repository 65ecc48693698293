// Stand-in for Microsoft SQL Server: start-up, command line and the server's catalogue of databases.
// Usage: SqlServer --port N --user U --password P --data FOLDER [--create NAME=SCRIPTFILE]... [--trace]
using System.Net;
using System.Net.Sockets;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

/// <summary>
/// Starts the server: it reads the command line, creates the SQLite-backed catalogue in the data
/// folder, and runs each --create script in a new session, batch by batch, splitting at GO lines.
/// It then serves TDS clients on one thread each.
/// </summary>
class SqlError : Exception
{
    public int Number; public byte Class;
    public SqlError(int number, string msg, byte cls = 16) : base(msg) { Number = number; Class = cls; }
}

/// <summary>The server: its login, its data folder and the databases it holds (one SQLite file each, listed in master).</summary>
class Server
{
    public string Dir, User = "sa", Password = "";
    readonly object gate = new object();

    /// <summary>
    /// master.mdf is a SQLite file that holds only the list of the other databases, not a SQL
    /// Server data file.
    /// </summary>
    public string MasterFile => Path.Combine(Dir, "master.mdf");

    public void Init()
    {
        Directory.CreateDirectory(Dir);
        using var c = new SqliteConnection("Data Source=" + MasterFile + ";Pooling=False");
        c.Open();
        using var cmd = c.CreateCommand();
        cmd.CommandText = "CREATE TABLE IF NOT EXISTS __databases(name TEXT PRIMARY KEY COLLATE NOCASE, file TEXT, collation TEXT, created TEXT)";
        cmd.ExecuteNonQuery();
    }

    T Master<T>(Func<SqliteCommand, T> f)
    {
        lock (gate)
        {
            using var c = new SqliteConnection("Data Source=" + MasterFile + ";Pooling=False");
            c.Open();
            using var cmd = c.CreateCommand();
            return f(cmd);
        }
    }

    /// <summary>name, file, collation, id of every database, master first.</summary>
    public List<(string name, string file, string collation, int id)> List()
    {
        // Only master is listed, so the system databases tempdb, model and msdb that SQL Server
        // always has are absent, although user database ids still start at 5 as they do there.
        var l = new List<(string, string, string, int)> { ("master", MasterFile, "SQL_Latin1_General_CP1_CI_AS", 1) };
        Master(cmd =>
        {
            cmd.CommandText = "SELECT name, file, collation, rowid FROM __databases ORDER BY rowid";
            using var r = cmd.ExecuteReader();
            while (r.Read()) l.Add((r.GetString(0), r.GetString(1), r.GetString(2), (int)r.GetInt64(3) + 4));
            return 0;
        });
        return l;
    }

    public (string name, string file, string collation, int id)? Find(string name) =>
        List().Where(d => string.Equals(d.name, name, StringComparison.OrdinalIgnoreCase)).Select(d => ((string, string, string, int)?)d).FirstOrDefault();
    public bool Exists(string name) => Find(name) != null;
    public string Canonical(string name) => Find(name)?.name ?? name;
    public string FileOf(string name) => Find(name)?.file ?? throw new SqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");

    public void Register(string name, string file)
    {
        if (Exists(name)) throw new SqlError(1801, $"Database '{name}' already exists. Choose a different database name.");
        Master(cmd =>
        {
            cmd.CommandText = "INSERT INTO __databases VALUES(@n, @f, 'SQL_Latin1_General_CP1_CI_AS', @d)";
            cmd.Parameters.AddWithValue("@n", name); cmd.Parameters.AddWithValue("@f", file);
            cmd.Parameters.AddWithValue("@d", DateTime.Now.ToString(Conv.DateFormat));
            return cmd.ExecuteNonQuery();
        });
    }
    public void Unregister(string name) => Master(cmd =>
    {
        cmd.CommandText = "DELETE FROM __databases WHERE name=@n"; cmd.Parameters.AddWithValue("@n", name); return cmd.ExecuteNonQuery();
    });
    public void SetCollation(string name, string coll) => Master(cmd =>
    {
        cmd.CommandText = "UPDATE __databases SET collation=@c WHERE name=@n";
        cmd.Parameters.AddWithValue("@n", name); cmd.Parameters.AddWithValue("@c", coll); return cmd.ExecuteNonQuery();
    });

    /// <summary>Path as the client wrote it (possibly with backslashes), as a path of this machine.</summary>
    public static string LocalPath(string p)
    {
        if (File.Exists(p) || Directory.Exists(Path.GetDirectoryName(p) ?? "")) return p;
        return p.Replace('\\', '/');
    }

    static int Main(string[] args)
    {
        var srv = new Server(); int port = 1433; var creates = new List<(string, string)>();
        for (int i = 0; i < args.Length; i++)
        {
            string a = args[i].ToLowerInvariant(), v = i + 1 < args.Length ? args[i + 1] : "";
            if (a == "--port") { port = int.Parse(v); i++; }
            else if (a == "--user") { srv.User = v; i++; }
            else if (a == "--password") { srv.Password = v; i++; }
            else if (a == "--data") { srv.Dir = Path.GetFullPath(v); i++; }
            else if (a == "--trace") Session.Trace = true;
            else if (a == "--create") { int eq = v.IndexOf('='); creates.Add((v[..eq], v[(eq + 1)..])); i++; }
            else { Console.Error.WriteLine("unknown argument " + args[i]); return 2; }
        }
        if (srv.Dir == null) { Console.Error.WriteLine("usage: SqlServer --port N --user U --password P --data FOLDER [--create NAME=SCRIPT]..."); return 2; }
        srv.Init();
        foreach (var (name, script) in creates)
        {
            if (srv.Exists(name)) continue;
            var s = new Session(srv, "master");
            s.RunBatch("CREATE DATABASE [" + name.Replace("]", "]]") + "]", false);
            s.ChangeDatabase(name);
            var batch = new System.Text.StringBuilder();
            foreach (var line in File.ReadAllLines(script).Append("GO"))
            {
                if (line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase))
                {
                    if (batch.ToString().Trim().Length > 0)
                        foreach (var e in s.RunBatch(batch.ToString(), false)) Console.Error.WriteLine($"{Path.GetFileName(script)}: Msg {e.Number}: {e.Message}");
                    batch.Clear();
                }
                else batch.AppendLine(line);
            }
            s.Close();
        }
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"listening on 127.0.0.1:{port}");
        Console.Out.Flush();
        while (true)
        {
            var c = listener.AcceptTcpClient();
            c.NoDelay = true;
            new Thread(() => new TdsConnection(c, srv).Run()) { IsBackground = true }.Start();
        }
    }
}
