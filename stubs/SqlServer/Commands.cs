// Stand-in for Microsoft SQL Server: INSERT/UPDATE/DELETE (with T-SQL's FROM … JOIN forms and implicit conversions),
// DDL (tables, views, indexes, procedures), EXEC, and the server-level commands (databases, backup, restore).
using System.Globalization;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

partial class Session
{
    public long RowCount => rowCount;
    public bool InTransaction => inTx;

    int NonQuery(string sql, Translator tr, Ctx c)
    {
        using var cmd = Command(sql, tr, c);
        return cmd.ExecuteNonQuery();
    }

    static string Wrap(string expr, string type)
    {
        var b = Conv.Base(type);
        return Conv.IsInt(b) || b == "bit" || Conv.IsFloat(b) || Conv.IsDate(b) ? $"__cv({expr},'{b}')" : expr;
    }

    // ------------------------------------------------------------ DML
    void Dml(List<Tok> t, Ctx c)
    {
        var tr = new Translator(this, c);
        string w = t[0].S.ToUpperInvariant(); int k = 1;
        if (w == "TRUNCATE")
        {
            k = 2; var tn = Info(Name(t, ref k)).Name;
            NonQuery("DELETE FROM " + Q(tn), tr, c);
            try { Exec(Conn, "DELETE FROM sqlite_sequence WHERE name=" + "'" + tn.Replace("'", "''") + "'"); } catch (SqliteException) { }
            return;
        }
        if (w == "INSERT")
        {
            if (t[k].Is("INTO")) k++;
            var ti = Info(Name(t, ref k));
            List<string> cols;
            if (t[k].IsOp("(") && !t[k + 1].Is("SELECT"))
            {
                int cl = Close(t, k); cols = Args(t, k + 1, cl).Select(x => { int j = x.a; return Name(t, ref j); }).ToList(); k = cl + 1;
            }
            else cols = ti.Cols.Where(x => x.name != ti.Identity).Select(x => x.name).ToList();
            string head = "INSERT INTO " + Q(ti.Name) + " (" + string.Join(",", cols.Select(Q)) + ") ";
            string body;
            if (t[k].Is("VALUES"))
            {
                var rows = new List<string>(); k++;
                while (k < t.Count && t[k].IsOp("("))
                {
                    int cl = Close(t, k); var vals = Args(t, k + 1, cl);
                    // The same error 110 text is raised whichever list is longer, while SQL Server
                    // uses error 109 ("There are more columns in the INSERT statement than values
                    // specified in the VALUES clause.") when the VALUES row is the shorter one.
                    if (vals.Count != cols.Count) throw new SqlError(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause.", 15);
                    rows.Add("(" + string.Join(",", vals.Select((v, i) => Wrap(tr.Emit(t, v.a, v.b), ti.TypeOf(cols[i])))) + ")");
                    k = cl + 1; if (k < t.Count && t[k].IsOp(",")) k++;
                }
                body = "VALUES " + string.Join(",", rows);
            }
            else if (t[k].Is("DEFAULT")) { head = "INSERT INTO " + Q(ti.Name) + " "; body = "DEFAULT VALUES"; }
            else if (t[k].IsOp("(")) { int cl = Close(t, k); body = tr.Emit(t, k + 1, cl) + " " + tr.Emit(t, cl + 1, t.Count); }
            else if (t[k].Is("SELECT")) body = tr.Emit(t, k, t.Count);
            else throw new SqlError(102, $"Incorrect syntax near '{t[k].S}'.", 15);
            int n = NonQuery(head + body, tr, c);
            if (ti.Identity != null && n > 0) Identity = (long)Scalar(Conn, "SELECT last_insert_rowid()");
            Done(0xC3, n);
            return;
        }
        if (w == "DELETE")
        {
            // DELETE TOP is refused here with error 102, whereas SQL Server accepts DELETE TOP (n)
            // and deletes up to n of the matching rows.
            if (t[k].Is("TOP")) throw new SqlError(102, "Incorrect syntax near 'TOP'.", 15);
            if (t[k].Is("FROM")) k++;
            string target = Name(t, ref k);
            int whereAt = FindWord(t, k, t.Count, "WHERE"); int end = t.Count;
            string where = whereAt < 0 ? "" : tr.Emit(t, whereAt + 1, end);
            string sql;
            if (k < t.Count && t[k].Is("FROM"))
            {
                int fe = whereAt < 0 ? end : whereAt; var (real, refName) = Resolve(target, t, k + 1, fe);
                sql = $"DELETE FROM {Q(real)} WHERE rowid IN (SELECT {Q(refName)}.rowid FROM {tr.Emit(t, k + 1, fe)}{(where == "" ? "" : " WHERE " + where)})";
            }
            else
            {
                if (k < t.Count && t[k].IsName && !t[k].Is("WHERE")) k++; // alias
                sql = "DELETE FROM " + Q(Info(target).Name) + (where == "" ? "" : " WHERE " + where);
            }
            Done(0xC4, NonQuery(sql, tr, c));
            return;
        }
        // UPDATE
        {
            string target = Name(t, ref k);
            if (!t[k].Is("SET")) throw new SqlError(102, $"Incorrect syntax near '{t[k].S}'.", 15);
            int fromAt = FindWord(t, k + 1, t.Count, "FROM"), whereAt = FindWord(t, k + 1, t.Count, "WHERE");
            int setEnd = fromAt >= 0 ? fromAt : whereAt >= 0 ? whereAt : t.Count;
            string where = whereAt < 0 ? "" : tr.Emit(t, whereAt + 1, t.Count);
            string real = target, refName = target;
            if (fromAt >= 0) (real, refName) = Resolve(target, t, fromAt + 1, whereAt < 0 ? t.Count : whereAt);
            var ti = Info(real);
            string from = fromAt < 0 ? null : tr.Emit(t, fromAt + 1, whereAt < 0 ? t.Count : whereAt);
            var sets = new List<string>();
            foreach (var (a, b) in Args(t, k + 1, setEnd))
            {
                int j = a; string col = Name(t, ref j);
                if (j >= b || !(t[j].IsOp("=") || t[j].IsOp("+=") || t[j].IsOp("-="))) throw new SqlError(102, "Incorrect syntax near '='.", 15);
                string expr = tr.Emit(t, j + 1, b);
                if (t[j].S != "=") expr = Q(col) + " " + t[j].S[0] + " " + expr;
                if (from != null) expr = $"(SELECT {expr} FROM {from} WHERE {Q(refName)}.rowid = __u.rowid{(where == "" ? "" : " AND (" + where + ")")} LIMIT 1)";
                sets.Add(Q(col) + " = " + Wrap(expr, ti.TypeOf(col)));
            }
            string sql = from == null
                ? $"UPDATE {Q(ti.Name)} SET {string.Join(", ", sets)}{(where == "" ? "" : " WHERE " + where)}"
                : $"UPDATE {Q(ti.Name)} AS __u SET {string.Join(", ", sets)} WHERE __u.rowid IN (SELECT {Q(refName)}.rowid FROM {from}{(where == "" ? "" : " WHERE " + where)})";
            Done(0xC5, NonQuery(sql, tr, c));
        }
    }

    /// <summary>The table behind an UPDATE/DELETE target that may be an alias of the FROM clause, and the name to use inside it.</summary>
    (string real, string refName) Resolve(string target, List<Tok> t, int a, int b)
    {
        for (int k = a; k < b; k++)
        {
            if (!t[k].IsName || IsClause(t[k]) || (k > a && !(t[k - 1].Is("JOIN") || t[k - 1].IsOp(",") || t[k - 1].IsOp("(")))) continue;
            int j = k; string table = Name(t, ref j);
            if (j < b && t[j].Is("AS")) j++;
            if (j < b && t[j].IsName && !IsClause(t[j]) && string.Equals(t[j].S, target, StringComparison.OrdinalIgnoreCase)) return (table, t[j].S);
        }
        return (target, target);
    }
    static bool IsClause(Tok x) => x.S.ToUpperInvariant() is "INNER" or "LEFT" or "RIGHT" or "FULL" or "OUTER" or "JOIN" or "ON" or "WHERE" or "CROSS";

    // ------------------------------------------------------------ EXEC and procedures
    void ExecStatement(List<Tok> t, Ctx c)
    {
        int k = 1;
        if (t[k].IsOp("("))
        {
            int cl = Close(t, k); var sql = Convert.ToString(Eval(t, k + 1, cl, c), CultureInfo.InvariantCulture);
            Run(new Parser(sql).ParseAll(), new Ctx()); return;
        }
        string retVar = null;
        if (t[k].K == TK.Var && t[k + 1].IsOp("=")) { retVar = t[k].S; k += 2; }
        if (t[k].K == TK.Var) // EXEC @procName
        {
            var pn = Convert.ToString(c.V[Key(t[k].S)].Val, CultureInfo.InvariantCulture);
            t = new List<Tok>(t); t[k] = new Tok { K = TK.QId, S = pn };
        }
        string name = Name(t, ref k);
        var args = new List<(string, object)>(); int pos = 0;
        foreach (var (a, b) in Args(t, k, t.Count))
        {
            int s = a, e = b; string pn = null;
            if (t[s].K == TK.Var && s + 1 < e && t[s + 1].IsOp("=")) { pn = t[s].S; s += 2; }
            // The OUTPUT or OUT marker is only stripped from the argument, and nothing is written
            // back to the caller's variable after the call, whereas SQL Server copies the
            // parameter's final value back into that variable.
            if (e - 1 > s && (t[e - 1].Is("OUTPUT") || t[e - 1].Is("OUT"))) e--;
            object v = t[s].Is("DEFAULT") ? null : e == s + 1 && t[s].IsName && t[s].K == TK.Word && !t[s].Is("NULL") ? t[s].S : Eval(t, s, e, c);
            args.Add((pn ?? "#" + pos++, v));
        }
        switch (name.ToLowerInvariant())
        {
            case "sp_detach_db": Detach(Convert.ToString(args[0].Item2, CultureInfo.InvariantCulture)); break;
            case "sp_executesql":
                {
                    var ctx = new Ctx();
                    // The first argument is the statement text and the second, the parameter
                    // declaration list, is skipped, so the remaining values are bound with no
                    // declared type. SQL Server types each parameter from that list and rejects
                    // values for parameters it does not declare.
                    foreach (var (n, v) in args.Skip(2)) ctx.V[Key(n)] = new Var { Val = v };
                    Run(new Parser(Convert.ToString(args[0].Item2, CultureInfo.InvariantCulture)).ParseAll(), ctx); break;
                }
            default: CallProc(name, args); break;
        }
        // The return variable is set to 0 no matter what the procedure did, whereas in SQL Server
        // it receives the value given by the procedure's RETURN statement.
        if (retVar != null) SetVar(c, retVar, 0L);
    }

    readonly Dictionary<string, (List<(string name, string type, List<Tok> dflt)> ps, BlockNode body)> procCache = new();

    void CallProc(string name, List<(string name, object value)> args)
    {
        var text = (string)Scalar(Conn, "SELECT body FROM __procs WHERE name=@n", ("@n", name.Contains('.') ? name.Split('.').Last().Trim('[', ']') : name));
        if (text == null) throw new SqlError(2812, $"Could not find stored procedure '{name}'.");
        if (!procCache.TryGetValue(text, out var proc)) procCache[text] = proc = ParseProc(text);
        var ctx = new Ctx(); int pos = 0;
        foreach (var (pn, v) in args)
        {
            if (pn.StartsWith("#"))
            {
                int i = int.Parse(pn[1..], CultureInfo.InvariantCulture); pos++;
                if (i >= proc.ps.Count) throw new SqlError(8144, $"Procedure or function {name} has too many arguments specified.");
                ctx.V[Key(proc.ps[i].name)] = new Var { Type = proc.ps[i].type, Val = Conv.To(v, proc.ps[i].type) };
                continue;
            }
            var p = proc.ps.FirstOrDefault(x => string.Equals(Key(x.name), Key(pn), StringComparison.OrdinalIgnoreCase));
            if (p.name == null) throw new SqlError(8145, $"{pn} is not a parameter for procedure {name}.");
            ctx.V[Key(p.name)] = new Var { Type = p.type, Val = Conv.To(v, p.type) };
        }
        foreach (var p in proc.ps)
            if (!ctx.V.ContainsKey(Key(p.name)))
            {
                if (p.dflt == null) throw new SqlError(201, $"Procedure or function '{name}' expects parameter '{p.name}', which was not supplied.");
                ctx.V[Key(p.name)] = new Var { Type = p.type, Val = Conv.To(Eval(p.dflt, 0, p.dflt.Count, ctx), p.type) };
            }
        bool saveNoCount = noCount; procDepth++;
        try { Run(proc.body, ctx); }
        finally { procDepth--; noCount = saveNoCount; }
    }

    static (List<(string, string, List<Tok>)>, BlockNode) ParseProc(string text)
    {
        var t = Lexer.Tokens(text); int k = 0;
        while (k < t.Count && !(t[k].Is("PROCEDURE") || t[k].Is("PROC"))) k++;
        k++; Name(t, ref k);
        var ps = new List<(string, string, List<Tok>)>();
        bool paren = k < t.Count && t[k].IsOp("("); if (paren) k++;
        while (k < t.Count && t[k].K == TK.Var)
        {
            string pn = t[k++].S; if (t[k].Is("AS")) k++;
            string type = t[k++].S;
            if (k < t.Count && t[k].IsOp("(")) { int cl = Close(t, k); type += "(" + string.Concat(t.Skip(k + 1).Take(cl - k - 1).Select(x => x.S)) + ")"; k = cl + 1; }
            List<Tok> dflt = null;
            while (k < t.Count && (t[k].Is("VARYING") || t[k].Is("NULL") || t[k].Is("NOT"))) k++;
            if (k < t.Count && t[k].IsOp("="))
            {
                k++; dflt = new List<Tok>();
                while (k < t.Count && !t[k].IsOp(",") && !t[k].IsOp(")") && !t[k].Is("AS") && !t[k].Is("OUTPUT") && !t[k].Is("OUT") && !t[k].Is("READONLY")) dflt.Add(t[k++]);
            }
            while (k < t.Count && (t[k].Is("OUTPUT") || t[k].Is("OUT") || t[k].Is("READONLY"))) k++;
            ps.Add((pn, type, dflt));
            if (k < t.Count && t[k].IsOp(",")) k++;
        }
        if (paren && k < t.Count && t[k].IsOp(")")) k++;
        while (k < t.Count && !t[k].Is("AS")) k++;
        k++;
        return (ps, new Parser(text, t, k).ParseAll());
    }

    // ------------------------------------------------------------ DDL
    void Ddl(List<Tok> t, string src, Ctx c)
    {
        string w = t[0].S.ToUpperInvariant(); int k = 1;
        bool orAlter = w == "CREATE" && t[1].Is("OR") && t[2].Is("ALTER"); if (orAlter) k = 3;
        string what = t[k].S.ToUpperInvariant();
        bool unique = false;
        while (what is "UNIQUE" or "CLUSTERED" or "NONCLUSTERED") { unique |= what == "UNIQUE"; what = t[++k].S.ToUpperInvariant(); }
        k++;
        Invalidate();
        switch (w + " " + what)
        {
            case "CREATE DATABASE": CreateDatabase(t, k, c); return;
            case "ALTER DATABASE":
                {
                    string db = Name(t, ref k);
                    if (!Srv.Exists(db)) throw new SqlError(5011, $"User does not have permission to alter database '{db}', the database does not exist, or the database is not in a state that allows access checks.", 14);
                    if (k < t.Count && t[k].Is("COLLATE")) Srv.SetCollation(Srv.Canonical(db), t[k + 1].S);
                    return; // SET SINGLE_USER / MULTI_USER … WITH ROLLBACK IMMEDIATE: one process at a time is all SQLite needs
                }
            case "DROP DATABASE":
                {
                    string db = Name(t, ref k); var file = Srv.FileOf(db);
                    if (string.Equals(db, Db, StringComparison.OrdinalIgnoreCase)) throw new SqlError(3702, $"Cannot drop database \"{db}\" because it is currently in use.");
                    Srv.Unregister(Srv.Canonical(db)); File.Delete(file); return;
                }
            case "CREATE TABLE": CreateTable(t, k); return;
            case "ALTER TABLE": AlterTable(t, k, c); return;
            case "DROP TABLE": case "DROP VIEW":
                {
                    bool ifExists = t[k].Is("IF") && t[k + 1].Is("EXISTS"); if (ifExists) k += 2;
                    foreach (var (a, b) in Args(t, k, t.Count))
                    {
                        int j = a; string n = Name(t, ref j); var ti = Info(n, false);
                        if (ti == null || ti.IsView != (what == "VIEW"))
                        {
                            if (ifExists) continue;
                            throw new SqlError(3701, $"Cannot drop the {what.ToLowerInvariant()} '{n}', because it does not exist or you do not have permission.");
                        }
                        Exec(Conn, $"DROP {what} {Q(ti.Name)}");
                    }
                    Invalidate(); return;
                }
            case "CREATE VIEW": case "ALTER VIEW":
                {
                    string n = Name(t, ref k); string cols = "";
                    if (t[k].IsOp("(")) { int cl = Close(t, k); cols = "(" + string.Join(",", Args(t, k + 1, cl).Select(x => { int j = x.a; return Q(Name(t, ref j)); })) + ")"; k = cl + 1; }
                    while (!t[k].Is("AS")) k++;
                    var tr = new Translator(this, c); string sel = tr.Emit(t, k + 1, t.Count);
                    if (w == "ALTER" || orAlter) { var old = Info(n, w == "ALTER"); if (old != null) Exec(Conn, "DROP VIEW " + Q(old.Name)); }
                    Exec(Conn, $"CREATE VIEW {Q(n)}{cols} AS {sel}");
                    Invalidate(); return;
                }
            case "CREATE INDEX":
                {
                    string n = Name(t, ref k); k++; string table = Info(Name(t, ref k)).Name;
                    int cl = Close(t, k); var cols = Args(t, k + 1, cl).Select(x => { int j = x.a; var cn = Q(Name(t, ref j)); return j < x.b ? cn + " " + t[j].S : cn; });
                    Exec(Conn, $"CREATE {(unique ? "UNIQUE " : "")}INDEX {Q(n)} ON {Q(table)} ({string.Join(",", cols)})");
                    return;
                }
            case "DROP INDEX":
                foreach (var (a, b) in Args(t, k, t.Count))
                {
                    int j = a; string n = t[j].S; if (j + 2 < b && t[j + 1].IsOp(".")) n = t[j + 2].S;
                    // IF EXISTS is always added, so dropping an index that does not exist passes
                    // silently. SQL Server raises error 3701 in that case unless the statement
                    // itself says DROP INDEX IF EXISTS.
                    Exec(Conn, "DROP INDEX IF EXISTS " + Q(n));
                }
                return;
            case "CREATE PROCEDURE": case "CREATE PROC": case "ALTER PROCEDURE": case "ALTER PROC":
                {
                    string n = Name(t, ref k);
                    bool exists = Scalar(Conn, "SELECT 1 FROM __procs WHERE name=@n", ("@n", n)) != null;
                    if (w == "CREATE" && !orAlter && (exists || Info(n, false) != null)) throw new SqlError(2714, $"There is already an object named '{n}' in the database.");
                    if (w == "ALTER" && !exists) throw new SqlError(208, $"Invalid object name '{n}'.");
                    ParseProc(src.Substring(t[0].Pos)); // syntax check
                    Scalar(Conn, "INSERT OR REPLACE INTO __procs VALUES(@n, @b, @d)", ("@n", n), ("@b", src.Substring(t[0].Pos)), ("@d", DateTime.Now.ToString(Conv.DateFormat)));
                    return;
                }
            case "DROP PROCEDURE": case "DROP PROC":
                {
                    bool ifExists = t[k].Is("IF") && t[k + 1].Is("EXISTS"); if (ifExists) k += 2;
                    foreach (var (a, b) in Args(t, k, t.Count))
                    {
                        int j = a; string n = Name(t, ref j);
                        if (Scalar(Conn, "DELETE FROM __procs WHERE name=@n RETURNING 1", ("@n", n)) == null && !ifExists)
                            throw new SqlError(3701, $"Cannot drop the procedure '{n}', because it does not exist or you do not have permission.");
                    }
                    return;
                }
            case "CREATE FUNCTION": case "CREATE TRIGGER": case "ALTER FUNCTION": case "ALTER TRIGGER":
                throw new SqlError(50000, what.ToLowerInvariant() + "s are not supported by this server.");
            default: throw new SqlError(102, $"Incorrect syntax near '{t[k - 1].S}'.", 15);
        }
    }

    /// <summary>A T-SQL column definition as SQLite's, with the identity and the default noted.</summary>
    (string def, bool identity, string dflt, bool notNull, bool pk, bool uniq) Column(List<Tok> t, int a, int b, Ctx c)
    {
        int k = a; string name = t[k++].S; string type = "sql_variant";
        if (k < b && t[k].IsName && !t[k].Is("IDENTITY") && !t[k].Is("CONSTRAINT") && !t[k].Is("NOT") && !t[k].Is("NULL") && !t[k].Is("DEFAULT") && !t[k].Is("COLLATE"))
        {
            type = t[k++].S.ToLowerInvariant();
            if (k < b && t[k].IsOp("("))
            {
                int cl = Close(t, k);
                var inner = string.Concat(t.Skip(k + 1).Take(cl - k - 1).Select(x => x.S));
                type += "(" + (inner.Equals("max", StringComparison.OrdinalIgnoreCase) ? "1073741823" : inner) + ")"; k = cl + 1;
            }
        }
        else throw new SqlError(102, $"Incorrect syntax near '{(k < b ? t[k].S : name)}'.", 15);
        bool identity = false, notNull = false, pk = false, uniq = false; string dflt = null;
        while (k < b)
        {
            var x = t[k];
            if (x.Is("IDENTITY")) { identity = true; k++; if (k < b && t[k].IsOp("(")) k = Close(t, k) + 1; }
            else if (x.Is("NOT") && k + 1 < b && t[k + 1].Is("NULL")) { notNull = true; k += 2; }
            else if (x.Is("NULL")) k++;
            else if (x.Is("CONSTRAINT")) k += 2;
            else if (x.Is("COLLATE")) k += 2;
            else if (x.Is("PRIMARY")) { pk = true; k += 2; }
            else if (x.Is("UNIQUE")) { uniq = true; k++; }
            else if (x.Is("CLUSTERED") || x.Is("NONCLUSTERED") || x.Is("ROWGUIDCOL") || x.Is("SPARSE")) k++;
            else if (x.Is("DEFAULT"))
            {
                int e = k + 1;
                if (t[e].IsOp("(")) e = Close(t, e) + 1;
                else { e++; if (e < b && t[e].IsOp("(")) e = Close(t, e) + 1; if (t[k + 1].IsOp("-")) e = k + 3; }
                dflt = DefaultSql(t, k + 1, e, type, c); k = e;
            }
            else if (x.Is("REFERENCES")) { k += 2; while (k < b && (t[k].IsOp(".") || t[k].IsName && !t[k].Is("ON") && !t[k].Is("NOT"))) k++; if (k < b && t[k].IsOp("(")) k = Close(t, k) + 1; }
            else if (x.Is("CHECK") || x.Is("WITH")) { k++; if (k < b && t[k].IsOp("(")) k = Close(t, k) + 1; }
            else if (x.Is("ON")) k += t[k + 1].Is("DELETE") || t[k + 1].Is("UPDATE") ? 3 : 2;
            else if (x.Is("FOR") || x.Is("NOT")) k += 2;
            else throw new SqlError(102, $"Incorrect syntax near '{x.S}'.", 15);
        }
        string def = Q(name) + " " + (identity ? "INTEGER" : type);
        if (identity) def += " PRIMARY KEY AUTOINCREMENT";
        if (notNull) def += " NOT NULL";
        // Any COLLATE clause on the column is skipped by the loop above, and every text column
        // gets NOCASE, which folds only ASCII letters. SQL Server applies the collation that is
        // named, which may be case-sensitive.
        if (Conv.IsText(Conv.Base(type))) def += " COLLATE NOCASE";
        return (def, identity, dflt, notNull, pk && !identity, uniq);
    }

    /// <summary>DEFAULT of a column as SQLite takes it: constants converted to the column's type, getdate() as an expression.</summary>
    string DefaultSql(List<Tok> t, int a, int b, string type, Ctx c)
    {
        var tr = new Translator(this, c); string sql = tr.Emit(t, a, b);
        if (sql.Contains("getdate") || sql.Contains("newid")) return "(" + sql + ")";
        var v = Conv.To(Eval(t, a, b, c), type);
        return v switch { null => "NULL", string s => "'" + s.Replace("'", "''") + "'", double d => d.ToString("R", CultureInfo.InvariantCulture), _ => Convert.ToString(v, CultureInfo.InvariantCulture) };
    }

    void CreateTable(List<Tok> t, int k)
    {
        var c = new Ctx();
        string name = Name(t, ref k);
        if (Info(name, false) != null || Scalar(Conn, "SELECT 1 FROM __procs WHERE name=@n", ("@n", name)) != null)
            throw new SqlError(2714, $"There is already an object named '{name}' in the database.");
        int cl = Close(t, k); var defs = new List<string>(); var after = new List<string>(); string identity = null;
        var items = Args(t, k + 1, cl);
        foreach (var (a, b) in items)
        {
            int j = a; if (t[j].Is("CONSTRAINT")) j += 2;
            if (t[j].Is("PRIMARY") || t[j].Is("UNIQUE"))
            {
                int o = j; while (!t[o].IsOp("(")) o++;
                int oc = Close(t, o);
                var cols = Args(t, o + 1, oc).Select(x => t[x.a].S).ToList();
                if (t[j].Is("PRIMARY") && cols.Count == 1 && identity != null && string.Equals(cols[0], identity, StringComparison.OrdinalIgnoreCase)) continue;
                string kw = t[j].Is("PRIMARY") && identity == null ? "PRIMARY KEY" : "UNIQUE";
                after.Add(kw + " (" + string.Join(",", cols.Select(Q)) + ")");
                continue;
            }
            // Table-level FOREIGN KEY and CHECK items are left out of the table, as are REFERENCES
            // and CHECK on a single column, so none of them is enforced, and an inline INDEX item
            // creates no index. SQL Server enforces foreign keys and checks on every write and
            // builds the inline index.
            if (t[j].Is("FOREIGN") || t[j].Is("CHECK") || t[j].Is("INDEX")) continue;
            var col = Column(t, a, b, c);
            string def = col.def + (col.dflt != null ? " DEFAULT " + col.dflt : "") + (col.pk ? " PRIMARY KEY" : "") + (col.uniq ? " UNIQUE" : "");
            if (col.identity) identity = t[a].S;
            defs.Add(def);
        }
        // a PRIMARY KEY given before the identity column was seen
        if (identity != null) after = after.Select(x => x.StartsWith("PRIMARY KEY") ? "UNIQUE" + x[11..] : x).Where(x => x != "UNIQUE (" + Q(identity) + ")").ToList();
        Exec(Conn, $"CREATE TABLE {Q(name)} ({string.Join(", ", defs.Concat(after))})");
        Invalidate();
    }

    void AlterTable(List<Tok> t, int k, Ctx c)
    {
        var ti = Info(Name(t, ref k)); string tn = Q(ti.Name);
        if (t[k].Is("WITH")) k++;
        // WITH CHECK and NOCHECK CONSTRAINT return with no effect, because this stub keeps no
        // foreign keys or checks. In SQL Server these statements enable, disable or revalidate
        // constraints.
        if (t[k].Is("CHECK") || t[k].Is("NOCHECK")) return;
        if (t[k].Is("ADD"))
        {
            foreach (var (a, b) in Args(t, k + 1, t.Count))
            {
                int j = a; string cname = null;
                if (t[j].Is("CONSTRAINT")) { cname = t[j + 1].S; j += 2; }
                if (t[j].Is("DEFAULT"))
                {
                    int f = FindWord(t, j, b, "FOR"); string col = t[f + 1].S;
                    var type = ti.TypeOf(col) ?? throw new SqlError(1752, $"Column '{col}' in table '{ti.Name}' is invalid for creating a default constraint.");
                    var d = DefaultSql(t, j + 1, f, type, c);
                    Exec(Conn, $"UPDATE {tn} SET {Q(col)} = {Q(col)}");
                    EditColumn(ti.Name, col, def => SetDefault(def, d));
                }
                else if (t[j].Is("PRIMARY") || t[j].Is("UNIQUE"))
                {
                    int o = j; while (!t[o].IsOp("(")) o++;
                    var cols = Args(t, o + 1, Close(t, o)).Select(x => Q(t[x.a].S));
                    Exec(Conn, $"CREATE UNIQUE INDEX {Q(cname ?? ti.Name + "_" + string.Join("_", cols))} ON {tn} ({string.Join(",", cols)})");
                }
                else if (t[j].Is("FOREIGN") || t[j].Is("CHECK")) { }
                else
                {
                    var col = Column(t, j, b, c);
                    if (ti.TypeOf(t[j].S) != null) throw new SqlError(2705, $"Column names in each table must be unique. Column name '{t[j].S}' in table '{ti.Name}' is specified more than once.");
                    if (col.dflt != null && col.notNull) Exec(Conn, $"ALTER TABLE {tn} ADD COLUMN {col.def} DEFAULT {col.dflt}");
                    else
                    {
                        Exec(Conn, $"ALTER TABLE {tn} ADD COLUMN {col.def.Replace(" NOT NULL", "")}");
                        if (col.dflt != null)
                        {
                            Exec(Conn, $"UPDATE {tn} SET {Q(t[j].S)} = NULL");
                            EditColumn(ti.Name, t[j].S, def => SetDefault(def, col.dflt));
                        }
                    }
                    if (col.uniq || col.pk) Exec(Conn, $"CREATE UNIQUE INDEX {Q(ti.Name + "_" + t[j].S)} ON {tn} ({Q(t[j].S)})");
                    Invalidate(); ti = Info(ti.Name);
                }
            }
        }
        else if (t[k].Is("ALTER") && t[k + 1].Is("COLUMN"))
        {
            string col = t[k + 2].S; var old = ti.TypeOf(col) ?? throw new SqlError(4924, $"ALTER TABLE ALTER COLUMN failed because column '{col}' does not exist in table '{ti.Name}'.");
            var nc = Column(t, k + 2, t.Count, c);
            EditColumn(ti.Name, col, def =>
            {
                var dt = Lexer.Tokens(def); int d = FindWord(dt, 0, dt.Count, "DEFAULT");
                return nc.def + (d >= 0 ? " " + def[dt[d].Pos..] : "");
            });
        }
        else if (t[k].Is("DROP"))
        {
            k++;
            // DROP CONSTRAINT is accepted and does nothing, so a key, unique index or default
            // added earlier stays in force. SQL Server removes the named constraint and raises an
            // error when no constraint has that name.
            if (t[k].Is("CONSTRAINT")) return;
            if (t[k].Is("COLUMN")) k++;
            foreach (var (a, b) in Args(t, k, t.Count)) Exec(Conn, $"ALTER TABLE {tn} DROP COLUMN {Q(t[a].S)}");
        }
        else throw new SqlError(102, $"Incorrect syntax near '{t[k].S}'.", 15);
        Invalidate();
    }

    static string SetDefault(string def, string dflt)
    {
        var dt = Lexer.Tokens(def); int d = FindWord(dt, 0, dt.Count, "DEFAULT");
        if (d < 0) return def + " DEFAULT " + dflt;
        int e = d + 1; if (dt[e].IsOp("(")) e = Close(dt, e) + 1; else e++;
        return def[..dt[d].Pos] + "DEFAULT " + dflt + (e < dt.Count ? " " + def[dt[e].Pos..] : "");
    }

    /// <summary>Rewrites one column's definition in the stored CREATE TABLE (a change SQLite's files need no rewrite for).</summary>
    void EditColumn(string table, string col, Func<string, string> edit)
    {
        var sql = (string)Scalar(Conn, "SELECT sql FROM sqlite_master WHERE type='table' AND name=@n", ("@n", table));
        var t = Lexer.Tokens(sql); int open = 0; while (!t[open].IsOp("(")) open++;
        int cl = Close(t, open);
        foreach (var (a, b) in Args(t, open + 1, cl))
        {
            if (!t[a].IsName || !string.Equals(t[a].S, col, StringComparison.OrdinalIgnoreCase)) continue;
            string def = sql[t[a].Pos..t[b - 1].End];
            string nsql = sql[..t[a].Pos] + edit(def) + sql[t[b - 1].End..];
            var ver = (long)Scalar(Conn, "PRAGMA schema_version");
            Exec(Conn, "PRAGMA writable_schema=ON");
            try
            {
                Scalar(Conn, "UPDATE sqlite_master SET sql=@s WHERE type='table' AND name=@n", ("@s", nsql), ("@n", table));
                Exec(Conn, $"PRAGMA schema_version={ver + 1}");
            }
            finally { Exec(Conn, "PRAGMA writable_schema=OFF"); }
            Open(Db); // reload the schema
            Invalidate();
            return;
        }
    }

    // ------------------------------------------------------------ databases
    void CreateDatabase(List<Tok> t, int k, Ctx c)
    {
        string name = Name(t, ref k);
        string file = null; bool attach = false;
        for (int j = k; j < t.Count; j++)
        {
            if (t[j].Is("FILENAME") && file == null) file = Convert.ToString(Eval(t, j + 2, j + 3, c), CultureInfo.InvariantCulture);
            if (t[j].Is("ATTACH") || t[j].Is("ATTACH_REBUILD_LOG")) attach = true;
        }
        if (Srv.Exists(name)) throw new SqlError(1801, $"Database '{name}' already exists. Choose a different database name.");
        file = file == null ? Path.Combine(Srv.Dir, name + ".mdf") : Server.LocalPath(file);
        if (attach)
        {
            if (!File.Exists(file)) throw new SqlError(5120, $"Unable to open the physical file \"{file}\". Operating system error 2: \"2(The system cannot find the file specified.)\".");
            var head = new byte[16];
            using (var f = File.OpenRead(file)) f.ReadExactly(head, 0, Math.Min(16, (int)f.Length));
            if (System.Text.Encoding.ASCII.GetString(head) != "SQLite format 3\0" && new FileInfo(file).Length > 0)
                throw new SqlError(5172, $"The header for file '{file}' is not a valid database file header.");
        }
        else if (File.Exists(file)) throw new SqlError(5170, $"Cannot create file '{file}' because it already exists. Change the file path or the file name, and retry the operation.");
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
        OpenFile(file, true).Dispose();
        Srv.Register(name, Path.GetFullPath(file));
        int coll = FindWord(t, k, t.Count, "COLLATE");
        if (coll >= 0) Srv.SetCollation(name, t[coll + 1].S);
    }

    void Detach(string name)
    {
        if (!Srv.Exists(name)) throw new SqlError(15010, $"The database '{name}' does not exist. Supply a valid database name.");
        if (string.Equals(name, Db, StringComparison.OrdinalIgnoreCase)) throw new SqlError(3703, $"Cannot detach the database '{name}' because it is currently in use.");
        Srv.Unregister(Srv.Canonical(name));
    }

    (string db, string path) DbAndDisk(List<Tok> t, Ctx c)
    {
        int k = 2; string db = Name(t, ref k);
        if (!Srv.Exists(db)) throw new SqlError(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.");
        int d = FindWord(t, k, t.Count, "DISK");
        int e = FindWord(t, d, t.Count, "WITH"); if (e < 0) e = t.Count;
        var path = Convert.ToString(Eval(t, d + 2, e, c), CultureInfo.InvariantCulture);
        return (Srv.Canonical(db), Server.LocalPath(path));
    }

    void Backup(List<Tok> t, Ctx c)
    {
        var (db, path) = DbAndDisk(t, c);
        var dir = Path.GetDirectoryName(Path.GetFullPath(path));
        if (!Directory.Exists(dir)) throw new SqlError(3201, $"Cannot open backup device '{path}'. Operating system error 3(The system cannot find the path specified.).");
        if (File.Exists(path)) File.Delete(path);
        using (var src = OpenFile(Srv.FileOf(db), false))
        using (var dst = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Pooling = false }.ToString()))
        { dst.Open(); src.BackupDatabase(dst); }
        // The page count reported is the backup file's size divided by 8192, SQL Server's page
        // size, not a count of the pages that were copied.
        W.Message(false, 3014, 0, $"BACKUP DATABASE successfully processed {new FileInfo(path).Length / 8192} pages.");
    }

    void Restore(List<Tok> t, Ctx c)
    {
        var k0 = 2; string name = Name(t, ref k0);
        if (!Srv.Exists(name)) Srv.Register(name, Path.Combine(Srv.Dir, name + ".mdf"));
        var (db, path) = DbAndDisk(t, c);
        if (!File.Exists(path)) throw new SqlError(3201, $"Cannot open backup device '{path}'. Operating system error 2(The system cannot find the file specified.).");
        if (string.Equals(db, Db, StringComparison.OrdinalIgnoreCase)) throw new SqlError(3102, $"RESTORE cannot process database '{db}' because it is in use by this session.");
        using (var src = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Pooling = false, Mode = SqliteOpenMode.ReadOnly }.ToString()))
        using (var dst = OpenFile(Srv.FileOf(db), false))
        { src.Open(); src.BackupDatabase(dst); }
        W.Message(false, 3014, 0, $"RESTORE DATABASE successfully processed {new FileInfo(path).Length / 8192} pages.");
    }
}
