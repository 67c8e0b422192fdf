// Stand-in for Microsoft SQL Server: runs the T-SQL that this product sends on SQLite. Each statement is
// rewritten only where this code needs it ([names], dbo., N'', TOP, WITH (nolock), ISNULL, CONVERT/CAST,
// string +, INSERT/DELETE without INTO/FROM, @@ROWCOUNT, scope_identity(), exec sp_executesql, EXEC of
// procedures). CREATE FUNCTION/PROCEDURE bodies are kept in the table tds_routines: a function becomes a
// SQLite function that runs its RETURN (SELECT ...) with the arguments bound; a procedure runs its body.
// Dates are kept as text 'yyyy-MM-dd HH:mm:ss.fff'; result column types come from the declared column
// types, CASTs and function return types.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

record Tok(char K, string T, string Src)   // K: w word, q [quoted], s 'string', n number, v @variable, o operator
{
    public bool Is(string word) => (K == 'w' || K == 'o') && string.Equals(T, word, StringComparison.OrdinalIgnoreCase);
    public string Sql => K == 'q' ? "\"" + T.Replace("\"", "\"\"") + "\"" : K == 's' ? "'" + T.Replace("'", "''") + "'" : T;
}

class Routine { public string Name, Kind, RetType, Body, Compiled; public List<Tok> Tokens; public List<(string Name, string Type)> Params = new(); }

class Engine
{
    static readonly object createLock = new();
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    readonly SqliteConnection db;
    readonly Dictionary<string, Routine> routines = new(StringComparer.OrdinalIgnoreCase);
    long lastCount, tranSeq;
    bool inTran, tranPending, quiet;

    public Engine(string name)
    {
        string path = Path.Combine(Program.DataDir, name + ".sqlite");
        lock (createLock)
        {
            bool fresh = !File.Exists(path);
            db = new SqliteConnection("Data Source=" + path);
            db.Open();
            Exec("PRAGMA journal_mode=WAL");
            Exec("CREATE TABLE IF NOT EXISTS tds_routines (name TEXT PRIMARY KEY, kind TEXT, params TEXT, rettype TEXT, body TEXT)");
            db.CreateFunction<object, object>("tds_dt", v => v is string s ? (object)NormDate(s) ?? s : v, true);
            db.CreateFunction<object, object>("tds_str", v => v is double d ? d.ToString("0.##########", Inv) : v is DBNull ? null : Convert.ToString(v, Inv), true);
            // Only % and _ act as wildcards here, and a [ in the pattern is matched as a plain
            // character. SQL Server's LIKE also takes [ ] character ranges and an ESCAPE clause.
            // Case is always folded with Turkish rules, whatever collation the column has.
            db.CreateFunction<string, string, object>("like", (p, v) => p == null || v == null ? null : Like(p, v), true);
            // Any property other than EngineEdition gives null in this stub, unlike SQL Server,
            // which reports values for many properties such as ProductVersion.
            db.CreateFunction<string, object>("serverproperty", p => p == "EngineEdition" ? 3L : null, true);   // EF6 asks it
            using (var cmd = db.CreateCommand())
            {
                cmd.CommandText = "SELECT name, kind, params, rettype, body FROM tds_routines";
                using var r = cmd.ExecuteReader();
                while (r.Read()) Register(r.GetString(0), r.GetString(1), r.GetString(2), r.IsDBNull(3) ? null : r.GetString(3), r.GetString(4));
            }
            if (fresh) RunScripts(name);
        }
    }

    static readonly CultureInfo Tr = CultureInfo.GetCultureInfo("tr-TR");

    /// <summary>LIKE without regard to case, Turkish letters included, as the Turkish_CI_AS collation compares.</summary>
    static bool Like(string pattern, string value) =>
        Regex.IsMatch(value.ToUpper(Tr), "^" + Regex.Escape(pattern.ToUpper(Tr)).Replace("%", ".*").Replace("_", ".") + "$", RegexOptions.Singleline);

    void Exec(string sql) { using var c = db.CreateCommand(); c.CommandText = sql; c.ExecuteNonQuery(); }

    /// <summary>Runs every NAME.sql of the script folders, batch by batch (GO); a batch that fails is tried
    /// once more after all others, so a seed may fill tables that another folder's script creates.</summary>
    void RunScripts(string name)
    {
        var failed = new List<(string File, string Batch)>();
        foreach (var dir in Program.ScriptDirs)
            foreach (var file in Directory.Exists(dir) ? Directory.GetFiles(dir, "*.sql") : new string[0])
            {
                if (!Path.GetFileNameWithoutExtension(file).Equals(name, StringComparison.OrdinalIgnoreCase)) continue;
                Console.WriteLine($"{name}: running {file}");
                foreach (var batch in Regex.Split(File.ReadAllText(file), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                {
                    quiet = true;
                    if (!Batch(batch, null, new TdsWriter(), false)) failed.Add((file, batch));
                    quiet = false;
                }
            }
        foreach (var f in failed)
            if (!Batch(f.Batch, null, new TdsWriter(), false)) Console.Error.WriteLine($"{f.File}: batch failed:\n{f.Batch.Trim()}");
    }

    public void Close() { if (inTran) Exec("ROLLBACK"); db.Close(); }
    public void Reset() { if (inTran) { Exec("ROLLBACK"); inTran = false; } tranPending = false; }
    /// <summary>As on SQL Server (READ COMMITTED), a transaction that has only read holds no lock: SQLite's
    /// write lock is taken at its first statement that may write (Statement).</summary>
    public byte[] Begin() { tranPending = true; return BitConverter.GetBytes(++tranSeq); }
    /// <summary>
    /// A COMMIT or ROLLBACK with no open transaction succeeds silently here. SQL Server raises an
    /// error for a COMMIT TRANSACTION or ROLLBACK TRANSACTION that has no matching BEGIN
    /// TRANSACTION.
    /// </summary>
    public byte[] End(bool commit) { if (inTran) Exec(commit ? "COMMIT" : "ROLLBACK"); inTran = tranPending = false; return BitConverter.GetBytes(tranSeq); }

    // ---------------------------------------------------------------- lexing and splitting

    static List<Tok> Lex(string s)
    {
        var l = new List<Tok>();
        int i = 0;
        while (i < s.Length)
        {
            char c = s[i]; int st = i;
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < s.Length && s[i + 1] == '-') { while (i < s.Length && s[i] != '\n') i++; continue; }
            if (c == '/' && i + 1 < s.Length && s[i + 1] == '*') { i = s.IndexOf("*/", i + 2) is int e && e >= 0 ? e + 2 : s.Length; continue; }
            if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < s.Length && s[i + 1] == '\''))
            {
                if (c != '\'') i++;
                var sb = new StringBuilder(); i++;
                while (i < s.Length) { if (s[i] == '\'') { if (i + 1 < s.Length && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; } sb.Append(s[i++]); }
                l.Add(new Tok('s', sb.ToString(), s[st..i]));
            }
            else if (c == '[' || c == '"')
            {
                char close = c == '[' ? ']' : '"'; int e = s.IndexOf(close, i + 1); if (e < 0) e = s.Length - 1;
                l.Add(new Tok('q', s[(i + 1)..e], s[st..(e + 1)])); i = e + 1;
            }
            else if (char.IsDigit(c) || (c == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1])))
            {
                while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.' || ((s[i] == 'e' || s[i] == 'E') && i + 1 < s.Length && (char.IsDigit(s[i + 1]) || s[i + 1] == '-')))) i += s[i] == 'e' || s[i] == 'E' ? 2 : 1;
                l.Add(new Tok('n', s[st..i], s[st..i]));
            }
            else if (c == '@' || char.IsLetter(c) || c == '_' || c == '#')
            {
                i++;
                while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '#' || s[i] == '$')) i++;
                l.Add(new Tok(c == '@' ? 'v' : 'w', s[st..i], s[st..i]));
            }
            else
            {
                string two = i + 1 < s.Length ? s.Substring(i, 2) : "";
                if (two is "<=" or ">=" or "<>" or "!=" or "||") i += 2; else i++;
                l.Add(new Tok('o', s[st..i], s[st..i]));
            }
        }
        return l;
    }

    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase)
        { "SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE", "CREATE", "DROP", "ALTER", "SET", "DECLARE", "USE", "COMMIT", "ROLLBACK", "BEGIN" };

    /// <summary>Splits a batch into statements at ';' and at the keywords that start a statement.</summary>
    static List<List<Tok>> Split(List<Tok> toks)
    {
        var res = new List<List<Tok>>(); var cur = new List<Tok>(); int depth = 0;
        foreach (var t in toks)
        {
            if (t.Is("(")) depth++; else if (t.Is(")")) depth--;
            bool routine = cur.Count > 1 && cur[0].Is("CREATE") && (cur[1].Is("FUNCTION") || cur[1].Is("PROCEDURE") || cur[1].Is("PROC"));
            if (depth == 0 && !routine && t.Is(";")) { if (cur.Count > 0) res.Add(cur); cur = new(); continue; }
            if (depth == 0 && !routine && cur.Count > 0 && t.K == 'w' && Starts.Contains(t.T))
            {
                var prev = cur[^1]; var first = cur[0];
                bool split = t.Is("SELECT") ? !(prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT") || first.Is("CREATE")
                                                || (first.Is("INSERT") && !cur.Any(x => x.Is("VALUES"))))
                           : !(t.Is("SET") && first.Is("UPDATE"));
                if (split) { res.Add(cur); cur = new(); }
            }
            cur.Add(t);
        }
        if (cur.Count > 0) res.Add(cur);
        return res;
    }

    static int Close(List<Tok> t, int open)
    {
        int d = 0;
        for (int i = open; i < t.Count; i++) { if (t[i].Is("(")) d++; else if (t[i].Is(")") && --d == 0) return i; }
        return t.Count - 1;
    }

    static string Join(IEnumerable<Tok> t)
    {
        var sb = new StringBuilder(); Tok prev = null;
        foreach (var x in t)
        {
            if (prev != null && !(x.Is("(") && prev.K == 'w') && !x.Is(")") && !x.Is(",") && !prev.Is("(")) sb.Append(' ');
            sb.Append(x.Sql); prev = x;
        }
        return sb.ToString();
    }

    // ---------------------------------------------------------------- statements

    public bool Batch(string sql, Dictionary<string, object> prms, TdsWriter w, bool inProc)
    {
        List<List<Tok>> stmts;
        try { stmts = Split(Lex(sql)); }
        catch (Exception e) { return Fail(e, sql, w, inProc); }
        foreach (var st in stmts)
        {
            // The first failing statement ends the whole batch here. On SQL Server, many errors,
            // such as a constraint violation, end only that statement and the batch goes on.
            try { if (!Statement(st, prms, w, inProc)) return false; }
            catch (Exception e) { return Fail(e, string.Join(" ", st.Select(x => x.Src)), w, inProc); }
        }
        return true;
    }

    bool Fail(Exception e, string sql, TdsWriter w, bool inProc)
    {
        string msg = e is SqliteException se ? Regex.Replace(se.Message, @"^SQLite Error \d+: '(.*)'\.$", "$1", RegexOptions.Singleline) : e.Message;
        if (!quiet) Console.Error.WriteLine($"error: {msg}\n  in: {sql}");
        w.Error(msg);
        w.Done(inProc ? (byte)0xFF : (byte)0xFD, 2, 0, 0);
        return false;
    }

    bool Statement(List<Tok> st, Dictionary<string, object> prms, TdsWriter w, bool inProc)
    {
        var k = st[0].T.ToUpperInvariant();
        if (Program.Verbose) Console.WriteLine("> " + string.Join(" ", st.Select(x => x.Src)));
        if (tranPending && !(k is "SELECT" or "SET" or "USE" or "DECLARE" or "BEGIN" or "COMMIT" or "ROLLBACK"))
        { Exec("BEGIN IMMEDIATE"); inTran = true; tranPending = false; }
        switch (k)
        {
            // These statements do nothing in this stub. On SQL Server, SET options such as NOCOUNT
            // take effect, SET @v = ... assigns, and DECLARE creates a variable. Here a later use
            // of such a variable throws "Must declare the scalar variable" unless the caller
            // passed it in prms, and row counts are always sent.
            case "SET": case "USE": case "DECLARE": return true;
            // Transactions do not nest here: a second BEGIN only marks a pending transaction
            // again, and the first COMMIT or ROLLBACK ends everything. On SQL Server a nested
            // BEGIN TRANSACTION raises @@TRANCOUNT, and an inner COMMIT only lowers it.
            case "BEGIN": Begin(); return true;
            case "COMMIT": case "ROLLBACK": End(k == "COMMIT"); return true;
            case "EXEC": case "EXECUTE":
                {
                    int i = 1;
                    var name = ObjectName(st, ref i);
                    if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                    {
                        var inner = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                        var args = Args(st, i);
                        foreach (var a in args.Skip(2)) inner[a.Key] = a.Value;
                        return Batch((string)args[0].Value, inner, w, inProc);
                    }
                    // Arguments must be literals. An @variable given as an argument is passed as
                    // its own name text, not its value as on SQL Server. OUTPUT parameters are not
                    // handled.
                    return CallProcedure(name, Args(st, i), w);
                }
            case "CREATE":
                if (st[1].Is("FUNCTION") || st[1].Is("PROCEDURE") || st[1].Is("PROC")) { Define(st); return true; }
                if (st[1].Is("TABLE")) st = CreateTable(st);
                break;
        }
        Run(st, prms, w, inProc);
        return true;
    }

    static string ObjectName(List<Tok> st, ref int i)
    {
        string name = st[i].T;
        while (i + 2 < st.Count && st[i + 1].Is(".")) { i += 2; name = st[i].T; }
        i++;
        return name;
    }

    /// <summary>Literal arguments: "value, @name = value, ..." (the first one may be nameless).</summary>
    static List<KeyValuePair<string, object>> Args(List<Tok> st, int i)
    {
        var res = new List<KeyValuePair<string, object>>();
        while (i < st.Count)
        {
            string name = "";
            if (st[i].K == 'v' && i + 1 < st.Count && st[i + 1].Is("=")) { name = st[i].T; i += 2; }
            bool neg = st[i].Is("-"); if (neg) i++;
            var t = st[i++];
            object v = t.K == 's' ? (object)(NormDate(t.T) ?? t.T) : t.K == 'n' ? double.Parse((neg ? "-" : "") + t.T, Inv) : t.Is("NULL") ? DBNull.Value : t.T;
            if (v is double d && d == Math.Floor(d) && !t.T.Contains('.')) v = (long)d;
            res.Add(new(name, v));
            if (i < st.Count && st[i].Is(",")) i++;
        }
        return res;
    }

    // ---------------------------------------------------------------- routines

    void Define(List<Tok> st)
    {
        int i = 2;
        string name = ObjectName(st, ref i);
        bool fn = st[1].Is("FUNCTION");
        int end = fn ? Close(st, i) : st.FindIndex(i, x => x.Is("AS"));
        int from = i, to = end;
        if (st[from].Is("(")) { from++; if (!fn) to = Close(st, i); }
        var ps = new List<string>();
        for (int j = from; j < to;)
        {
            int c = Comma(st, j, to);
            if (c > j) ps.Add(st[j].T + " " + string.Concat(st.Skip(j + 1).Take(c - j - 1).Where(x => !x.Is("AS")).Select(x => x.Src)));
            j = c + 1;
        }
        string ret = null; int body;
        if (fn)
        {
            int asIdx = st.FindIndex(end, x => x.Is("AS"));
            int rIdx = st.FindIndex(end, x => x.Is("RETURNS"));
            ret = string.Concat(st.Skip(rIdx + 1).Take(asIdx - rIdx - 1).Select(x => x.Src));
            body = st.FindIndex(asIdx, x => x.Is("RETURN")) + 1;
            int stop = st.FindLastIndex(x => x.Is("END"));
            if (!st[asIdx + 1].Is("BEGIN") || stop < body) stop = st.Count;
            var expr = string.Join(" ", st.Skip(body).Take(stop - body).Select(x => x.Src));
            Save(name, "F", string.Join(";", ps), ret, expr);
        }
        else Save(name, "P", string.Join(";", ps), null, string.Join(" ", st.Skip(end + 1).Select(x => x.Src)));
    }

    void Save(string name, string kind, string ps, string ret, string body)
    {
        using var c = db.CreateCommand();
        c.CommandText = "INSERT OR REPLACE INTO tds_routines VALUES (@n, @k, @p, @r, @b)";
        c.Parameters.AddWithValue("@n", name); c.Parameters.AddWithValue("@k", kind); c.Parameters.AddWithValue("@p", ps);
        c.Parameters.AddWithValue("@r", (object)ret ?? DBNull.Value); c.Parameters.AddWithValue("@b", body);
        c.ExecuteNonQuery();
        Register(name, kind, ps, ret, body);
    }

    void Register(string name, string kind, string ps, string ret, string body)
    {
        var r = new Routine { Name = name, Kind = kind, RetType = ret, Body = body };
        foreach (var p in ps.Split(';', StringSplitOptions.RemoveEmptyEntries))
        {
            var parts = p.Split(' ', 2); r.Params.Add((parts[0], parts.Length > 1 ? parts[1] : ""));
        }
        routines[name] = r;
        if (kind == "F") db.CreateFunction<object>(name, args => CallFunction(r, args), false);
    }

    /// <summary>An argument as the routine's parameter type takes it (dates as text, numbers from text).</summary>
    static object ParamValue(object v, string type)
    {
        if (v is not string s) return v;
        var kind = TypeOf(type)?.Kind;
        if (kind == 't') return NormDate(s) ?? s;
        if (kind is 'i' or 'b' && long.TryParse(s, out var l)) return l;
        if (kind is 'd' or 'f' && double.TryParse(s, NumberStyles.Float, Inv, out var d)) return d;
        return v;
    }

    object CallFunction(Routine r, object[] args)
    {
        var prms = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i < r.Params.Count; i++) prms[r.Params[i].Name] = i < args.Length ? ParamValue(args[i], r.Params[i].Type) : DBNull.Value;
        r.Tokens ??= Lex("SELECT " + r.Body);
        var sql = r.Compiled ??= Rewrite(r.Tokens);
        using var cmd = db.CreateCommand();
        cmd.CommandText = sql;
        Bind(cmd, r.Tokens, prms);
        var v = cmd.ExecuteScalar();
        var col = TypeOf(r.RetType);
        if (v == null || v is DBNull) return null;
        return col?.Kind switch { 'd' or 'f' => Convert.ToDouble(v, Inv), 'i' or 'b' => Convert.ToInt64(v, Inv), 's' => Convert.ToString(v, Inv), _ => v };
    }

    public bool CallProcedure(string name, List<KeyValuePair<string, object>> args, TdsWriter w)
    {
        if (!routines.TryGetValue(name, out var r) || r.Kind != "P")
        {
            w.Error($"Could not find stored procedure '{name}'.", 2812); w.Done(0xFF, 2, 0, 0); return false;
        }
        var prms = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i < args.Count; i++)
        {
            int at = args[i].Key == "" ? i : r.Params.FindIndex(p => p.Name.Equals(args[i].Key, StringComparison.OrdinalIgnoreCase));
            if (at >= 0 && at < r.Params.Count) prms[r.Params[at].Name] = ParamValue(args[i].Value, r.Params[at].Type);
        }
        foreach (var p in r.Params) prms.TryAdd(p.Name, DBNull.Value);
        return Batch(r.Body, prms, w, true);
    }

    // ---------------------------------------------------------------- CREATE TABLE

    static List<Tok> CreateTable(List<Tok> st)
    {
        var o = new List<Tok>(); int open = st.FindIndex(x => x.Is("(")), close = Close(st, open);
        bool identity = st.Any(x => x.Is("IDENTITY"));
        o.AddRange(st.Take(open + 1));
        var items = new List<List<Tok>>(); var cur = new List<Tok>(); int d = 0;
        for (int i = open + 1; i < close; i++)
        {
            if (st[i].Is("(")) d++; else if (st[i].Is(")")) d--;
            if (d == 0 && st[i].Is(",")) { items.Add(cur); cur = new(); } else cur.Add(st[i]);
        }
        items.Add(cur);
        var kept = new List<List<Tok>>();
        foreach (var it in items)
        {
            // When the table has an IDENTITY column, every CONSTRAINT and PRIMARY KEY item is
            // dropped, including foreign keys and unique constraints. SQL Server keeps and
            // enforces them.
            if (it.Count == 0 || (identity && (it[0].Is("CONSTRAINT") || it[0].Is("PRIMARY")))) continue;
            var n = new List<Tok>(); bool idCol = it.Any(x => x.Is("IDENTITY"));
            for (int i = 0; i < it.Count; i++)
            {
                var t = it[i];
                if (t.Is("CLUSTERED") || t.Is("NONCLUSTERED") || t.Is("ASC")) continue;
                if (t.Is("(") && i + 2 < it.Count && it[i + 1].Is("MAX")) { i += 2; continue; }
                if (t.Is("IDENTITY"))
                {
                    n.RemoveRange(1, n.Count - 1);
                    n.Add(new Tok('w', "INTEGER PRIMARY KEY AUTOINCREMENT", ""));
                    if (i + 1 < it.Count && it[i + 1].Is("(")) i = Close(it, i + 1);
                    continue;
                }
                if (idCol && (t.Is("PRIMARY") || t.Is("KEY"))) continue;
                n.Add(t);
            }
            kept.Add(n);
        }
        for (int i = 0; i < kept.Count; i++) { if (i > 0) o.Add(new Tok('o', ",", ",")); o.AddRange(kept[i]); }
        o.Add(st[close]);
        return o;
    }

    // ---------------------------------------------------------------- rewriting

    string Rewrite(List<Tok> t) => Join(Rw(t, 0, t.Count));

    List<Tok> Rw(List<Tok> t, int a, int b)
    {
        var o = new List<Tok>(); var limits = new List<string> { null };
        for (int i = a; i < b; i++)
        {
            var x = t[i]; Tok next = i + 1 < b ? t[i + 1] : null;
            if ((x.Is("dbo") || (x.K == 'q' && x.T.Equals("dbo", StringComparison.OrdinalIgnoreCase))) && next != null && next.Is(".")) { i++; continue; }
            if (x.Is("WITH") && next != null && next.Is("(") && i + 3 < b && t[i + 2].Is("NOLOCK")) { i += 3; continue; }
            if (x.Is("TOP") && next != null)
            {
                if (next.Is("(")) { limits[^1] = t[i + 2].T; i += 3; } else { limits[^1] = next.T; i++; }
                continue;
            }
            if ((x.Is("CAST") || x.Is("CONVERT")) && next != null && next.Is("("))
            {
                int e = Close(t, i + 1); List<Tok> expr; string type;
                if (x.Is("CAST"))
                {
                    int d = 0, asAt = -1;
                    for (int j = i + 1; j < e; j++) { if (t[j].Is("(")) d++; else if (t[j].Is(")")) d--; else if (d == 1 && t[j].Is("AS")) asAt = j; }
                    expr = Rw(t, i + 2, asAt); type = string.Concat(t.Skip(asAt + 1).Take(e - asAt - 1).Select(y => y.T));
                }
                else
                {
                    int c1 = Comma(t, i + 2, e), c2 = Comma(t, c1 + 1, e);
                    type = string.Concat(t.Skip(i + 2).Take(c1 - i - 2).Select(y => y.T)); expr = Rw(t, c1 + 1, c2);
                }
                o.AddRange(CastTo(expr, type));
                i = e; continue;
            }
            if (x.Is("ISNULL")) { o.Add(new Tok('w', "ifnull", "")); continue; }
            // SQLite's last_insert_rowid is not limited to the current scope. It gives 0, not
            // NULL, when the connection has inserted nothing, so SCOPE_IDENTITY() and @@IDENTITY
            // here differ from SQL Server in those cases.
            if (x.Is("SCOPE_IDENTITY")) { o.Add(new Tok('w', "last_insert_rowid", "")); continue; }
            if (x.K == 'v' && x.T.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase)) { o.Add(new Tok('w', "last_insert_rowid()", "")); continue; }
            if (x.K == 'v' && x.T.Equals("@@ROWCOUNT", StringComparison.OrdinalIgnoreCase)) { o.Add(new Tok('n', lastCount.ToString(), "")); continue; }
            if (x.Is("INSERT") && next != null && !next.Is("INTO")) { o.Add(x); o.Add(new Tok('w', "INTO", "")); continue; }
            if (x.Is("DELETE") && next != null && !next.Is("FROM")) { o.Add(x); o.Add(new Tok('w', "FROM", "")); continue; }
            // The operator becomes || only when a string literal stands next to it. Between two
            // text columns it stays +, which SQLite evaluates as numeric addition. SQL Server
            // would concatenate the strings.
            if (x.Is("+") && ((o.Count > 0 && o[^1].K == 's') || (next != null && next.K == 's'))) { o.Add(new Tok('o', "||", "")); continue; }
            // Every string literal that reads as a date is rewritten, even when it goes into a
            // text column. For example, '2020-1-5' is stored as '2020-01-05 00:00:00.000', and
            // dd.MM.yyyy text is read day first whatever the session's date format. SQL Server
            // would keep the literal as written.
            if (x.K == 's' && NormDate(x.T) is string iso) { o.Add(new Tok('s', iso, "")); continue; }
            if (x.Is("(")) limits.Add(null);
            if (x.Is(")") && limits.Count > 1)
            {
                if (limits[^1] != null) { o.Add(new Tok('w', "LIMIT", "")); o.Add(new Tok('n', limits[^1], "")); }
                limits.RemoveAt(limits.Count - 1);
            }
            o.Add(x);
        }
        if (limits[0] != null) { o.Add(new Tok('w', "LIMIT", "")); o.Add(new Tok('n', limits[0], "")); }
        return o;
    }

    static int Comma(List<Tok> t, int from, int end)
    {
        int d = 0;
        for (int j = from; j < end; j++) { if (t[j].Is("(")) d++; else if (t[j].Is(")")) d--; else if (d == 0 && t[j].Is(",")) return j; }
        return end;
    }

    static IEnumerable<Tok> CastTo(List<Tok> expr, string type)
    {
        var c = TypeOf(type);
        Tok W(string s) => new Tok('w', s, "");
        var wrapped = new List<Tok> { W("(") }; wrapped.AddRange(expr); wrapped.Add(W(")"));
        switch (c?.Kind)
        {
            case 't': return new[] { W("tds_dt") }.Concat(wrapped);
            case 's': return new[] { W("tds_str") }.Concat(wrapped);
            case 'd': return new[] { W("round"), W("("), W("CAST"), W("(") }.Concat(expr).Concat(new[] { W("AS"), W("REAL"), W(")"), W(","), W(c.Scale.ToString()), W(")") });
            case 'f': return new[] { W("CAST"), W("(") }.Concat(expr).Concat(new[] { W("AS"), W("REAL"), W(")") });
            case 'i': case 'b': return new[] { W("CAST"), W("(") }.Concat(expr).Concat(new[] { W("AS"), W("INTEGER"), W(")") });
            default: return new[] { W("CAST"), W("(") }.Concat(expr).Concat(new[] { W("AS"), W("BLOB"), W(")") });
        }
    }

    static readonly Regex IsoRx = new(@"^(\d{4})-(\d{1,2})-(\d{1,2})(?:[ T](\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?$");
    static readonly Regex DotRx = new(@"^(\d{1,2})\.(\d{1,2})\.(\d{4})(?: (\d{1,2}):(\d{1,2})(?::(\d{1,2}))?)?$");

    /// <summary>Date text as 'yyyy-MM-dd HH:mm:ss.fff', or null when it is no date.</summary>
    public static string NormDate(string s)
    {
        var m = IsoRx.Match(s); bool iso = m.Success;
        if (!iso) m = DotRx.Match(s);
        if (!m.Success) return null;
        int G(int n) => m.Groups[n].Success ? int.Parse(m.Groups[n].Value) : 0;
        try
        {
            var d = iso ? new DateTime(G(1), G(2), G(3), G(4), G(5), G(6)) : new DateTime(G(3), G(2), G(1), G(4), G(5), G(6));
            if (iso && m.Groups[7].Success) d = d.AddTicks(long.Parse(m.Groups[7].Value.PadRight(7, '0')));
            return Iso(d);
        }
        catch (ArgumentOutOfRangeException) { return null; }
    }

    static string Iso(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv);

    // ---------------------------------------------------------------- running a statement

    /// <summary>Binds the statement's @variables (T-SQL names compare without regard to case).</summary>
    static void Bind(SqliteCommand cmd, List<Tok> st, Dictionary<string, object> prms)
    {
        foreach (var name in st.Where(x => x.K == 'v' && !x.T.StartsWith("@@")).Select(x => x.T).Distinct(StringComparer.OrdinalIgnoreCase))
        {
            if (prms == null || !prms.TryGetValue(name, out var v)) throw new Exception($"Must declare the scalar variable \"{name}\".");
            cmd.Parameters.AddWithValue(name, ToSqlite(v));
        }
    }

    static object ToSqlite(object v) => v switch
    {
        null => DBNull.Value,
        bool b => b ? 1L : 0L,
        byte or short or int => Convert.ToInt64(v),
        decimal or float => Convert.ToDouble(v),
        DateTime d => Iso(d),
        _ => v,
    };

    void Run(List<Tok> st, Dictionary<string, object> prms, TdsWriter w, bool inProc)
    {
        byte done = inProc ? (byte)0xFF : (byte)0xFD;
        var sql = Rewrite(st);
        if (Program.Verbose) Console.WriteLine("  = " + sql);
        using var cmd = db.CreateCommand();
        cmd.CommandText = sql;
        Bind(cmd, st, prms);
        using var r = cmd.ExecuteReader();
        if (r.FieldCount == 0)
        {
            r.Close();
            lastCount = Math.Max(0, r.RecordsAffected);
            ushort cur = st[0].T.ToUpperInvariant() switch { "INSERT" => 0xC3, "UPDATE" => 0xC5, "DELETE" => 0xC4, _ => 0 };
            w.Done(done, cur == 0 ? (ushort)0 : (ushort)0x10, cur, lastCount);
            return;
        }
        var rows = new List<object[]>(); var decl = new string[r.FieldCount];
        for (int i = 0; i < decl.Length; i++) try { decl[i] = r.GetDataTypeName(i); } catch { }
        if (decl.Any(d => d is "decimal" or "numeric"))
        {
            // The reader drops "(p,s)" from the declared type: take it from the column's table.
            var schema = r.GetSchemaTable();
            for (int i = 0; i < decl.Length; i++)
                if (decl[i] is "decimal" or "numeric" && schema.Rows[i]["BaseTableName"] is string tbl && schema.Rows[i]["BaseColumnName"] is string cn)
                    decl[i] = DeclaredType(tbl, cn) ?? decl[i];
        }
        while (r.Read())
        {
            var row = new object[r.FieldCount]; r.GetValues(row); rows.Add(row);
        }
        var (posHints, aliasHints) = Hints(st);
        if (Program.Verbose) Console.WriteLine("  types " + string.Join(",", decl));
        var cols = new List<Column>();
        for (int i = 0; i < decl.Length; i++)
        {
            var ph = i < posHints.Count ? posHints[i] : default;
            string name = r.GetName(i);
            if (ph.Alias == null && ph.Expr && i < posHints.Count) name = "";
            var c = TypeOf(ph.Type) ?? TypeOf(decl[i]) ?? (aliasHints.TryGetValue(r.GetName(i), out var ah) ? TypeOf(ah) : null) ?? Infer(rows, i);
            c.Name = name;
            foreach (var row in rows) row[i] = ConvertTo(row[i], c);
            cols.Add(c);
        }
        w.ColMetadata(cols);
        foreach (var row in rows) w.Row(cols, row);
        lastCount = rows.Count;
        w.Done(done, 0x10, 0xC1, rows.Count);
    }

    readonly Dictionary<string, string> declared = new(StringComparer.OrdinalIgnoreCase);

    string DeclaredType(string table, string column)
    {
        if (!declared.ContainsKey(table + "." + column))
        {
            using var c = db.CreateCommand();
            c.CommandText = "SELECT name, type FROM pragma_table_info(@t)";
            c.Parameters.AddWithValue("@t", table);
            using var r = c.ExecuteReader();
            while (r.Read()) declared[table + "." + r.GetString(0)] = r.GetString(1);
        }
        return declared.GetValueOrDefault(table + "." + column);
    }

    /// <summary>Column type from a T-SQL type name; null for an unknown name or SQLite's own storage names.</summary>
    static Column TypeOf(string type)
    {
        if (string.IsNullOrEmpty(type) || type is "INTEGER" or "REAL" or "TEXT" or "BLOB") return null;
        var m = Regex.Match(type.Replace(" ", ""), @"^(\w+)(?:\((\d+)(?:,(\d+))?\))?", RegexOptions.IgnoreCase);
        string n = m.Groups[1].Value.ToLowerInvariant();
        switch (n)
        {
            case "int": case "integer": return new Column { Kind = 'i', Size = 4 };
            case "bigint": return new Column { Kind = 'i', Size = 8 };
            case "smallint": return new Column { Kind = 'i', Size = 2 };
            case "tinyint": return new Column { Kind = 'i', Size = 1 };
            case "bit": return new Column { Kind = 'b' };
            case "float": case "real": case "double": return new Column { Kind = 'f' };
            case "decimal": case "numeric":
                return new Column { Kind = 'd', Precision = m.Groups[2].Success ? byte.Parse(m.Groups[2].Value) : (byte)18, Scale = m.Groups[3].Success ? byte.Parse(m.Groups[3].Value) : (byte)0 };
            case "datetime": case "smalldatetime": case "date": case "datetime2": return new Column { Kind = 't' };
            case "varbinary": case "binary": case "image": case "timestamp": case "rowversion": return new Column { Kind = 'x' };
            case "char": case "varchar": case "nchar": case "nvarchar": case "text": case "ntext": case "sysname":
                return new Column { Kind = 's' };
        }
        return null;
    }

    static readonly Regex IsoFull = new(@"^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$");

    static Column Infer(List<object[]> rows, int i)
    {
        var vals = rows.Select(r => r[i]).Where(v => v != null && !(v is DBNull)).ToList();
        if (vals.Count == 0) return new Column { Kind = 'i' };
        if (vals.All(v => v is long)) return new Column { Kind = 'i', Size = vals.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue) ? 4 : 8 };
        if (vals.All(v => v is long || v is double)) return new Column { Kind = 'f' };
        if (vals.All(v => v is byte[])) return new Column { Kind = 'x' };
        if (vals.All(v => v is string s && IsoFull.IsMatch(s))) return new Column { Kind = 't' };
        return new Column { Kind = 's' };
    }

    static object ConvertTo(object v, Column c)
    {
        if (v == null || v is DBNull) return null;
        try
        {
            switch (c.Kind)
            {
                case 'i': return v is string s ? (long)double.Parse(s, Inv) : Convert.ToInt64(v is double d ? Math.Truncate(d) : v, Inv);
                case 'b': return v is string sb ? sb == "1" || sb.Equals("true", StringComparison.OrdinalIgnoreCase) : Convert.ToDouble(v, Inv) != 0;
                case 'f': return Convert.ToDouble(v, Inv);
                case 'd':
                    {
                        var dec = Math.Round(Convert.ToDecimal(v, Inv), c.Scale, MidpointRounding.AwayFromZero);
                        int digits = Math.Truncate(Math.Abs(dec)).ToString(Inv).Length + c.Scale;
                        if (digits > c.Precision) c.Precision = (byte)Math.Min(38, digits);
                        return dec;
                    }
                case 't':
                    return v is string ds && DateTime.TryParse(NormDate(ds) ?? ds, Inv, DateTimeStyles.None, out var dt) ? dt : null;
                case 'x': return v as byte[] ?? Encoding.UTF8.GetBytes(Convert.ToString(v, Inv));
                default:
                    var str = v is byte[] bytes ? Convert.ToHexString(bytes) : v is double dd ? dd.ToString("R", Inv) : Convert.ToString(v, Inv);
                    if (str.Length > 4000) c.Long = true;
                    return str;
            }
        }
        catch (FormatException) { return null; }
    }

    // ---------------------------------------------------------------- result column types from the statement

    record struct Item(string Alias, string Type, bool Expr);

    /// <summary>Types named in the statement: per position of the first top-level SELECT, and per alias anywhere.</summary>
    (List<Item>, Dictionary<string, string>) Hints(List<Tok> st)
    {
        var pos = new List<Item>(); var alias = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        bool first = true;
        for (int i = 0; i < st.Count; i++)
        {
            if (!st[i].Is("SELECT")) continue;
            var items = SelectItems(st, i + 1);
            foreach (var it in items)
            {
                var item = Describe(it);
                if (item.Alias != null && item.Type != null) alias.TryAdd(item.Alias, item.Type);
                if (first) pos.Add(item);
            }
            if (first && items.Count == 1 && items[0].Count == 1 && items[0][0].Is("*")) pos.Clear();
            first = false;
        }
        return (pos, alias);
    }

    static List<List<Tok>> SelectItems(List<Tok> t, int i)
    {
        var res = new List<List<Tok>>(); var cur = new List<Tok>(); int d = 0;
        if (i < t.Count && t[i].Is("DISTINCT")) i++;
        if (i < t.Count && t[i].Is("TOP")) i += t[i + 1].Is("(") ? 4 : 2;
        for (; i < t.Count; i++)
        {
            var x = t[i];
            if (d == 0 && (x.Is("FROM") || x.Is("UNION") || x.Is("WHERE") || x.Is("ORDER") || x.Is("GROUP") || x.Is("INTO") || x.Is(")") || x.Is(";"))) break;
            if (x.Is("(")) d++; else if (x.Is(")")) d--;
            if (d == 0 && x.Is(",")) { res.Add(cur); cur = new(); continue; }
            cur.Add(x);
        }
        if (cur.Count > 0) res.Add(cur);
        return res;
    }

    Item Describe(List<Tok> it)
    {
        string alias = null; var body = it;
        if (it.Count >= 2 && it[^2].Is("AS")) { alias = it[^1].T; body = it.GetRange(0, it.Count - 2); }
        else if (it.Count >= 2 && (it[^1].K == 'w' || it[^1].K == 'q') && !it[^1].Is("END") && !it[^2].Is(".") && (it[^2].K != 'o' || it[^2].Is(")")))
        { alias = it[^1].T; body = it.GetRange(0, it.Count - 1); }
        bool plain = body.All(x => x.K == 'w' || x.K == 'q' || x.Is(".")) || (body.Count == 1 && body[0].Is("*"));
        return new Item(alias, TypeHint(body), !plain);
    }

    string TypeHint(List<Tok> b)
    {
        if (b.Count == 0) return null;
        if (b[0].Is("(") && Close(b, 0) == b.Count - 1)
        {
            var inner = b.GetRange(1, b.Count - 2);
            if (inner.Count > 0 && inner[0].Is("SELECT")) { var items = SelectItems(inner, 1); return items.Count > 0 ? Describe(items[0]).Type : null; }
            return TypeHint(inner);
        }
        if ((b[0].Is("CAST") || b[0].Is("CONVERT")) && b.Count > 1 && b[1].Is("("))
        {
            int e = Close(b, 1);
            if (b[0].Is("CONVERT")) return string.Concat(b.Skip(2).Take(Comma(b, 2, e) - 2).Select(x => x.T));
            int d = 0, asAt = -1;
            for (int j = 1; j < e; j++) { if (b[j].Is("(")) d++; else if (b[j].Is(")")) d--; else if (d == 1 && b[j].Is("AS")) asAt = j; }
            return asAt < 0 ? null : string.Concat(b.Skip(asAt + 1).Take(e - asAt - 1).Select(x => x.T));
        }
        if (b[0].Is("CASE"))
        {
            int d = 0;
            for (int j = 1; j < b.Count; j++)
            {
                if (b[j].Is("(")) d++; else if (b[j].Is(")")) d--;
                else if (d == 0 && b[j].Is("THEN"))
                {
                    int k = j + 1, dd = 0;
                    for (; k < b.Count; k++) { if (b[k].Is("(")) dd++; else if (b[k].Is(")")) dd--; else if (dd == 0 && (b[k].Is("WHEN") || b[k].Is("ELSE") || b[k].Is("END"))) break; }
                    return TypeHint(b.GetRange(j + 1, k - j - 1));
                }
            }
            return null;
        }
        int n = 0;
        while (n + 2 < b.Count && b[n + 1].Is(".")) n += 2;
        if (n + 1 < b.Count && b[n + 1].Is("(") && Close(b, n + 1) == b.Count - 1)
        {
            string f = b[n].T.ToUpperInvariant();
            if (routines.TryGetValue(b[n].T, out var r) && r.Kind == "F") return r.RetType;
            if (f is "COUNT") return "int";
            if (f is "ISNULL" or "COALESCE" or "SUM" or "MAX" or "MIN" or "ROUND" or "ABS")
                return TypeHint(b.GetRange(n + 2, Comma(b, n + 2, b.Count - 1) - n - 2));
        }
        return null;
    }
}
