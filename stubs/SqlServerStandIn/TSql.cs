// Stand-in for Microsoft SQL Server used by db Query Tool's tests and start: the T-SQL side. Splits a
// batch into statements, translates the T-SQL forms db Query Tool sends (SET ROWCOUNT, TOP, IF/ELSE,
// INSERT without INTO, [brackets], dbo., ON [PRIMARY], CLUSTERED, IGNORE_DUP_KEY, the sys* catalog,
// object_name, IndexKey_property) and runs them on the database's SQLite file.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

record struct Tok(string T, char K, bool Sp) // K: w word, q quoted identifier, s string, n number, p punctuation
{
    public string L => K == 'w' ? T.ToLowerInvariant() : K == 'q' ? "[" + T : T;
    public bool Is(string w) => K is 'w' or 'q' && T.Equals(w, StringComparison.OrdinalIgnoreCase);
}

class SqlErr(int n, string m) : Exception(m) { public readonly int N = n; }

class Db : IDisposable
{
    // SQL Server type name -> xtype, length (-2 decimal by precision, -3 n bytes, -4 2n bytes)
    static readonly Dictionary<string, int[]> Types = new()
    {
        ["int"] = [56, 4], ["bigint"] = [127, 8], ["smallint"] = [52, 2], ["tinyint"] = [48, 1], ["bit"] = [104, 1],
        ["float"] = [62, 8], ["real"] = [59, 4], ["decimal"] = [106, -2], ["numeric"] = [108, -2], ["money"] = [60, 8],
        ["smallmoney"] = [122, 4], ["datetime"] = [61, 8], ["smalldatetime"] = [58, 4], ["date"] = [40, 3], ["time"] = [41, 5],
        ["datetime2"] = [42, 8], ["char"] = [175, -3], ["varchar"] = [167, -3], ["nchar"] = [239, -4], ["nvarchar"] = [231, -4],
        ["binary"] = [173, -3], ["varbinary"] = [165, -3], ["text"] = [35, 16], ["ntext"] = [99, 16], ["image"] = [34, 16],
        ["uniqueidentifier"] = [36, 16], ["timestamp"] = [189, 8], ["xml"] = [241, -1], ["sql_variant"] = [98, 8016], ["sysname"] = [231, 256],
    };
    static readonly HashSet<string> Starters = ["select", "insert", "update", "delete", "create", "drop", "alter", "set", "if", "else",
        "begin", "commit", "rollback", "use", "truncate", "declare", "exec", "execute", "print"];
    static readonly HashSet<string> CharTypes = ["char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname"];
    static readonly HashSet<string> Catalog = ["sysobjects", "syscolumns", "sysindexes", "sysindexkeys", "information_schema", "object_name", "indexkey_property"];
    const string Setup = @"ATTACH DATABASE ':memory:' AS INFORMATION_SCHEMA;
CREATE TABLE INFORMATION_SCHEMA.tables (table_catalog text, table_schema text, table_name text COLLATE NOCASE, table_type text);
CREATE TEMP TABLE sysobjects (id int PRIMARY KEY, name text COLLATE NOCASE, xtype text, type text, uid int) WITHOUT ROWID;
CREATE TEMP TABLE syscolumns (id int, name text COLLATE NOCASE, colid int, colorder int, xtype int, length int, xusertype int,
  isnullable int, PRIMARY KEY (id, colid)) WITHOUT ROWID;
CREATE TEMP TABLE systypes (name text COLLATE NOCASE, xtype int, xusertype int PRIMARY KEY, length int) WITHOUT ROWID;
CREATE TEMP TABLE sysindexes (id int, indid int, name text COLLATE NOCASE, PRIMARY KEY (id, indid)) WITHOUT ROWID;
CREATE TEMP TABLE sysindexkeys (id int, indid int, colid int, keyno int, PRIMARY KEY (id, indid, keyno)) WITHOUT ROWID;";
    const string Refresh = @"DELETE FROM sysobjects; DELETE FROM syscolumns; DELETE FROM sysindexes; DELETE FROM sysindexkeys; DELETE FROM INFORMATION_SCHEMA.tables;
INSERT INTO sysobjects SELECT 1000 + rowid, name, t, t, 1 FROM (SELECT rowid, name, CASE type WHEN 'table' THEN 'U' ELSE 'V' END t
  FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%');
INSERT INTO INFORMATION_SCHEMA.tables SELECT $db, 'dbo', name, CASE type WHEN 'U' THEN 'BASE TABLE' ELSE 'VIEW' END FROM sysobjects;
INSERT INTO syscolumns SELECT o.id, p.name, p.cid + 1, p.cid + 1, sqltype(p.type, 0), sqltype(p.type, 1), sqltype(p.type, 2),
  p.""notnull"" = 0 AND p.pk = 0 FROM sysobjects o JOIN pragma_table_info(o.name, 'main') p;
INSERT INTO sysindexes SELECT o.id, l.seq + 2, CASE l.origin WHEN 'pk' THEN 'PK__' || o.name WHEN 'u' THEN 'UQ__' || o.name || '__' || l.seq
  ELSE l.name END FROM sysobjects o JOIN pragma_index_list(o.name, 'main') l;
INSERT INTO sysindexkeys SELECT o.id, l.seq + 2, x.cid + 1, x.seqno + 1 FROM sysobjects o JOIN pragma_index_list(o.name, 'main') l
  JOIN pragma_index_xinfo(l.name, 'main') x WHERE x.key AND x.cid >= 0;
INSERT INTO sysindexes SELECT id, 1, 'PK__' || name FROM sysobjects o WHERE EXISTS (SELECT 1 FROM pragma_table_info(o.name, 'main') WHERE pk)
  AND NOT EXISTS (SELECT 1 FROM pragma_index_list(o.name, 'main') WHERE origin = 'pk');
INSERT INTO sysindexkeys SELECT i.id, 1, p.cid + 1, p.pk FROM sysindexes i JOIN sysobjects o ON o.id = i.id
  JOIN pragma_table_info(o.name, 'main') p WHERE i.indid = 1 AND p.pk;";
    const string DescKeys = @"SELECT o.id, l.seq + 2, x.seqno + 1 FROM sysobjects o JOIN pragma_index_list(o.name, 'main') l
  JOIN pragma_index_xinfo(l.name, 'main') x WHERE x.key AND x.""desc""";

    readonly SqliteConnection c;
    readonly string name;
    int rowcount;
    readonly Dictionary<long, string> objectNames = new();
    readonly HashSet<(long, long, long)> desc = new();

    public Db(string file, string name)
    {
        this.name = name;
        c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file, Mode = SqliteOpenMode.ReadWrite, Pooling = false }.ToString());
        c.Open();
        c.CreateFunction<long?, string>("object_name", id => id is long i && objectNames.TryGetValue(i, out var n) ? n : null);
        c.CreateFunction<long, long, long, string, long?>("IndexKey_property", (id, ix, key, p) =>
            p.Equals("IsDescending", StringComparison.OrdinalIgnoreCase) ? desc.Contains((id, ix, key)) ? 1 : 0 : null);
        c.CreateFunction<string, long, long>("sqltype", (d, k) => TypeInfo(d)[k], true);
        Command(Setup).ExecuteNonQuery();
        foreach (var (n, t) in Types) Command("INSERT INTO systypes VALUES ($n, $x, $u, $l)", ("$n", n), ("$x", t[0]),
            ("$u", n == "sysname" ? 256 : t[0]), ("$l", t[1] == -4 || t[1] == -3 ? 8000 : t[1] == -2 ? 17 : t[1])).ExecuteNonQuery();
    }

    public void Dispose() => c.Dispose();
    public void Reset() => rowcount = 0;

    SqliteCommand Command(string sql, params (string, object)[] ps)
    {
        var cmd = c.CreateCommand();
        cmd.CommandText = sql;
        foreach (var (k, v) in ps) cmd.Parameters.AddWithValue(k, v);
        return cmd;
    }

    // xtype, length in bytes, xusertype of a declared column type such as "nvarchar ( 20 )"
    static long[] TypeInfo(string decl)
    {
        var m = Regex.Match(decl ?? "", @"^\s*(\w+)\s*(?:\(\s*(-?\d+))?");
        string n = m.Groups[1].Value.ToLowerInvariant();
        n = n == "integer" ? "int" : n == "double" ? "float" : n;
        if (!Types.TryGetValue(n, out var t)) (n, t) = ("sql_variant", Types["sql_variant"]);
        long a = m.Groups[2].Success ? long.Parse(m.Groups[2].Value) : 0, p = a > 0 ? a : 18;
        long len = t[1] switch
        {
            -2 => p <= 9 ? 5 : p <= 19 ? 9 : p <= 28 ? 13 : 17,
            -3 => a < 0 ? -1 : a == 0 ? 1 : a,
            -4 => a < 0 ? -1 : a == 0 ? 2 : 2 * a,
            _ => t[1],
        };
        return [t[0], len, n == "sysname" ? 256 : t[0]];
    }

    public void Batch(string sql, Tds w)
    {
        try
        {
            var st = Split(Lex(sql));
            for (int i = 0; i < st.Count;) i = Run(st, i, true, w);
        }
        catch (Exception e)
        {
            // Any failing statement ends the whole batch here, whereas SQL Server goes on with the
            // next statement after statement-level errors such as a duplicate key (2627).
            var (n, m) = Message(e);
            w.Error(n, 16, m);
            w.Done(2, 0);
        }
        w.End();
    }

    static (int, string) Message(Exception e)
    {
        if (e is SqlErr x) return (x.N, x.Message);
        string m = Regex.Replace(e.Message, @"^SQLite Error \d+: '(.*)'\.?$", "$1", RegexOptions.Singleline);
        // SQLite messages not listed keep their own wording under number 50000, the number SQL
        // Server gives RAISERROR messages that have no number of their own.
        foreach (var (re, n, f) in new[] {
            (@"^no such table: (?:\w+\.)?(.+)", 208, "Invalid object name '$1'."),
            (@"^no such column: (?:.*\.)?(.+)", 207, "Invalid column name '$1'."),
            (@"^near ""(.+)"": syntax error", 102, "Incorrect syntax near '$1'."),
            (@"^(?:table|index|view) ""?([^""]+)""? already exists", 2714, "There is already an object named '$1' in the database."),
            (@"^no such function: (.+)", 195, "'$1' is not a recognized built-in function name."),
            (@"^UNIQUE constraint failed: (.+)", 2627, "Cannot insert duplicate key ($1)."),
        })
            if (Regex.IsMatch(m, re)) return (n, Regex.Replace(m, re + ".*", f, RegexOptions.Singleline));
        return (50000, m);
    }

    static List<Tok> Lex(string s)
    {
        var r = new List<Tok>(); bool sp = false;
        char At(int i) => i < s.Length ? s[i] : '\0';
        for (int i = 0; i < s.Length;)
        {
            char ch = s[i]; int j = i + 1;
            if (char.IsWhiteSpace(ch)) { sp = true; i++; continue; }
            if (ch == '-' && At(i + 1) == '-' || ch == '/' && At(i + 1) == '*')
            {
                j = ch == '-' ? s.IndexOf('\n', i) : s.IndexOf("*/", i + 2);
                i = j < 0 ? s.Length : j + (ch == '-' ? 1 : 2); sp = true; continue;
            }
            string t; char k;
            if (ch is '[' or '"')
            {
                char close = ch == '[' ? ']' : '"'; var b = new StringBuilder();
                for (; j < s.Length; j++)
                    if (s[j] != close) b.Append(s[j]);
                    else if (At(j + 1) == close) b.Append(s[j++]);
                    else { j++; break; }
                (t, k) = (b.ToString(), 'q');
            }
            else if (ch == '\'' || ch is 'N' or 'n' && At(i + 1) == '\'')
            {
                int start = ch == '\'' ? i : i + 1;
                for (j = start + 1; j < s.Length; j++)
                    if (s[j] == '\'') { if (At(j + 1) == '\'') j++; else { j++; break; } }
                (t, k) = (s[start..Math.Min(j, s.Length)], 's');
            }
            else if (char.IsLetter(ch) || ch is '_' or '@' or '#')
            {
                while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] is '_' or '@' or '#' or '$')) j++;
                (t, k) = (s[i..j], 'w');
            }
            else if (char.IsDigit(ch) || ch == '.' && char.IsDigit(At(i + 1)))
            {
                while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] == '.')) j++;
                (t, k) = (s[i..j], 'n');
            }
            else
            {
                if (new[] { "<>", "<=", ">=", "!=", "||", "!<", "!>" }.Contains(s.Substring(i, Math.Min(2, s.Length - i)))) j++;
                (t, k) = (s[i..j], 'p');
            }
            r.Add(new Tok(t, k, sp)); sp = false; i = j;
        }
        return r;
    }

    // Statements end at ';' or where a statement keyword starts at nesting depth 0 (T-SQL needs no ';').
    static List<List<Tok>> Split(List<Tok> ts)
    {
        var all = new List<List<Tok>>(); List<Tok> cur = null; int depth = 0, cases = 0;
        foreach (var t in ts)
        {
            string w = t.L;
            if (t.K == 'p' && w == ";" && depth == 0) { cur = null; continue; }
            bool split = cur == null || t.K == 'w' && depth == 0 && cases == 0 && Starters.Contains(w) && !Continues(cur, w);
            if (split) all.Add(cur = new());
            cur.Add(t);
            if (t.K == 'p') depth += w == "(" ? 1 : w == ")" ? -1 : 0;
            if (w == "case") cases++; else if (w == "end" && cases > 0) cases--;
        }
        return all;
    }

    static bool Continues(List<Tok> cur, string w)
    {
        string first = cur[0].L, prev = cur[^1].L;
        bool has(string x) => cur.Exists(t => t.L == x);
        return w switch
        {
            "select" => prev is "union" or "all" or "except" or "intersect" or "as" || first == "insert" && !has("select") && !has("values"),
            "set" => first == "update" && !has("set"),
            "delete" or "update" => prev == "on",
            "if" => prev is "table" or "index" or "view" or "trigger",
            _ => false,
        };
    }

    int Run(List<List<Tok>> st, int i, bool run, Tds w)
    {
        var s = st[i];
        if (s[0].L == "if")
        {
            if (i + 1 >= st.Count) throw new SqlErr(102, $"Incorrect syntax near '{s[^1].T}'.");
            bool cond = run && Convert.ToInt64(Command("SELECT CASE WHEN " + Translate(s, 1) + " THEN 1 ELSE 0 END").ExecuteScalar()) == 1;
            int j = Run(st, i + 1, run && cond, w);
            if (j + 1 < st.Count && st[j].Count == 1 && st[j][0].L == "else") j = Run(st, j + 1, run && !cond, w);
            return j;
        }
        if (run) One(s, w);
        return i + 1;
    }

    void One(List<Tok> s, Tds w)
    {
        string first = s[0].L;
        if (first == "else") throw new SqlErr(156, "Incorrect syntax near the keyword 'else'.");
        if (first == "set")
        {   // SET ROWCOUNT N limits each later result of the session to N rows (0: all); other SET options are accepted.
            // Only a literal number is accepted here, whereas SQL Server also takes a variable
            // after SET ROWCOUNT.
            if (s.Count == 3 && s[1].L == "rowcount")
                rowcount = int.TryParse(s[2].T, out var n) ? n : throw new SqlErr(102, $"Incorrect syntax near '{s[2].T}'.");
            w.Done(1, 0);
            return;
        }
        string sql = Translate(s, 0);
        using var r = Command(sql).ExecuteReader();
        if (r.FieldCount == 0)
        {
            int cmd = first switch { "insert" => 0xC3, "delete" => 0xC4, "update" => 0xC5, _ => 0 };
            w.Done(cmd > 0 ? 0x11 : 1, cmd > 0 ? r.RecordsAffected : 0, cmd);
            return;
        }
        int cols = r.FieldCount;
        // SQL Server names an expression without an alias "": a column is kept by name when it comes from a
        // table column, or its name is one word or a [quoted] alias of the statement.
        var schema = r.GetSchemaTable(); var toks = Lex(sql);
        var names = Enumerable.Range(0, cols).Select(i => r.GetName(i)).Select((n, i) => schema.Rows[i]["BaseColumnName"] is string ||
            Lex(n) is [{ K: 'w' }] || toks.Exists(t => t.K == 'q' && t.T == n) ? n : "").ToArray();
        var decl = new string[cols];
        for (int i = 0; i < cols; i++) try { decl[i] = r.GetDataTypeName(i).ToLowerInvariant(); } catch { decl[i] = ""; }
        var rows = new List<object[]>();
        // The row limit cuts only the rows returned here, whereas SQL Server's SET ROWCOUNT also
        // stops INSERT, UPDATE and DELETE after that many rows.
        while ((rowcount == 0 || rows.Count < rowcount) && r.Read())
        {
            var v = new object[cols];
            r.GetValues(v);
            rows.Add(v);
        }
        // int (i: 4 bytes, l: 8 bytes), float (f) or nvarchar (n; m: over 4000 characters, sent as nvarchar(max))
        var kinds = new char[cols];
        for (int i = 0; i < cols; i++)
        {
            bool str = false, dbl = false, lng = false, big = false; int max = 0;
            foreach (var v in rows)
                switch (v[i])
                {
                    case long l: lng = true; big |= l is < int.MinValue or > int.MaxValue; break;
                    case double: dbl = true; break;
                    case DBNull: break;
                    default: str = true; max = Math.Max(max, Text(v[i]).Length); break;
                }
            bool realDecl = Regex.IsMatch(decl[i], "real|floa|doub|dec|num|money"), intDecl = Regex.IsMatch(decl[i], "int|bit");
            // Column types come from the values read, not the declaration: a declared varchar,
            // datetime or date column goes out as nvarchar, and a decimal or money column goes out
            // as float, where SQL Server sends the declared type.
            kinds[i] = str ? (max > 4000 ? 'm' : 'n') : dbl || realDecl ? 'f' : lng || intDecl ? (big ? 'l' : 'i') : 'n';
        }
        Session.Columns(w, names, kinds);
        foreach (var v in rows)
        {
            w.B(0xD1);
            for (int i = 0; i < cols; i++)
            {
                object x = v[i]; bool nul = x is DBNull;
                switch (kinds[i])
                {
                    case 'i': if (nul) w.B(0); else { w.B(4); w.W.Write(Convert.ToInt32(x)); } break;
                    case 'l': if (nul) w.B(0); else { w.B(8); w.W.Write(Convert.ToInt64(x)); } break;
                    case 'f': if (nul) w.B(0); else { w.B(8); w.W.Write(Convert.ToDouble(x)); } break;
                    case 'n': if (nul) w.W.Write((ushort)0xFFFF); else { var b = Encoding.Unicode.GetBytes(Text(x)); w.W.Write((ushort)b.Length); w.B(b); } break;
                    default:
                        if (nul) { w.W.Write(ulong.MaxValue); break; }
                        var d = Encoding.Unicode.GetBytes(Text(x));
                        w.W.Write((ulong)d.Length);
                        if (d.Length > 0) { w.W.Write(d.Length); w.B(d); }
                        w.W.Write(0);
                        break;
                }
            }
        }
        w.Done(0x11, rows.Count, 0xC1);
    }

    static string Text(object x) => x switch
    {
        string s => s,
        byte[] b => "0x" + Convert.ToHexString(b),
        IFormattable f => f.ToString(null, CultureInfo.InvariantCulture),
        _ => x.ToString(),
    };

    // T-SQL statement (from token `from` on) -> SQLite text. Refreshes the catalog tables when they are used.
    string Translate(List<Tok> s, int from)
    {
        s = s.GetRange(from, s.Count - from);
        for (int i = s.Count - 2; i >= 0; i--) // dbo.name -> name
            if (s[i].Is("dbo") && s[i + 1].T == "." && s[i + 1].K == 'p') s.RemoveRange(i, 2);
        if (s.Count == 0) throw new SqlErr(102, "Incorrect syntax near the end of the batch.");
        string first = s[0].L;
        bool create = first is "create" or "alter", index = create && s.Exists(t => t.L == "index");
        bool ignoreDup = index && s.Exists(t => t.L == "ignore_dup_key"), onSeen = false, collate = false;
        bool isTable = create && s.Count > 1 && s[1].L == "table";
        if (s.Exists(t => t.K is 'w' or 'q' && Catalog.Contains(t.T.ToLowerInvariant()))) Reload();
        var o = new List<Tok>();
        void Add(string t) => o.Add(new Tok(t, 'w', true));
        var limits = new Dictionary<int, string>();
        int depth = 0;
        if (first == "insert")
        {   // INSERT [INTO] t ...; a table with an IGNORE_DUP_KEY index drops duplicate rows (INSERT OR IGNORE)
            int at = s.Count > 1 && s[1].L == "into" ? 2 : 1;
            string table = at < s.Count ? s[at].T : "";
            bool ignore = Convert.ToInt64(Command("SELECT count(*) FROM main.sqlite_master WHERE type = 'index' AND tbl_name = $t COLLATE NOCASE " +
                "AND sql LIKE '%IGNORE_DUP_KEY%'", ("$t", table)).ExecuteScalar()) > 0;
            // INSERT OR IGNORE drops every row that breaks a UNIQUE, PRIMARY KEY, NOT NULL or
            // CHECK constraint of the table, and it does so silently. SQL Server's IGNORE_DUP_KEY
            // drops only rows duplicating that index's key and sends the warning "Duplicate key
            // was ignored."
            Add(ignore ? "INSERT OR IGNORE INTO" : "INSERT INTO");
            s.RemoveRange(0, at);
        }
        else if (first == "delete" && s.Count > 1 && s[1].L != "from") { Add("DELETE FROM"); s.RemoveAt(0); }
        for (int i = 0; i < s.Count; i++)
        {
            var t = s[i]; string l = t.L, prev = o.Count > 0 ? o[^1].L : "";
            Tok? next = i + 1 < s.Count ? s[i + 1] : null;
            if (l == "top" && prev is "select" or "distinct" or "all")
            {   // TOP n / TOP (n) -> LIMIT n at the end of this (sub)query
                int n = next?.T == "(" ? 2 : 1;
                if (i + n >= s.Count) throw new SqlErr(102, "Incorrect syntax near 'top'.");
                limits[depth] = s[i + n].T;
                i += n == 2 ? 3 : 1;
                continue;
            }
            if (create)
            {
                if (l is "clustered" or "nonclustered") continue;
                if (depth == 0 && (l == "on" && next?.Is("primary") == true || l == "textimage_on")) { i++; continue; }
                if (index && depth == 0 && l == "with") break; // WITH IGNORE_DUP_KEY, FILLFACTOR = 80 ON [PRIMARY]
                if (index && depth == 0 && l == "on" && !onSeen && (onSeen = true) && ignoreDup) Add("/*IGNORE_DUP_KEY*/");
                if (l == "max" && prev == "(" && next?.T == ")") { Add("-1"); continue; }
                if (t.K == 'q' && prev is not "(" and not "," and not "" && Types.ContainsKey(t.T.ToLowerInvariant()))
                    t = t with { K = 'w' }; // [varchar] (75): a type name, not a column name
                // character columns compare case-insensitively, as under SQL Server's default collation
                if (collate && depth == 1 && !(l == "(" && CharTypes.Contains(prev))) { if (l != "collate") Add("COLLATE NOCASE"); collate = false; }
                collate |= isTable && depth == 1 && o.Count >= 2 && o[^2].L is "(" or "," && CharTypes.Contains(t.T.ToLowerInvariant());
            }
            if (t.K == 'p' && l == "(") depth++;
            if (t.K == 'p' && l == ")")
            {
                if (limits.Remove(depth, out var n)) Add("LIMIT " + n);
                depth--;
            }
            o.Add(t);
        }
        if (limits.Remove(0, out var top)) Add("LIMIT " + top);
        var sb = new StringBuilder();
        for (int i = 0; i < o.Count; i++)
        {
            var t = o[i];
            if (i > 0 && (t.Sp || t.K != 'p' && o[i - 1].K != 'p')) sb.Append(' ');
            sb.Append(t.K == 'q' ? "\"" + t.T.Replace("\"", "\"\"") + "\"" : t.T);
        }
        return sb.ToString();
    }

    void Reload()
    {
        Command(Refresh, ("$db", name)).ExecuteNonQuery();
        objectNames.Clear(); desc.Clear();
        using (var r = Command("SELECT id, name FROM sysobjects").ExecuteReader())
            while (r.Read()) objectNames[r.GetInt64(0)] = r.GetString(1);
        using (var r = Command(DescKeys).ExecuteReader())
            while (r.Read()) desc.Add((r.GetInt64(0), r.GetInt64(1), r.GetInt64(2)));
    }
}
