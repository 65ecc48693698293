// Stand-in for Microsoft SQL Server: T-SQL expressions and queries rewritten as SQLite SQL ([names], dbo., TOP, + on
// strings, COLLATE, ISNULL/LEN/LEFT/GETDATE/DATEADD/CONVERT…, @@IDENTITY, sys.* and INFORMATION_SCHEMA), and the
// functions, collation and catalogue views each SQLite connection gets.
using System.Globalization;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

class Translator
{
    readonly Session s; readonly Ctx c;
    public readonly HashSet<string> Pars = new(); public bool Sys;
    public Translator(Session session, Ctx ctx) { s = session; c = ctx; }

    static readonly HashSet<string> TextFuncs = new(StringComparer.OrdinalIgnoreCase) {
        "SUBSTRING","SPACE","REPLACE","CHAR","NCHAR","LTRIM","RTRIM","UPPER","LOWER","LEFT","RIGHT","REPLICATE","STR","DB_NAME","NEWID","SUSER_SNAME","HOST_NAME","TRIM" };
    static readonly HashSet<string> Cmp = new() { "=", "<>", "!=", "<", ">", "<=", ">=" };

    static bool IsDbo(Tok t) => t.IsName && t.S.Equals("dbo", StringComparison.OrdinalIgnoreCase);

    public string Emit(List<Tok> t, int a, int b)
    {
        var l = t.GetRange(a, b - a);
        NestJoins(l);
        return EmitRaw(l, 0, l.Count);
    }

    /// <summary>A JOIN B JOIN C ON x ON y (T-SQL's nested form) as A JOIN (B JOIN C ON x) ON y.</summary>
    static void NestJoins(List<Tok> t)
    {
        for (int j = 0; j < t.Count; j++)
        {
            if (!t[j].Is("JOIN")) continue;
            int p = j + 1, depth = 0;
            if (p < t.Count && t[p].IsOp("(")) p = Session.Close(t, p) + 1;
            else while (p < t.Count && (t[p].IsName || t[p].IsOp(".")) && !IsJoinWord(t[p]) && !t[p].Is("ON")) p++;
            if (p >= t.Count || !IsJoinWord(t[p])) continue;
            int pending = 1;
            for (int q = p; q < t.Count; q++)
            {
                if (t[q].IsOp("(")) depth++;
                else if (t[q].IsOp(")")) { if (--depth < 0) break; }
                else if (depth == 0 && t[q].Is("JOIN")) pending++;
                else if (depth == 0 && t[q].Is("ON") && --pending == 0)
                {
                    t.Insert(q, new Tok { K = TK.Op, S = ")" });
                    t.Insert(j + 1, new Tok { K = TK.Op, S = "(" });
                    break;
                }
            }
        }
    }
    static bool IsJoinWord(Tok x) => x.Is("JOIN") || x.Is("INNER") || x.Is("LEFT") || x.Is("RIGHT") || x.Is("FULL") || x.Is("CROSS");

    string EmitRaw(List<Tok> t, int a, int b)
    {
        var o = new List<string>(); var limits = new Stack<(int depth, string lim)>(); int depth = 0;
        for (int k = a; k < b; k++)
        {
            var x = t[k]; Tok nx = k + 1 < b ? t[k + 1] : null;
            if (x.IsName && nx != null && nx.IsOp("."))
            {
                if (IsDbo(x)) { k++; continue; }
                if (k + 3 < b && IsDbo(t[k + 2]) && t[k + 3].IsOp(".")) { k += 3; continue; }
                if (k + 2 < b && t[k + 2].IsName && (x.S.Equals("sys", StringComparison.OrdinalIgnoreCase) || x.S.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)))
                {
                    o.Add(Session.Q(x.S.ToLowerInvariant() == "sys" ? "sys_" + t[k + 2].S.ToLowerInvariant() : "INFORMATION_SCHEMA_" + t[k + 2].S.ToUpperInvariant()));
                    Sys |= x.S.Equals("sys", StringComparison.OrdinalIgnoreCase); k += 2; continue;
                }
            }
            // a text column compared with an integer: SQL Server compares as numbers ('0012' = 12)
            if (x.IsName && (nx == null || !nx.IsOp(".")) && k + 2 < b && Cmp.Contains(t[k + 1].S) && t[k + 1].K == TK.Op
                && t[k + 2].K == TK.Num && !t[k + 2].S.Contains('.') && (k + 3 >= b || !t[k + 3].IsOp(".")) && s.IsTextColumn(x.S)
                && !(x.K == TK.Word && (IsKeyword(x.S))))
            {
                string qual = "";
                while (o.Count >= 2 && o[^1] == ".") { qual = o[^2] + "." + qual; o.RemoveRange(o.Count - 2, 2); }
                o.Add("__convert('int'," + qual + Session.Q(x.S) + ")"); continue;
            }
            // a string compared with a datetime column is read as a date (mdy, ISO, ''), as SQL Server converts it
            bool afterCmp = k - 2 >= a && t[k - 1].K == TK.Op && Cmp.Contains(t[k - 1].S) && t[k - 2].IsName;
            if (afterCmp && (x.K == TK.Str && Conv.TryDate(x.S, out _) || x.K == TK.Var && c.V.TryGetValue(Key(x.S), out var dv) && dv.Val is string)
                && s.IsDateColumn(t[k - 2].S))
            { o.Add("__cv(" + (x.K == TK.Var ? Par(x.S) : "'" + x.S.Replace("'", "''") + "'") + ",'datetime')"); continue; }
            // a text column compared with an int variable: SQL Server compares as numbers
            if (afterCmp && x.K == TK.Var && c.V.TryGetValue(Key(x.S), out var iv) && iv.Val is long && s.IsTextColumn(t[k - 2].S) && !s.IsNumericColumn(t[k - 2].S)
                && o.Count > 1)
            {
                o.RemoveAt(o.Count - 1);
                while (o.Count >= 3 && o[^2] == ".") { o[^3] = o[^3] + "." + o[^1]; o.RemoveRange(o.Count - 2, 2); }
                o[^1] = "__convert('int'," + o[^1] + ")"; o.Add(t[k - 1].S); o.Add(Par(x.S)); continue;
            }
            if (x.K == TK.Str && x.S == "" && k - 2 >= a && Cmp.Contains(t[k - 1].S) && t[k - 1].K == TK.Op && t[k - 2].IsName && s.IsNumericColumn(t[k - 2].S))
            { o.Add("0"); continue; }
            switch (x.K)
            {
                case TK.QId: o.Add(Session.Q(x.S)); break;
                case TK.Str: o.Add("'" + x.S.Replace("'", "''") + "' COLLATE NOCASE"); break;
                case TK.Num: o.Add(x.S); break;
                case TK.Hex: o.Add("X'" + (x.S.Length % 2 == 1 ? "0" : "") + x.S + "'"); break;
                case TK.Var: o.Add(Par(x.S)); break;
                case TK.SysVar: o.Add(SysVar(x.S)); break;
                case TK.Op:
                    if (x.S == "(") depth++;
                    else if (x.S == ")")
                    {
                        while (limits.Count > 0 && limits.Peek().depth == depth) o.Add("LIMIT " + limits.Pop().lim);
                        depth--;
                    }
                    if (x.S == "+" && k > a && IsTextOperand(t, k - 1, a, b, false) | (k + 1 < b && IsTextOperand(t, k + 1, a, b, true))) o.Add("||");
                    else if (x.S == "!<") o.Add(">=");
                    else if (x.S == "!>") o.Add("<=");
                    else o.Add(x.S);
                    break;
                default: // word
                    string u = x.S.ToUpperInvariant();
                    bool call = nx != null && nx.IsOp("(");
                    if (u == "SELECT")
                    {
                        o.Add("SELECT");
                        if (nx != null && (nx.Is("DISTINCT") || nx.Is("ALL"))) { o.Add(nx.S); k++; }
                        if (k + 1 < b && t[k + 1].Is("TOP"))
                        {
                            k += 2; string lim;
                            if (t[k].IsOp("(")) { int cl = Session.Close(t, k); lim = Emit(t, k + 1, cl); k = cl; }
                            else lim = t[k].K == TK.Var ? Par(t[k].S) : t[k].S;
                            // TOP n PERCENT drops the limit in this stub, so every row comes back,
                            // whereas SQL Server returns that share of the rows.
                            if (k + 1 < b && t[k + 1].Is("PERCENT")) { k++; lim = null; }
                            // WITH TIES is skipped, so rows tied with the last one are cut off at
                            // n, while SQL Server adds them.
                            if (k + 2 < b && t[k + 1].Is("WITH") && t[k + 2].Is("TIES")) k += 2;
                            if (lim != null) limits.Push((depth, lim));
                        }
                    }
                    else if (u == "COLLATE") { o.Add("COLLATE NOCASE"); k++; }
                    else if (u == "ISNULL" && call) o.Add("ifnull");
                    else if (u == "LEN" && call) o.Add("__len");
                    else if ((u == "LEFT" || u == "RIGHT") && call) o.Add("__" + u.ToLowerInvariant());
                    else if (u is "GETDATE" or "GETUTCDATE" or "SYSDATETIME" or "CURRENT_TIMESTAMP") { o.Add("getdate()"); if (call) k += 2; }
                    else if (u is "DATEADD" or "DATEDIFF" or "DATEPART" or "DATENAME" && call && k + 2 < b && t[k + 2].IsName)
                    { o.Add(u.ToLowerInvariant() + "('" + t[k + 2].S.ToLowerInvariant() + "'"); k += 2; }
                    else if (u == "CONVERT" && call)
                    {
                        int cl = Session.Close(t, k + 1); var args = Session.Args(t, k + 2, cl);
                        o.Add("__convert('" + TypeText(t, args[0].a, args[0].b) + "'," + Emit(t, args[1].a, args[1].b) + ")"); k = cl;
                    }
                    else if (u == "CAST" && call)
                    {
                        int cl = Session.Close(t, k + 1); int asAt = cl - 1;
                        int dd = 0;
                        for (int j = cl - 1; j > k + 1; j--) { if (t[j].IsOp(")")) dd++; else if (t[j].IsOp("(")) dd--; else if (dd == 0 && t[j].Is("AS")) { asAt = j; break; } }
                        o.Add("__convert('" + TypeText(t, asAt + 1, cl) + "'," + Emit(t, k + 2, asAt) + ")"); k = cl;
                    }
                    else if (u == "WITH" && call && k + 2 < b && t[k + 2].IsName && t[k + 2].S.ToUpperInvariant() is "NOLOCK" or "ROWLOCK" or "UPDLOCK" or "HOLDLOCK" or "READPAST" or "TABLOCK" or "TABLOCKX" or "READUNCOMMITTED")
                        k = Session.Close(t, k + 1);
                    else if (u == "SYSOBJECTS") o.Add("sys_objects");
                    else o.Add(x.S);
                    break;
            }
        }
        while (limits.Count > 0) o.Add("LIMIT " + limits.Pop().lim);
        return string.Join(" ", o);
    }

    static bool IsKeyword(string w) => w.ToUpperInvariant() is "AND" or "OR" or "NOT" or "WHERE" or "ON" or "WHEN" or "THEN" or "ELSE" or "NULL" or "SELECT" or "SET";

    static string TypeText(List<Tok> t, int a, int b) => string.Concat(t.Skip(a).Take(b - a).Select(x => x.S)).Replace("'", "");

    static string Key(string name) => new string(name.TrimStart('@').ToLowerInvariant().Select(ch => char.IsLetterOrDigit(ch) ? ch : '_').ToArray());

    public string Par(string name)
    {
        string k = new string(name.TrimStart('@').ToLowerInvariant().Select(ch => char.IsLetterOrDigit(ch) ? ch : '_').ToArray());
        if (!c.V.ContainsKey(k) && c.V.Keys.FirstOrDefault(v => new string(v.Select(ch => char.IsLetterOrDigit(ch) ? ch : '_').ToArray()) == k) is string real)
            c.V[k] = c.V[real];
        Pars.Add("@" + k);
        return "@" + k;
    }

    string SysVar(string v) => v.ToUpperInvariant() switch
    {
        "@@IDENTITY" => s.Identity?.ToString(CultureInfo.InvariantCulture) ?? "NULL",
        "@@ROWCOUNT" => s.RowCount.ToString(CultureInfo.InvariantCulture),
        "@@ERROR" => "0",
        "@@TRANCOUNT" => s.InTransaction ? "1" : "0",
        "@@VERSION" => "'Microsoft SQL Server 2012 (stand-in on SQLite)'",
        "@@SPID" => "51",
        "@@SERVERNAME" => "'" + Environment.MachineName + "'",
        "@@LANGUAGE" => "'us_english'",
        _ => "NULL"
    };

    /// <summary>Whether the operand of + next to token k is a string, so that + means concatenation.</summary>
    bool IsTextOperand(List<Tok> t, int k, int a, int b, bool right)
    {
        var x = t[k];
        switch (x.K)
        {
            case TK.Str: return true;
            case TK.Num: case TK.Hex: case TK.SysVar: return false;
            case TK.Var:
                {
                    string key = x.S.TrimStart('@');
                    return c.V.TryGetValue(key, out var v) && (v.Val is string || (v.Val == null && Conv.IsText(Conv.Base(v.Type))));
                }
        }
        if (!right && x.IsOp(")"))
        {
            int depth = 0, j = k;
            for (; j >= a; j--) { if (t[j].IsOp(")")) depth++; else if (t[j].IsOp("(") && --depth == 0) break; }
            if (j - 1 >= a && t[j - 1].K == TK.Word)
            {
                if (TextFuncs.Contains(t[j - 1].S)) return true;
                if (t[j - 1].S.ToUpperInvariant() is "ISNULL" or "COALESCE" or "CAST" or "CONVERT")
                    return t.Skip(j).Take(k - j).Any(y => y.K == TK.Str || (y.K == TK.Word && y.S.ToLowerInvariant().Contains("char")));
            }
            return false;
        }
        if (right && x.K == TK.Word && k + 1 < b && t[k + 1].IsOp("(")) return TextFuncs.Contains(x.S);
        if (x.IsName)
        {
            if (right) while (k + 2 < b && t[k + 1].IsOp(".") && t[k + 2].IsName) k += 2;
            return s.IsTextColumn(t[k].S);
        }
        return false;
    }
}

/// <summary>Functions, collation and catalogue objects of every SQLite connection the server opens.</summary>
static class Functions
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static string Str(object v) => v is null or DBNull ? null : v is byte[] b ? System.Text.Encoding.UTF8.GetString(b) : Convert.ToString(v, Inv);
    static DateTime? Date(object v) => v is null or DBNull ? null : Conv.TryDate(v is string ? v : v, out var d) ? d : throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
    static object Fmt(DateTime d) => d.ToString(Conv.DateFormat, Inv);

    /// <summary>
    /// Ordering here follows ordinal code points after case folding, not the dictionary order of
    /// SQL Server's Latin1 case-insensitive collation, though trailing spaces are ignored as SQL
    /// Server does.
    /// </summary>
    public static int CompareCI(string x, string y) => string.Compare(x.TrimEnd(' '), y.TrimEnd(' '), StringComparison.OrdinalIgnoreCase);

    public static void Register(SqliteConnection c, Session s)
    {
        c.CreateCollation("NOCASE", CompareCI);
        void F(string name, Func<object[], object> f, bool det = true) => c.CreateFunction<object>(name, a => f(a.Select(v => v is DBNull ? null : v).ToArray()), det);
        F("getdate", a => Fmt(DateTime.Now), false);
        // A negative count gives an empty string for SPACE and REPLICATE in this stub, whereas SQL
        // Server returns NULL.
        F("space", a => a[0] == null ? null : new string(' ', Math.Max(0, Convert.ToInt32(a[0]))));
        F("replicate", a => a[0] == null || a[1] == null ? null : string.Concat(Enumerable.Repeat(Str(a[0]), Math.Max(0, Convert.ToInt32(a[1])))));
        F("__len", a => a[0] == null ? null : (object)(long)Str(a[0]).TrimEnd(' ').Length);
        F("__left", a => a[0] == null ? null : Str(a[0])[..Math.Min(Str(a[0]).Length, Math.Max(0, Convert.ToInt32(a[1])))]);
        F("__right", a => { if (a[0] == null) return null; var x = Str(a[0]); int n = Math.Min(x.Length, Math.Max(0, Convert.ToInt32(a[1]))); return x[(x.Length - n)..]; });
        F("charindex", a =>
        {
            if (a[0] == null || a[1] == null) return null;
            int start = a.Length > 2 && a[2] != null ? Math.Max(1, Convert.ToInt32(a[2])) : 1; var hay = Str(a[1]);
            return start > hay.Length ? 0L : (object)(long)(hay.IndexOf(Str(a[0]), start - 1, StringComparison.OrdinalIgnoreCase) + 1);
        });
        F("replace", a =>
        {
            if (a[0] == null || a[1] == null || a[2] == null) return null;
            var f = Str(a[1]); return f.Length == 0 ? Str(a[0]) : Str(a[0]).Replace(f, Str(a[2]), StringComparison.OrdinalIgnoreCase);
        });
        F("dateadd", a =>
        {
            var d = Date(a[2]); if (d == null || a[1] == null) return null; double n = Convert.ToDouble(a[1]);
            return Fmt(Part(Str(a[0])) switch
            {
                "y" => d.Value.AddYears((int)n), "q" => d.Value.AddMonths(3 * (int)n), "m" => d.Value.AddMonths((int)n),
                "w" => d.Value.AddDays(7 * n), "h" => d.Value.AddHours(n), "mi" => d.Value.AddMinutes(n), "s" => d.Value.AddSeconds(n),
                "ms" => d.Value.AddMilliseconds(n), _ => d.Value.AddDays(n)
            });
        });
        // Hours, minutes, seconds and milliseconds count elapsed whole units (10:59 to 11:01 gives
        // 0 hours), while SQL Server counts boundaries crossed and gives 1.
        F("datediff", a =>
        {
            var x = Date(a[1]); var y = Date(a[2]); if (x == null || y == null) return null; var p = Part(Str(a[0]));
            return (object)(p switch
            {
                "y" => (long)(y.Value.Year - x.Value.Year),
                "q" => (long)((y.Value.Year * 12 + y.Value.Month - 1) / 3 - (x.Value.Year * 12 + x.Value.Month - 1) / 3),
                "m" => (long)(y.Value.Year * 12 + y.Value.Month - x.Value.Year * 12 - x.Value.Month),
                "w" => (long)((y.Value.Date - x.Value.Date).Days / 7),
                "h" => (long)Math.Floor((y.Value - x.Value).TotalHours), "mi" => (long)Math.Floor((y.Value - x.Value).TotalMinutes),
                "s" => (long)(y.Value - x.Value).TotalSeconds, "ms" => (long)(y.Value - x.Value).TotalMilliseconds,
                _ => (long)(y.Value.Date - x.Value.Date).Days
            });
        });
        F("datepart", a => { var d = Date(a[1]); return d == null ? null : (object)DatePart(Part(Str(a[0])), d.Value); });
        F("datename", a => { var d = Date(a[1]); var p = Part(Str(a[0])); return d == null ? null : p == "m" ? d.Value.ToString("MMMM", Inv) : p == "dw" ? d.Value.DayOfWeek.ToString() : DatePart(p, d.Value).ToString(Inv); });
        F("year", a => { var d = Date(a[0]); return d == null ? null : (object)(long)d.Value.Year; });
        F("month", a => { var d = Date(a[0]); return d == null ? null : (object)(long)d.Value.Month; });
        F("day", a => { var d = Date(a[0]); return d == null ? null : (object)(long)d.Value.Day; });
        F("db_name", a => s.Db, false);
        F("newid", a => Guid.NewGuid().ToString().ToUpperInvariant(), false);
        F("suser_sname", a => s.Srv.User, false);
        F("user_name", a => "dbo", false);
        F("host_name", a => Environment.MachineName, false);
        F("serverproperty", a => (Str(a[0]) ?? "").ToLowerInvariant() switch
        {
            "machinename" or "servername" or "computernamephysicalnetbios" => Environment.MachineName,
            "edition" => "Express Edition (64-bit)",
            "productversion" => "11.0.2100.60",
            "productlevel" => "RTM",
            "collation" => "SQL_Latin1_General_CP1_CI_AS",
            "instancename" => null,
            "engineedition" => (object)4L,
            "isintegratedsecurityonly" => 0L,
            _ => null
        }, false);
        F("__cv", a => Conv.To(a[0], Str(a[1])));
        // A failed conversion returns the input unchanged, whereas SQL Server raises a conversion
        // error for CONVERT or CAST.
        F("__convert", a => { try { return Conv.To(a[1], Str(a[0])) is var v && v is string sv && Conv.Base(Str(a[0])) is "int" or "bigint" ? long.Parse(sv) : Conv.To(a[1], Str(a[0])); } catch (SqlError) { return a[1]; } });
        F("isnumeric", a => a[0] is long or double ? 1L : double.TryParse(Str(a[0]), NumberStyles.Float, Inv, out _) ? 1L : 0L);
        F("object_id", a =>
        {
            var n = Str(a[0]); if (n == null) return null;
            var parts = n.Split('.'); n = parts[^1].Trim('[', ']', '"');
            using var cmd = c.CreateCommand();
            cmd.CommandText = "SELECT rowid FROM sqlite_master WHERE name=@n COLLATE NOCASE AND type IN ('table','view') UNION ALL SELECT -rowid FROM __procs WHERE name=@n LIMIT 1";
            cmd.Parameters.AddWithValue("@n", n);
            var r = cmd.ExecuteScalar(); return r is DBNull ? null : r;
        }, false);
        F("__basetype", a => Conv.Base(Str(a[0])));
        F("__typelen", a =>
        {
            var t = Str(a[0]) ?? ""; var b = Conv.Base(t); if (!Conv.IsText(b) && !b.Contains("binary")) return null;
            if (b is "text" or "ntext") return 2147483647L;
            int p = t.IndexOf('('); if (p < 0) return 1L;
            var n = long.Parse(t[(p + 1)..t.IndexOf(')')].Split(',')[0].Trim(), Inv); return n >= 1073741823 ? -1L : n;
        });
        F("__collation", a => Conv.IsText(Conv.Base(Str(a[0]))) ? s.Collation : null, false);
        F("__isproc", a => null);
    }

    static string Part(string p) => (p ?? "d").ToLowerInvariant() switch
    {
        "year" or "yy" or "yyyy" => "y", "quarter" or "qq" or "q" => "q", "month" or "mm" or "m" => "m",
        "week" or "wk" or "ww" => "w", "hour" or "hh" => "h", "minute" or "mi" or "n" => "mi", "second" or "ss" or "s" => "s",
        "millisecond" or "ms" => "ms", "weekday" or "dw" => "dw", "dayofyear" or "dy" or "y" => "dy", _ => "d"
    };
    /// <summary>
    /// Week is the day of the year divided by 7, plus 1, so 2 January always gives 1, whereas SQL
    /// Server counts week starts under its DATEFIRST setting.
    /// </summary>
    static long DatePart(string p, DateTime d) => p switch
    {
        "y" => d.Year, "q" => (d.Month - 1) / 3 + 1, "m" => d.Month, "w" => d.DayOfYear / 7 + 1, "h" => d.Hour, "mi" => d.Minute,
        "s" => d.Second, "ms" => d.Millisecond, "dw" => (int)d.DayOfWeek + 1, "dy" => d.DayOfYear, _ => d.Day
    };

    /// <summary>Created once in each database: the procedures' store and the catalogue views.</summary>
    public const string SupportObjects = @"
CREATE TABLE IF NOT EXISTS __procs(name TEXT PRIMARY KEY COLLATE NOCASE, body TEXT, created TEXT);
CREATE VIEW IF NOT EXISTS INFORMATION_SCHEMA_COLUMNS AS
 SELECT db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION,
  p.dflt_value AS COLUMN_DEFAULT, CASE WHEN p.""notnull"" THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, __basetype(p.type) AS DATA_TYPE,
  __typelen(p.type) AS CHARACTER_MAXIMUM_LENGTH, __collation(p.type) AS COLLATION_NAME
 FROM sqlite_master m JOIN pragma_table_info(m.name) p
 WHERE m.type IN ('table','view') AND m.name NOT LIKE '\_\_%' ESCAPE '\' AND m.name NOT LIKE 'sqlite%' AND m.name NOT LIKE 'INFORMATION\_SCHEMA%' ESCAPE '\' AND m.name NOT LIKE 'sys\_%' ESCAPE '\';
CREATE VIEW IF NOT EXISTS INFORMATION_SCHEMA_TABLES AS
 SELECT db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE
 FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE '\_\_%' ESCAPE '\' AND name NOT LIKE 'sqlite%' AND name NOT LIKE 'INFORMATION\_SCHEMA%' ESCAPE '\' AND name NOT LIKE 'sys\_%' ESCAPE '\';
CREATE VIEW IF NOT EXISTS sys_objects AS
 SELECT name, rowid AS object_id, CASE type WHEN 'view' THEN 'V' WHEN 'index' THEN 'IX' ELSE 'U' END AS type,
  CASE type WHEN 'view' THEN 'VIEW' ELSE 'USER_TABLE' END AS type_desc, 1 AS schema_id
 FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE '\_\_%' ESCAPE '\' AND name NOT LIKE 'sqlite%' AND name NOT LIKE 'INFORMATION\_SCHEMA%' ESCAPE '\' AND name NOT LIKE 'sys\_%' ESCAPE '\'
 UNION ALL SELECT name, -rowid, 'P', 'SQL_STORED_PROCEDURE', 1 FROM __procs;
CREATE VIEW IF NOT EXISTS sys_tables AS SELECT * FROM sys_objects WHERE type = 'U';
CREATE VIEW IF NOT EXISTS sys_views AS SELECT * FROM sys_objects WHERE type = 'V';
CREATE VIEW IF NOT EXISTS sys_procedures AS SELECT * FROM sys_objects WHERE type = 'P';
CREATE VIEW IF NOT EXISTS sys_columns AS
 SELECT m.rowid AS object_id, p.name AS name, p.cid + 1 AS column_id FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view');
";
}
