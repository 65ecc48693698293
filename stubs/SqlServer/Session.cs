// Stand-in for Microsoft SQL Server: one connection's session. Runs T-SQL batches, RPC calls and stored procedures
// (DECLARE/SET/IF/WHILE/BEGIN…END), the server-level commands (CREATE DATABASE … FOR ATTACH, sp_detach_db, BACKUP,
// RESTORE, ALTER DATABASE, DBCC) and DDL, and hands each DML/SELECT statement, translated, to SQLite.
using System.Globalization;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

/// <summary>
/// Runs one connection's batches and RPCs: Run walks the parser's tree, Statement dispatches on the
/// first word, and expressions and DML run on the session's SQLite connection with Ctx variables
/// bound as parameters. Result columns are typed from their declared type or from the values, then
/// written through TdsWriter.
/// </summary>
class Var { public string Type; public object Val; }
class Ctx { public Dictionary<string, Var> V = new(StringComparer.OrdinalIgnoreCase); }
enum Flow { Next, Return, Break, Continue }

class TableInfo
{
    public string Name; public bool IsView; public string Identity;
    public List<(string name, string type, bool notNull, string dflt)> Cols = new();
    public string TypeOf(string col) => Cols.FirstOrDefault(c => string.Equals(c.name, col, StringComparison.OrdinalIgnoreCase)).type;
}

partial class Session
{
    public readonly Server Srv; public string Db; public SqliteConnection Conn; public TdsWriter W = new TdsWriter();
    readonly string loginDb; public long? Identity; long rowCount; bool noCount, inTx; int procDepth;
    readonly List<SqlError> errors = new();
    readonly Dictionary<string, TableInfo> infos = new(StringComparer.OrdinalIgnoreCase);
    HashSet<string> textCols;

    public Session(Server s, string db) { Srv = s; loginDb = db; Open(db); }

    void Open(string db)
    {
        var file = Srv.FileOf(db);
        Conn?.Dispose(); inTx = false;
        Db = Srv.Canonical(db); Conn = OpenFile(file, true); Invalidate();
    }
    void Invalidate() { infos.Clear(); textCols = null; }
    long schemaVersion = -1;
    /// <summary>Forgets what it knew of the tables when any connection has changed them.</summary>
    void CheckSchema()
    {
        var v = (long)Scalar(Conn, "PRAGMA schema_version");
        if (v != schemaVersion) { Invalidate(); schemaVersion = v; }
    }

    public SqliteConnection OpenFile(string file, bool init)
    {
        var c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file, Pooling = false }.ToString());
        c.Open();
        Functions.Register(c, this);
        // A locked database is waited on for at most 20 seconds and then fails with error 1222
        // (see Map), whereas SQL Server by default waits without limit unless LOCK_TIMEOUT is set.
        Exec(c, "PRAGMA busy_timeout=20000; PRAGMA trusted_schema=ON;");
        if (init && (long)Scalar(c, "SELECT count(*) FROM sqlite_master WHERE name='__procs'") == 0)
            Exec(c, Functions.SupportObjects);
        return c;
    }
    static void Exec(SqliteConnection c, string sql) { using var cmd = c.CreateCommand(); cmd.CommandText = sql; cmd.ExecuteNonQuery(); }
    static object Scalar(SqliteConnection c, string sql, params (string, object)[] ps)
    {
        using var cmd = c.CreateCommand(); cmd.CommandText = sql;
        foreach (var (n, v) in ps) cmd.Parameters.AddWithValue(n, v ?? DBNull.Value);
        return cmd.ExecuteScalar();
    }

    public void Close() { if (inTx) try { Exec(Conn, "ROLLBACK"); } catch { } Conn?.Dispose(); Conn = null; }

    /// <summary>sp_reset_connection: a pooled connection is handed to a new user.</summary>
    public void Reset()
    {
        if (inTx) { try { Exec(Conn, "ROLLBACK"); } catch { } inTx = false; }
        if (!string.Equals(Db, loginDb, StringComparison.OrdinalIgnoreCase) && Srv.Exists(loginDb)) Open(loginDb);
        noCount = false; Identity = null;
    }

    public void ChangeDatabase(string name)
    {
        if (!Srv.Exists(name)) throw new SqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");
        if (inTx) throw new SqlError(226, "USE statement not allowed within multi-statement transaction.");
        string old = Db; Open(name);
        W.EnvChange(1, Db, old);
        W.Message(false, 5701, 0, $"Changed database context to '{Db}'.");
    }

    // ------------------------------------------------------------ requests
    public List<SqlError> RunBatch(string sql, bool rpc, Ctx ctx = null)
    {
        errors.Clear();
        try
        {
            CheckSchema();
            if (Trace) Console.Error.WriteLine($"[{Db}] batch: {sql.Trim()}");
            var block = new Parser(sql).ParseAll();
            Run(block, ctx ?? new Ctx());
        }
        catch (SqlError e) { Fail(e); }
        catch (SqliteException e) { Fail(Map(e)); }
        catch (Exception e) when (e is not IOException) { Fail(new SqlError(50000, e.Message)); }
        if (!rpc) W.Done(0xFD, errors.Count > 0 ? 2 : 0, 0, 0);
        return new List<SqlError>(errors);
    }

    public static bool Trace;
    void Fail(SqlError e)
    {
        if (Trace) Console.Error.WriteLine($"  -> Msg {e.Number}: {e.Message}");
        errors.Add(e);
        W.Message(true, e.Number, e.Class, e.Message);
    }

    public void RunRpc(string name, List<(string name, object value, string type)> ps)
    {
        errors.Clear();
        procDepth++;
        try
        {
            CheckSchema();
            if (Trace) Console.Error.WriteLine($"[{Db}] rpc {name}: " + string.Join(", ", ps.Select(p => p.name + "=" + p.value)));
            if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                var ctx = new Ctx();
                foreach (var p in ps.Skip(2)) ctx.V[Key(p.name.Trim())] = new Var { Type = p.type, Val = Conv.ToDb(p.value) };
                var block = new Parser((string)ps[0].value).ParseAll();
                Run(block, ctx);
            }
            else CallProc(name, ps.Select(p => (p.name.Trim(), Conv.ToDb(p.value))).ToList());
        }
        catch (SqlError e) { Fail(e); }
        catch (SqliteException e) { Fail(Map(e)); }
        catch (Exception e) when (e is not IOException) { Fail(new SqlError(50000, e.Message)); }
        procDepth = 0;
        W.B(0x79); W.I32(errors.Count > 0 ? -6 : 0);
        W.Done(0xFE, errors.Count > 0 ? 2 : 0, 0xE0, 0);
    }

    public void TransactionRequest(int type, TdsWriter w)
    {
        var desc = BitConverter.GetBytes(1L + GetHashCode());
        if (type == 5) { if (!inTx) { Exec(Conn, "BEGIN"); inTx = true; } w.EnvChangeBin(8, desc, Array.Empty<byte>()); }
        else if (type == 7 || type == 8)
        {
            if (inTx) { Exec(Conn, type == 7 ? "COMMIT" : "ROLLBACK"); inTx = false; }
            w.EnvChangeBin((byte)(type == 7 ? 9 : 10), Array.Empty<byte>(), desc);
        }
        w.Done(0xFD, 0, 0, 0);
    }

    static string Key(string name) => name.TrimStart('@').ToLowerInvariant();

    // ------------------------------------------------------------ control flow
    Flow Run(Node n, Ctx c)
    {
        switch (n)
        {
            case BlockNode b:
                foreach (var x in b.Items) { var f = Run(x, c); if (f != Flow.Next) return f; }
                return Flow.Next;
            case IfNode i:
                if (!i.While) return Cond(i.Cond, c) ? Run(i.Then, c) : i.Else != null ? Run(i.Else, c) : Flow.Next;
                while (Cond(i.Cond, c))
                {
                    var f = Run(i.Then, c);
                    if (f == Flow.Break) break;
                    if (f == Flow.Return) return f;
                }
                return Flow.Next;
            default:
                try { return Statement((StmtNode)n, c); }
                catch (SqliteException e) when (Continues(Map(e).Number)) { Fail(Map(e)); return Flow.Next; }
                catch (SqlError e) when (Continues(e.Number)) { Fail(e); return Flow.Next; }
        }
    }

    /// <summary>Errors that end only their statement; the others end the batch, as in SQL Server.</summary>
    static bool Continues(int number) => number is 3701 or 2714 or 2627 or 2601 or 515 or 2705 or 1913 or 547 or 8152 or 50000 or 4924 or 1752 or 15010 or 3703 or 2812 or 201 or 8145 or 8144;

    bool Cond(List<Tok> cond, Ctx c)
    {
        var tr = new Translator(this, c);
        var v = QueryValue("SELECT CASE WHEN " + tr.Emit(cond, 0, cond.Count) + " THEN 1 ELSE 0 END", tr, c);
        return Convert.ToInt64(v) == 1;
    }

    /// <summary>The value of a T-SQL expression.</summary>
    object Eval(List<Tok> t, int a, int b, Ctx c)
    {
        if (a >= b) return null;
        var tr = new Translator(this, c);
        return QueryValue("SELECT " + tr.Emit(t, a, b), tr, c);
    }

    object QueryValue(string sql, Translator tr, Ctx c)
    {
        using var cmd = Command(sql, tr, c);
        var v = cmd.ExecuteScalar();
        return v is DBNull ? null : v;
    }

    SqliteCommand Command(string sql, Translator tr, Ctx c)
    {
        if (tr.Sys) RefreshSys();
        var cmd = Conn.CreateCommand(); cmd.CommandText = sql;
        foreach (var p in tr.Pars)
        {
            if (!c.V.TryGetValue(p.Substring(1), out var v)) throw new SqlError(137, $"Must declare the scalar variable \"@{p.Substring(1)}\".", 15);
            cmd.Parameters.AddWithValue(p, v.Val ?? DBNull.Value);
        }
        return cmd;
    }

    // ------------------------------------------------------------ statements
    Flow Statement(StmtNode n, Ctx c)
    {
        var t = n.T; if (t.Count == 0) return Flow.Next;
        string w = t[0].S.ToUpperInvariant(), w2 = t.Count > 1 ? t[1].S.ToUpperInvariant() : "";
        switch (w)
        {
            case "SELECT": Select(t, c); break;
            case "INSERT": case "UPDATE": case "DELETE": case "TRUNCATE": Dml(t, c); break;
            case "SET": Set(t, c); break;
            case "DECLARE": Declare(t, c); break;
            case "USE": ChangeDatabase(t[1].S); break;
            case "RETURN": return Flow.Return;
            case "BREAK": return Flow.Break;
            case "CONTINUE": return Flow.Continue;
            case "PRINT": W.Message(false, 0, 0, Convert.ToString(Eval(t, 1, t.Count, c), CultureInfo.InvariantCulture) ?? ""); break;
            case "RAISERROR":
                {
                    var args = Args(t, 2, t.Count - 1);
                    // The message is sent as written, and state and any further arguments are
                    // ignored, whereas SQL Server substitutes such arguments for placeholders like
                    // %s and %d in the message.
                    var msg = Convert.ToString(Eval(t, args[0].a, args[0].b, c), CultureInfo.InvariantCulture);
                    int sev = args.Count > 1 ? Convert.ToInt32(Eval(t, args[1].a, args[1].b, c)) : 16;
                    if (sev > 10) throw new SqlError(50000, msg, (byte)sev);
                    W.Message(false, 50000, 0, msg); break;
                }
            // Transactions do not nest here: a second BEGIN is ignored and the first COMMIT ends
            // everything, unlike SQL Server, where a nested BEGIN TRAN raises @@TRANCOUNT and only
            // the outermost COMMIT commits.
            case "BEGIN": if (!inTx) { Exec(Conn, "BEGIN"); inTx = true; } break;
            // COMMIT or ROLLBACK with no open transaction does nothing here, whereas SQL Server
            // raises error 3902 or 3903.
            case "COMMIT": if (inTx) { Exec(Conn, "COMMIT"); inTx = false; } break;
            case "ROLLBACK": if (inTx) { Exec(Conn, "ROLLBACK"); inTx = false; } break;
            case "EXEC": case "EXECUTE": ExecStatement(t, c); break;
            case "CREATE": case "ALTER": case "DROP": Ddl(t, n.Src, c); break;
            case "BACKUP": Backup(t, c); break;
            case "RESTORE": Restore(t, c); break;
            // No checks are run: every DBCC command only returns the completion message.
            case "DBCC": W.Message(false, 2528, 0, "DBCC execution completed. If DBCC printed error messages, contact your system administrator."); break;
            // These statements are accepted and ignored, so no permission changes and WAITFOR
            // returns at once, where SQL Server would wait.
            case "GRANT": case "DENY": case "REVOKE": case "WAITFOR": break;
            default: throw new SqlError(102, $"Incorrect syntax near '{t[0].S}'.", 15);
        }
        return Flow.Next;
    }

    void Done(int curCmd, long count)
    {
        rowCount = count;
        W.Done(procDepth > 0 ? (byte)0xFF : (byte)0xFD, 1 | (noCount ? 0 : 0x10), curCmd, count);
    }

    /// <summary>(start, end) of the comma-separated items between a and b at paren depth 0.</summary>
    public static List<(int a, int b)> Args(List<Tok> t, int a, int b)
    {
        var l = new List<(int, int)>(); int depth = 0, st = a;
        for (int k = a; k < b; k++)
        {
            if (t[k].IsOp("(")) depth++; else if (t[k].IsOp(")")) depth--;
            else if (depth == 0 && t[k].IsOp(",")) { l.Add((st, k)); st = k + 1; }
        }
        if (b > st) l.Add((st, b));
        return l;
    }
    public static int Close(List<Tok> t, int open)
    {
        int depth = 0;
        for (int k = open; k < t.Count; k++) { if (t[k].IsOp("(")) depth++; else if (t[k].IsOp(")") && --depth == 0) return k; }
        throw new SqlError(102, "Incorrect syntax near '('.", 15);
    }
    static int FindWord(List<Tok> t, int a, int b, params string[] words)
    {
        int depth = 0;
        for (int k = a; k < b; k++)
        {
            if (t[k].IsOp("(")) depth++; else if (t[k].IsOp(")")) depth--;
            else if (depth == 0 && words.Any(t[k].Is)) return k;
        }
        return -1;
    }
    /// <summary>Reads [db].[dbo].[name] and returns the last part.</summary>
    public static string Name(List<Tok> t, ref int k)
    {
        if (k >= t.Count || !t[k].IsName) throw new SqlError(102, $"Incorrect syntax near '{(k < t.Count ? t[k].S : "")}'.", 15);
        string n = t[k++].S;
        while (k + 1 < t.Count && t[k].IsOp(".") && t[k + 1].IsName) { n = t[k + 1].S; k += 2; }
        return n;
    }
    public static string Q(string name) => "\"" + name.Replace("\"", "\"\"") + "\"";

    void Select(List<Tok> t, Ctx c)
    {
        // SELECT @a = expr, @b = expr [FROM …]: assignment, no result set
        var assign = new List<string>(); var toks = new List<Tok>(t);
        int fromAt = FindWord(toks, 1, toks.Count, "FROM"); int end = fromAt < 0 ? toks.Count : fromAt;
        int st = 1;
        if (st < end && (toks[st].Is("DISTINCT") || toks[st].Is("ALL"))) st++;
        if (st < end && toks[st].Is("TOP")) st += toks[st + 1].IsOp("(") ? Close(toks, st + 1) - st + 1 : 2;
        foreach (var (a, b) in Args(toks, st, end).AsEnumerable().Reverse())
            if (toks[a].K == TK.Var && a + 1 < b && toks[a + 1].IsOp("=")) { assign.Insert(0, toks[a].S); toks.RemoveRange(a, 2); }
        var tr = new Translator(this, c);
        string sql = tr.Emit(toks, 0, toks.Count);
        using var cmd = Command(sql, tr, c);
        using var r = cmd.ExecuteReader();
        var (cols, rows) = Read(r);
        if (assign.Count > 0)
        {
            if (rows.Count > 0)
                for (int i = 0; i < assign.Count; i++) SetVar(c, assign[i], rows[^1][i]);
            rowCount = rows.Count; return;
        }
        W.Result(cols, rows);
        Done(0xC1, rows.Count);
    }

    void SetVar(Ctx c, string name, object v)
    {
        if (!c.V.TryGetValue(Key(name), out var var)) throw new SqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
        var.Val = var.Type == null ? v : Conv.To(v, var.Type);
    }

    void Set(List<Tok> t, Ctx c)
    {
        if (t.Count > 1 && t[1].K == TK.Var)
        {
            int k = 2; string op = t[k].S;
            var v = Eval(t, 3, t.Count, c);
            if (op == "+=" ) { var cur = c.V[Key(t[1].S)].Val; v = cur is string || v is string ? (Convert.ToString(cur, CultureInfo.InvariantCulture) + Convert.ToString(v, CultureInfo.InvariantCulture)) : (object)(Convert.ToDouble(cur) + Convert.ToDouble(v)); }
            SetVar(c, t[1].S, v); return;
        }
        if (t.Count > 2 && t[1].Is("NOCOUNT")) noCount = t[2].Is("ON");
        // IDENTITY_INSERT, ANSI_*, QUOTED_IDENTIFIER, DATEFORMAT, XACT_ABORT, TRANSACTION ISOLATION LEVEL…: SQLite needs none of them
    }

    void Declare(List<Tok> t, Ctx c)
    {
        foreach (var (a, b) in Args(t, 1, t.Count))
        {
            int k = a; string name = t[k++].S;
            if (k < b && t[k].Is("AS")) k++;
            // Table variables and cursors, which SQL Server supports, are rejected here as a
            // syntax error.
            if (k < b && (t[k].Is("TABLE") || t[k].Is("CURSOR"))) throw new SqlError(102, $"Incorrect syntax near '{t[k].S}'.", 15);
            string type = k < b ? t[k++].S : "sql_variant";
            if (k < b && t[k].IsOp("(")) k = Close(t, k) + 1;
            object v = null;
            if (k < b && t[k].IsOp("=")) v = Conv.To(Eval(t, k + 1, b, c), type);
            c.V[Key(name)] = new Var { Type = type, Val = v };
        }
    }

    // ------------------------------------------------------------ results
    (List<TdsWriter.Col>, List<object[]>) Read(SqliteDataReader r)
    {
        int n = r.FieldCount; var rows = new List<object[]>(); var decl = new string[n];
        for (int i = 0; i < n; i++) try { decl[i] = r.GetDataTypeName(i); } catch { decl[i] = ""; }
        while (r.Read())
        {
            var row = new object[n];
            for (int i = 0; i < n; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
            rows.Add(row);
        }
        var cols = new List<TdsWriter.Col>();
        for (int i = 0; i < n; i++)
        {
            string name = r.GetName(i);
            if (name.Contains('(') || name.StartsWith("'") || name.StartsWith("@") || name.All(ch => char.IsDigit(ch) || ch == '-')) name = "";
            var col = new TdsWriter.Col { Name = name };
            string b = Conv.Base(decl[i]);
            if (b is "integer" or "blob" or "real" or "text" or "numeric") b = ""; // no declared type: from the values
            try { Type(col, b, rows, i); }
            catch (SqlError) { col.Kind = TdsWriter.K.Text; ConvertCol(col, rows, i); }
            cols.Add(col);
        }
        return (cols, rows);
    }

    static void Type(TdsWriter.Col col, string b, List<object[]> rows, int i)
    {
        var K = TdsWriter.K.Text;
        if (b == "") // infer
        {
            var vals = rows.Select(r => r[i]).Where(v => v != null).ToList();
            // a column mixing numbers with numeric strings ('-1' AS ID UNION SELECT ID …) is a number column, as SQL Server makes it
            if (vals.Any(v => v is long) && vals.All(v => v is long || v is string sv && long.TryParse(sv, NumberStyles.Integer, CultureInfo.InvariantCulture, out _)))
                vals = vals.Select(v => (object)System.Convert.ToInt64(v, CultureInfo.InvariantCulture)).ToList();
            if (vals.Count == 0 || vals.All(v => v is long)) { K = TdsWriter.K.Int; col.Size = vals.All(v => v is long l && l >= int.MinValue && l <= int.MaxValue) ? 4 : 8; }
            else if (vals.All(v => v is long || v is double)) K = TdsWriter.K.Float;
            else if (vals.All(v => v is byte[])) K = TdsWriter.K.Binary;
            else if (vals.All(v => v is string sv && sv.Length == 23 && System.Text.RegularExpressions.Regex.IsMatch(sv, @"^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$"))) K = TdsWriter.K.DateTime;
        }
        else if (Conv.IsInt(b))
        {
            K = TdsWriter.K.Int;
            col.Size = b == "bigint" ? 8 : b == "smallint" ? 2 : b == "tinyint" ? 1 : 4;
            if (col.Size == 4 && rows.Any(r => r[i] is long l && (l > int.MaxValue || l < int.MinValue))) col.Size = 8;
        }
        else if (b == "bit") K = TdsWriter.K.Bit;
        else if (b is "float" or "real" or "double") K = TdsWriter.K.Float;
        else if (b is "money" or "smallmoney") K = TdsWriter.K.Money;
        else if (b is "decimal" or "numeric") K = TdsWriter.K.Float;
        else if (Conv.IsDate(b)) K = TdsWriter.K.DateTime;
        else if (b == "uniqueidentifier") K = TdsWriter.K.Guid;
        else if (b is "image" or "varbinary" or "binary" or "timestamp" or "rowversion") K = TdsWriter.K.Binary;
        col.Kind = K;
        ConvertCol(col, rows, i);
    }

    /// <summary>Turns the stored values of column i into what the TDS type carries.</summary>
    static void ConvertCol(TdsWriter.Col col, List<object[]> rows, int i)
    {
        int maxLen = 0;
        foreach (var r in rows)
        {
            var v = r[i]; if (v == null) continue;
            switch (col.Kind)
            {
                case TdsWriter.K.Int: case TdsWriter.K.Bit: r[i] = Conv.To(v, "bigint"); break;
                case TdsWriter.K.Float: r[i] = Conv.To(v, "float"); break;
                case TdsWriter.K.Money: r[i] = (decimal)(double)Conv.To(v, "float"); break;
                case TdsWriter.K.DateTime:
                    if (!Conv.TryDate(v, out var d)) throw new SqlError(241, "not a date");
                    r[i] = d; break;
                case TdsWriter.K.Guid:
                    if (v is byte[] gb && gb.Length == 16) r[i] = new Guid(gb);
                    else if (Guid.TryParse(System.Convert.ToString(v), out var g)) r[i] = g; else throw new SqlError(8169, "not a guid");
                    break;
                case TdsWriter.K.Binary: if (v is string s) r[i] = Encoding.UTF8.GetBytes(s); maxLen = Math.Max(maxLen, ((byte[])r[i]).Length / 2); break;
                default:
                    r[i] = v is byte[] bb ? Encoding.UTF8.GetString(bb) : System.Convert.ToString(Conv.To(v, "nvarchar"), CultureInfo.InvariantCulture);
                    maxLen = Math.Max(maxLen, ((string)r[i]).Length); break;
            }
        }
        col.Max = maxLen > 4000;
    }

    // ------------------------------------------------------------ schema
    public TableInfo Info(string table, bool must = true)
    {
        if (infos.TryGetValue(table, out var ti)) return ti;
        bool auto;
        using (var cmd = Conn.CreateCommand())
        {
            cmd.CommandText = "SELECT type, sql, name FROM sqlite_master WHERE name=@n COLLATE NOCASE AND type IN ('table','view')";
            cmd.Parameters.AddWithValue("@n", table);
            using var r = cmd.ExecuteReader();
            if (!r.Read()) { if (must) throw new SqlError(208, $"Invalid object name '{table}'."); return null; }
            ti = new TableInfo { IsView = r.GetString(0) == "view", Name = r.GetString(2) };
            auto = !r.IsDBNull(1) && r.GetString(1).Contains("AUTOINCREMENT", StringComparison.OrdinalIgnoreCase);
        }
        using (var cmd = Conn.CreateCommand())
        {
            cmd.CommandText = "SELECT name, type, \"notnull\", dflt_value, pk FROM pragma_table_info(@n)";
            cmd.Parameters.AddWithValue("@n", ti.Name);
            using var r2 = cmd.ExecuteReader();
            while (r2.Read())
            {
                ti.Cols.Add((r2.GetString(0), r2.GetString(1), r2.GetInt64(2) != 0, r2.IsDBNull(3) ? null : r2.GetString(3)));
                if (auto && r2.GetInt64(4) == 1) ti.Identity = r2.GetString(0);
            }
        }
        infos[table] = ti;
        return ti;
    }

    public bool IsTextColumn(string name)
    {
        if (textCols == null)
        {
            textCols = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            using var cmd = Conn.CreateCommand();
            cmd.CommandText = "SELECT p.name, p.type FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type='table'";
            using var r = cmd.ExecuteReader();
            numCols = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            dateCols = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            while (r.Read())
            {
                var b = Conv.Base(r.GetString(1));
                if (Conv.IsText(b)) textCols.Add(r.GetString(0));
                else if (Conv.IsInt(b) || Conv.IsFloat(b) || b == "bit") numCols.Add(r.GetString(0));
                else if (Conv.IsDate(b)) dateCols.Add(r.GetString(0));
            }
        }
        return textCols.Contains(name);
    }
    HashSet<string> numCols, dateCols;
    public bool IsDateColumn(string name) { IsTextColumn(name); return dateCols.Contains(name) && !textCols.Contains(name); }
    public bool IsNumericColumn(string name) { IsTextColumn(name); return numCols.Contains(name) && !textCols.Contains(name); }

    void RefreshSys()
    {
        Exec(Conn, "CREATE TEMP TABLE IF NOT EXISTS sys_databases(name TEXT COLLATE NOCASE, database_id INTEGER, collation_name TEXT, state_desc TEXT, user_access_desc TEXT, compatibility_level INTEGER, create_date datetime);" +
                   "CREATE TEMP TABLE IF NOT EXISTS sys_master_files(database_id INTEGER, file_id INTEGER, type INTEGER, type_desc TEXT, name TEXT COLLATE NOCASE, physical_name TEXT, size INTEGER, state_desc TEXT);" +
                   "DELETE FROM temp.sys_databases; DELETE FROM temp.sys_master_files;");
        foreach (var d in Srv.List())
        {
            long size = File.Exists(d.file) ? new FileInfo(d.file).Length / 8192 : 0;
            using var cmd = Conn.CreateCommand();
            // Every database appears as ONLINE and MULTI_USER with compatibility level 110 and a
            // NULL create_date, whatever its real state, and its log row always has size 0; data
            // sizes are in 8 KB pages, as in SQL Server.
            cmd.CommandText = "INSERT INTO temp.sys_databases VALUES(@n, @id, @c, 'ONLINE', 'MULTI_USER', 110, NULL);" +
                              "INSERT INTO temp.sys_master_files VALUES(@id, 1, 0, 'ROWS', @n, @f, @s, 'ONLINE');" +
                              "INSERT INTO temp.sys_master_files VALUES(@id, 2, 1, 'LOG', @n || '_log', @l, 0, 'ONLINE');";
            cmd.Parameters.AddWithValue("@n", d.name); cmd.Parameters.AddWithValue("@id", d.id);
            cmd.Parameters.AddWithValue("@c", d.collation); cmd.Parameters.AddWithValue("@f", d.file);
            cmd.Parameters.AddWithValue("@l", Path.ChangeExtension(d.file, null) + "_log.ldf"); cmd.Parameters.AddWithValue("@s", size);
            cmd.ExecuteNonQuery();
        }
    }

    public string Collation => Srv.Find(Db)?.collation ?? "SQL_Latin1_General_CP1_CI_AS";

    /// <summary>SQLite error as the SQL Server error the callers branch on.</summary>
    public static SqlError Map(SqliteException e)
    {
        string m = e.Message;
        int q1 = m.IndexOf('\''), q2 = m.LastIndexOf('\'');
        string msg = m.StartsWith("SQLite Error") && q2 > q1 ? m.Substring(q1 + 1, q2 - q1 - 1) : m;
        string Arg(string prefix) => msg.Substring(msg.IndexOf(prefix, StringComparison.Ordinal) + prefix.Length).Trim();
        if (msg.StartsWith("Conversion failed when converting date")) return new SqlError(241, msg);
        if (msg.StartsWith("Conversion failed when converting the")) return new SqlError(245, msg);
        if (msg.StartsWith("Error converting data type")) return new SqlError(8114, msg);
        if (msg.Contains("no such table: ")) return new SqlError(208, $"Invalid object name '{Arg("no such table: ").Replace("main.", "")}'.");
        if (msg.Contains("no such column: ")) return new SqlError(207, $"Invalid column name '{Arg("no such column: ").Split('.').Last()}'.");
        if (msg.Contains("has no column named ")) return new SqlError(207, $"Invalid column name '{Arg("has no column named ")}'.");
        if (msg.Contains("ambiguous column name: ")) return new SqlError(209, $"Ambiguous column name '{Arg("ambiguous column name: ")}'.");
        if (msg.Contains("index ") && msg.Contains("already exists")) return new SqlError(1913, "The operation failed because an index or statistics with that name already exists. " + msg);
        if (msg.Contains("already exists")) return new SqlError(2714, $"There is already an object named '{msg.Split(' ')[1].Trim('"')}' in the database.");
        if (msg.Contains("duplicate column name: ")) return new SqlError(2705, $"Column names in each table must be unique. Column name '{Arg("duplicate column name: ")}' is specified more than once.");
        // Unlike SQL Server's message, this one names no constraint, and the object part holds the
        // table.column list taken from SQLite's message.
        if (e.SqliteExtendedErrorCode == 1555) return new SqlError(2627, $"Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object ({Arg("failed: ")}).", 14);
        if (e.SqliteExtendedErrorCode == 2067) return new SqlError(2601, $"Cannot insert duplicate key row in object with unique index ({Arg("failed: ")}).", 14);
        if (msg.Contains("NOT NULL constraint failed: ")) return new SqlError(515, $"Cannot insert the value NULL into column '{Arg("failed: ")}'; column does not allow nulls. INSERT fails.");
        if (msg.Contains("no such function: ")) return new SqlError(195, $"'{Arg("no such function: ")}' is not a recognized built-in function name.", 15);
        if (msg.Contains("syntax error") || msg.Contains("incomplete input")) return new SqlError(102, "Incorrect syntax: " + msg, 15);
        if (msg.Contains("database is locked")) return new SqlError(1222, "Lock request time out period exceeded.");
        return new SqlError(50000, msg);
    }
}
