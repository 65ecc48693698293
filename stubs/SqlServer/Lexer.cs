// Stand-in for Microsoft SQL Server: reading T-SQL text (tokens, statements, control flow) and the value conversions
// SQL Server applies implicitly (strings to numbers and dates, mdy dates, bit).
using System.Globalization;
using System.Text;

namespace SqlServerStandIn;

/// <summary>
/// Turns T-SQL text into tokens, groups them into statements and IF/WHILE/BEGIN…END nodes, and
/// converts values between .NET, SQLite storage forms and SQL Server types. Parser lexes the batch,
/// or takes given tokens, and Collect ends each statement at a keyword that starts a new one.
/// Conv.To first normalises a value with ToDb and then applies the rules of the target type.
/// </summary>
enum TK { Word, QId, Str, Num, Hex, Var, SysVar, Op }

class Tok
{
    public TK K; public string S; public int Pos, End;
    public bool Is(string w) => (K == TK.Word) && string.Equals(S, w, StringComparison.OrdinalIgnoreCase);
    public bool IsOp(string o) => K == TK.Op && S == o;
    public bool IsName => K == TK.Word || K == TK.QId;
    public override string ToString() => S;
}

static class Lexer
{
    public static List<Tok> Tokens(string s)
    {
        var l = new List<Tok>(); int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            if (c == '/' && i + 1 < n && s[i + 1] == '*')
            {
                // An unclosed block comment runs silently to the end of the text here, whereas SQL
                // Server reports a missing end comment mark.
                int depth = 0;
                do
                {
                    if (s[i] == '/' && i + 1 < n && s[i + 1] == '*') { depth++; i += 2; }
                    else if (s[i] == '*' && i + 1 < n && s[i + 1] == '/') { depth--; i += 2; }
                    else i++;
                } while (depth > 0 && i < n);
                continue;
            }
            int st = i;
            if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\''))
            {
                if (c != '\'') i++;
                var sb = new StringBuilder(); i++;
                while (i < n) { if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; } else break; } else sb.Append(s[i++]); }
                if (i >= n) throw new SqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.");
                i++;
                l.Add(new Tok { K = TK.Str, S = sb.ToString(), Pos = st, End = i }); continue;
            }
            if (c == '[' || c == '"')
            {
                char close = c == '[' ? ']' : '"'; var sb = new StringBuilder(); i++;
                while (i < n) { if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; } else break; } else sb.Append(s[i++]); }
                i++;
                l.Add(new Tok { K = TK.QId, S = sb.ToString(), Pos = st, End = i }); continue;
            }
            if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
            {
                i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++;
                l.Add(new Tok { K = TK.Hex, S = s.Substring(st + 2, i - st - 2), Pos = st, End = i }); continue;
            }
            if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
            {
                while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+')) { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                l.Add(new Tok { K = TK.Num, S = s[st..i], Pos = st, End = i }); continue;
            }
            if (c == '@')
            {
                bool sys = i + 1 < n && s[i + 1] == '@'; i += sys ? 2 : 1;
                while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$' || s[i] == '@')) i++;
                l.Add(new Tok { K = sys ? TK.SysVar : TK.Var, S = s[st..i], Pos = st, End = i }); continue;
            }
            if (char.IsLetter(c) || c == '_' || c == '#')
            {
                while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$')) i++;
                l.Add(new Tok { K = TK.Word, S = s[st..i], Pos = st, End = i }); continue;
            }
            string two = i + 1 < n ? s.Substring(i, 2) : "";
            if (two is "<>" or "!=" or ">=" or "<=" or "!<" or "!>" or "::" or "+=" or "-=")
            { l.Add(new Tok { K = TK.Op, S = two, Pos = st, End = i + 2 }); i += 2; continue; }
            l.Add(new Tok { K = TK.Op, S = c.ToString(), Pos = st, End = i + 1 }); i++;
        }
        return l;
    }
}

// ---------------------------------------------------------------- control flow
abstract class Node { }
class StmtNode : Node { public List<Tok> T; public string Src; }
class BlockNode : Node { public List<Node> Items = new List<Node>(); }
class IfNode : Node { public List<Tok> Cond; public Node Then, Else; public bool While; }

/// <summary>Splits a batch into statements (T-SQL needs no semicolons) and IF/WHILE/BEGIN…END blocks.</summary>
class Parser
{
    readonly List<Tok> t; readonly string src; int i;
    public Parser(string s) { src = s; t = Lexer.Tokens(s); }
    public Parser(string s, List<Tok> toks, int start) { src = s; t = toks; i = start; }

    static readonly HashSet<string> Starters = new(StringComparer.OrdinalIgnoreCase) {
        "SELECT","INSERT","UPDATE","DELETE","CREATE","ALTER","DROP","SET","USE","DECLARE","IF","ELSE","BEGIN","END","EXEC","EXECUTE",
        "BACKUP","RESTORE","DBCC","RETURN","PRINT","WHILE","TRUNCATE","RAISERROR","BREAK","CONTINUE","COMMIT","ROLLBACK","GRANT","DENY","REVOKE","WAITFOR" };

    public BlockNode ParseAll()
    {
        var b = new BlockNode();
        while (i < t.Count) { var n = Statement(); if (n != null) b.Items.Add(n); }
        return b;
    }

    Tok P(int k = 0) => i + k < t.Count ? t[i + k] : null;

    Node Statement()
    {
        while (i < t.Count && t[i].IsOp(";")) i++;
        if (i >= t.Count) return null;
        var x = t[i];
        if (x.Is("BEGIN") && !(P(1) != null && (P(1).Is("TRAN") || P(1).Is("TRANSACTION") || P(1).Is("TRY") || P(1).Is("CATCH"))))
        {
            i++; var b = new BlockNode();
            while (i < t.Count && !t[i].Is("END")) { var n = Statement(); if (n != null) b.Items.Add(n); while (i < t.Count && t[i].IsOp(";")) i++; }
            i++; return b;
        }
        if (x.Is("IF") || x.Is("WHILE"))
        {
            i++; var cond = Collect(true);
            var node = new IfNode { Cond = cond, While = x.Is("WHILE"), Then = Statement() };
            int save = i; while (i < t.Count && t[i].IsOp(";")) i++;
            if (!node.While && i < t.Count && t[i].Is("ELSE")) { i++; node.Else = Statement(); } else i = save;
            return node;
        }
        if (x.Is("END") || x.Is("ELSE")) throw new SqlError(156, $"Incorrect syntax near the keyword '{x.S}'.");
        var toks = Collect(false);
        return new StmtNode { T = toks, Src = src };
    }

    /// <summary>Tokens up to the start of the next statement.</summary>
    List<Tok> Collect(bool cond)
    {
        var l = new List<Tok>(); int depth = 0, caseDepth = 0;
        string first = cond ? "IF" : t[i].S.ToUpperInvariant();
        string second = !cond && i + 1 < t.Count ? t[i + 1].S.ToUpperInvariant() : "";
        bool wholeRest = (first == "CREATE" || first == "ALTER") && (second is "PROCEDURE" or "PROC" or "VIEW" or "FUNCTION" or "TRIGGER")
            || (first == "CREATE" && second == "OR");
        bool seenSet = false, seenSelect = false, seenValues = false;
        while (i < t.Count)
        {
            var x = t[i];
            if (wholeRest) { l.Add(x); i++; continue; }
            if (x.IsOp("(")) depth++;
            else if (x.IsOp(")")) depth--;
            else if (depth == 0)
            {
                if (x.IsOp(";")) { if (!cond) i++; break; }
                if (x.Is("CASE")) caseDepth++;
                else if (x.Is("END") && caseDepth > 0) { caseDepth--; l.Add(x); i++; continue; }
                else if (x.K == TK.Word && l.Count > 0 && Starters.Contains(x.S) && caseDepth == 0)
                {
                    var prev = l[^1]; string w = x.S.ToUpperInvariant(); bool part = false;
                    if (w == "SELECT")
                        part = prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT")
                            || (first == "INSERT" && !seenSelect && !seenValues);
                    else if (w == "SET") part = (first == "UPDATE" && !seenSet) || (first == "ALTER" && second == "DATABASE");
                    else if (w is "UPDATE" or "DELETE") part = prev.Is("ON");
                    else if (w is "ALTER" or "DROP") part = first == "ALTER" && second == "TABLE";
                    else if (w == "ROLLBACK") part = prev.Is("WITH");
                    if (!part) break;
                    if (w == "SET") seenSet = true;
                    if (w == "SELECT") seenSelect = true;
                }
                else if (x.Is("VALUES")) seenValues = true;
            }
            if (depth < 0) break;
            l.Add(x); i++;
            if (!cond && l.Count == 1 && (x.Is("BREAK") || x.Is("CONTINUE"))) break;
        }
        return l;
    }
}

// ---------------------------------------------------------------- conversions
static class Conv
{
    public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

    public static string Base(string type)
    {
        if (string.IsNullOrEmpty(type)) return "";
        int p = type.IndexOf('('); var b = (p >= 0 ? type[..p] : type).Trim().ToLowerInvariant();
        return b.Replace("[", "").Replace("]", "");
    }
    public static bool IsText(string b) => b is "nvarchar" or "varchar" or "char" or "nchar" or "text" or "ntext" or "sysname" or "xml";
    public static bool IsInt(string b) => b is "int" or "integer" or "bigint" or "smallint" or "tinyint";
    public static bool IsDate(string b) => b is "datetime" or "smalldatetime" or "date" or "datetime2" or "datetimeoffset" or "time";
    public static bool IsFloat(string b) => b is "float" or "real" or "double" or "decimal" or "numeric" or "money" or "smallmoney";

    /// <summary>A .NET value (from a parameter) as SQLite stores it.</summary>
    public static object ToDb(object v) => v switch
    {
        null or DBNull => null,
        DateTime d => d.ToString(DateFormat, Inv),
        bool b => b ? 1L : 0L,
        byte or short or int or long or sbyte or ushort or uint => Convert.ToInt64(v),
        float or double => Convert.ToDouble(v),
        decimal m => (double)m,
        Guid g => g.ToString().ToUpperInvariant(),
        _ => v
    };

    public static bool TryDate(object v, out DateTime d)
    {
        d = default;
        if (v is long l) { d = new DateTime(1900, 1, 1).AddDays(l); return true; }
        if (v is double f) { d = new DateTime(1900, 1, 1).AddDays(f); return true; }
        if (v is DateTime dt) { d = dt; return true; }
        if (v is not string s) return false;
        s = s.Trim();
        if (s == "") { d = new DateTime(1900, 1, 1); return true; }
        if (s.Length == 8 && s.All(char.IsDigit)) return DateTime.TryParseExact(s, "yyyyMMdd", Inv, DateTimeStyles.None, out d);
        if (System.Text.RegularExpressions.Regex.IsMatch(s, @"^\d{1,2}:\d")) s = "1900-01-01 " + s;
        return DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces | DateTimeStyles.NoCurrentDateDefault, out d);
    }

    /// <summary>Converts a stored or given value to what a column or variable of the SQL Server type holds.</summary>
    public static object To(object v, string type)
    {
        if (v == null || v is DBNull) return null;
        v = ToDb(v);
        string b = Base(type);
        if (IsInt(b) || b == "bit")
        {
            long r;
            if (v is long l) r = l;
            else if (v is double f) r = (long)Math.Truncate(f);
            else if (v is string s)
            {
                s = s.Trim();
                if (s == "") r = 0;
                else if (long.TryParse(s, NumberStyles.Integer, Inv, out var p)) r = p;
                else if (b == "bit" && bool.TryParse(s, out var bo)) r = bo ? 1 : 0;
                else if (b == "bit" && double.TryParse(s, NumberStyles.Float, Inv, out var bd)) r = bd != 0 ? 1 : 0;
                else throw new SqlError(245, $"Conversion failed when converting the nvarchar value '{s}' to data type {b}.");
            }
            else return v;
            // No range check is made, so 300 stays 300 for tinyint and values past the int limit
            // stay as they are; SQL Server raises an arithmetic overflow error instead.
            return b == "bit" ? (r != 0 ? 1L : 0L) : r;
        }
        if (IsFloat(b))
        {
            if (v is string s)
            {
                // An empty string gives 0.0 for every type in this group; SQL Server gives 0 for
                // float and real but raises a conversion error for decimal and numeric.
                s = s.Trim(); if (s == "") return 0.0;
                if (double.TryParse(s, NumberStyles.Float, Inv, out var d)) return d;
                throw new SqlError(8114, $"Error converting data type nvarchar to {b}.");
            }
            return v is long l ? (double)l : v;
        }
        if (IsDate(b))
        {
            // Milliseconds are kept as given and seconds are never dropped, unlike SQL Server,
            // which rounds datetime to steps of about 3 ms and smalldatetime to the minute. A time
            // column gets a full date and time string here rather than only the time of day.
            if (TryDate(v, out var d)) return b == "date" ? d.ToString("yyyy-MM-dd", Inv) : d.ToString(DateFormat, Inv);
            throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
        }
        if (IsText(b) || b == "uniqueidentifier")
        {
            if (v is long l) return l.ToString(Inv);
            if (v is double f) return f.ToString("0.######", Inv);
            return v;
        }
        return v;
    }

    /// <summary>A stored value read back for a variable whose type is unknown: numbers stay numbers.</summary>
    public static string TypeOf(object v) => v switch { null => "", long => "int", double => "float", byte[] => "varbinary", _ => "nvarchar" };
}
