// Stand-in for the Jet (MS Access) engine: Jet SQL as the project writes it, turned into SQLite statements.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using Mono.Data.Sqlite;

namespace JetStandIn
{
    class JetStatement
    {
        public string Sql;
        public int ParameterCount;
        public string Target;
        public JetStatement(string sql, int parameterCount) { Sql = sql; ParameterCount = parameterCount; }
    }

    enum TokenKind { Word, Quoted, Str, Num, Param, Op }

    class Token
    {
        public TokenKind Kind;
        public string Text;
        public bool Space;
        public Token(TokenKind kind, string text, bool space) { Kind = kind; Text = text; Space = space; }
        public bool Is(string word) { return Kind == TokenKind.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase); }
        public bool IsOp(string op) { return Kind == TokenKind.Op && Text == op; }
        public string Name { get { return Kind == TokenKind.Quoted ? Text.Substring(1, Text.Length - 2) : Text; } }
        public bool IsName { get { return Kind == TokenKind.Word || Kind == TokenKind.Quoted; } }
    }

    static class JetSql
    {
        internal static List<JetStatement> SavedQuery(JetConnection c, string name, int parameterCount)
        {
            string sql;
            if (SavedQueries(c).TryGetValue(name, out sql)) return Translate(c, sql);
            return Translate(c, "SELECT * FROM [" + name + "]");
        }

        // Saved queries that a view cannot hold (action queries, crosstabs) are rows of MSysJetQueries(Name, SQL).
        static Dictionary<string, string> SavedQueries(JetConnection c)
        {
            if (c.SavedQueries != null) return c.SavedQueries;
            var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            using (var cmd = c.Inner.CreateCommand())
            {
                cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE name = 'MSysJetQueries'";
                if (Convert.ToInt64(cmd.ExecuteScalar()) > 0)
                {
                    cmd.CommandText = "SELECT Name, SQL FROM MSysJetQueries";
                    using (var r = cmd.ExecuteReader())
                        while (r.Read()) d[r.GetString(0)] = r.GetString(1);
                }
            }
            return c.SavedQueries = d;
        }

        internal static List<JetStatement> Translate(JetConnection c, string sql)
        {
            var tokens = Tokenize(sql);
            while (tokens.Count > 0 && tokens[tokens.Count - 1].IsOp(";")) tokens.RemoveAt(tokens.Count - 1);
            // The Excel driver names a sheet's table "name$".
            if (JetConnectionString.IsExcel(c.ConnectionString))
                foreach (var t in tokens)
                    if (t.Kind == TokenKind.Quoted && t.Name.EndsWith("$")) t.Text = "[" + t.Name.TrimEnd('$') + "]";
            var result = new List<JetStatement>();
            foreach (var cross in SavedQueries(c))
                if (cross.Value.TrimStart().StartsWith("TRANSFORM", StringComparison.OrdinalIgnoreCase)
                    && tokens.Any(t => t.IsName && string.Equals(t.Name, cross.Key, StringComparison.OrdinalIgnoreCase)))
                {
                    result.Add(new JetStatement("DROP VIEW IF EXISTS temp.[" + cross.Key + "]", 0));
                    result.Add(new JetStatement("CREATE TEMP VIEW [" + cross.Key + "] AS " + Crosstab(c, Tokenize(cross.Value)), 0));
                }
            Simple(tokens);
            var after = new List<JetStatement>();
            ExternalDatabases(c, tokens, result, after);
            if (tokens.Count > 0 && tokens[0].Is("TRANSFORM"))
                result.Add(new JetStatement(Crosstab(c, tokens), 0));
            else if (tokens.Count > 0 && tokens[0].Is("SELECT") && IndexAtDepth(tokens, 0, "INTO") > 0)
                SelectInto(c, tokens, result);
            else
            {
                if (tokens.Count > 0 && tokens[0].Is("DELETE")) tokens = Delete(tokens);
                else if (tokens.Count > 0 && tokens[0].Is("UPDATE")) tokens = Update(tokens);
                else if (tokens.Count > 0 && (tokens[0].Is("CREATE") || tokens[0].Is("ALTER"))) Ddl(tokens);
                Top(tokens);
                var st = Statement(tokens);
                st.Target = DmlTarget(tokens);
                result.Add(st);
            }
            result.AddRange(after);
            return result;
        }

        // The table or view an INSERT, UPDATE or DELETE writes to.
        static string DmlTarget(List<Token> t)
        {
            int i = t.Count > 0 && t[0].Is("UPDATE") ? 1 : t.Count > 1 && t[0].Is("INSERT") && t[1].Is("INTO") ? 2 : t.Count > 1 && t[0].Is("DELETE") && t[1].Is("FROM") ? 2 : -1;
            return i > 0 && i < t.Count && t[i].IsName && !(i + 1 < t.Count && t[i + 1].IsOp(".")) ? t[i].Name : null;
        }

        static JetStatement Statement(List<Token> tokens)
        {
            return new JetStatement(Render(tokens), tokens.Count(t => t.Kind == TokenKind.Param));
        }

        internal static List<Token> Tokenize(string s)
        {
            var list = new List<Token>();
            int i = 0;
            bool space = false;
            while (i < s.Length)
            {
                char ch = s[i];
                if (char.IsWhiteSpace(ch)) { space = true; i++; continue; }
                int start = i;
                TokenKind kind;
                string text;
                if (ch == '\'' || ch == '"')
                {
                    var sb = new StringBuilder();
                    i++;
                    while (i < s.Length)
                    {
                        if (s[i] == ch) { if (i + 1 < s.Length && s[i + 1] == ch) { sb.Append(ch); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    kind = TokenKind.Str;
                    text = Quote(sb.ToString());
                }
                else if (ch == '[' || ch == '`')
                {
                    char close = ch == '[' ? ']' : '`';
                    int end = s.IndexOf(close, i + 1);
                    if (end < 0) end = s.Length - 1;
                    kind = TokenKind.Quoted;
                    text = "[" + s.Substring(i + 1, end - i - 1) + "]";
                    i = end + 1;
                }
                else if (ch == '#')
                {
                    int end = s.IndexOf('#', i + 1);
                    DateTime d;
                    if (end > 0 && DateTime.TryParse(s.Substring(i + 1, end - i - 1), CultureInfo.InvariantCulture, DateTimeStyles.None, out d))
                    {
                        kind = TokenKind.Str;
                        text = Quote(d.ToString(JetTypes.DateFormat, CultureInfo.InvariantCulture));
                        i = end + 1;
                    }
                    else { kind = TokenKind.Op; text = "#"; i++; }
                }
                else if (char.IsDigit(ch) || (ch == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1])))
                {
                    while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    if (i < s.Length && (s[i] == 'e' || s[i] == 'E') && i + 1 < s.Length && (char.IsDigit(s[i + 1]) || ((s[i + 1] == '-' || s[i + 1] == '+') && i + 2 < s.Length && char.IsDigit(s[i + 2]))))
                    {
                        i += 2;
                        while (i < s.Length && char.IsDigit(s[i])) i++;
                    }
                    kind = TokenKind.Num;
                    text = s.Substring(start, i - start);
                }
                else if (char.IsLetter(ch) || ch == '_' || (ch == '@' && i + 1 < s.Length && s[i + 1] == '@'))
                {
                    i += ch == '@' ? 2 : 1;
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_')) i++;
                    kind = TokenKind.Word;
                    text = s.Substring(start, i - start);
                }
                else if (ch == '?' || ch == '@')
                {
                    i++;
                    if (ch == '@') while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_')) i++;
                    kind = TokenKind.Param;
                    text = "?";
                }
                else
                {
                    string two = i + 1 < s.Length ? s.Substring(i, 2) : "";
                    kind = TokenKind.Op;
                    if (two == "<>" || two == "<=" || two == ">=" || two == "||" || two == "!=") { text = two; i += 2; }
                    else { text = ch.ToString(); i++; }
                }
                list.Add(new Token(kind, text, space));
                space = false;
            }
            return list;
        }

        static string Quote(string s) { return "'" + s.Replace("'", "''") + "'"; }

        static string Render(List<Token> tokens)
        {
            var sb = new StringBuilder();
            foreach (var t in tokens)
            {
                if (sb.Length > 0 && (t.Space || (t.Kind != TokenKind.Op && sb[sb.Length - 1] != '(' && sb[sb.Length - 1] != '.' && char.IsLetterOrDigit(sb[sb.Length - 1])))) sb.Append(' ');
                sb.Append(t.Text);
            }
            return sb.ToString();
        }

        /// <summary>
        /// Jet's InStr can also take a leading start argument, which SQLite's two-argument instr
        /// does not accept. CSng maps to the double conversion, so values keep double precision
        /// instead of being rounded to single.
        /// </summary>
        static readonly Dictionary<string, string> Renamed = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "UCase", "upper" }, { "LCase", "lower" }, { "Len", "length" }, { "Mid", "substr" }, { "InStr", "instr" },
            { "First", "jet_first" }, { "Last", "jet_last" }, { "Nz", "jet_nz" }, { "Int", "jet_int" }, { "Fix", "jet_fix" },
            { "CStr", "jet_cstr" }, { "CInt", "jet_cint" }, { "CLng", "jet_cint" }, { "CDbl", "jet_cdbl" }, { "CSng", "jet_cdbl" },
            { "CBool", "jet_cbool" }, { "CDate", "jet_cdate" }, { "Val", "jet_val" }, { "Now", "jet_now" }, { "Sgn", "sign" },
            { "Sqr", "jet_sqr" }, { "Format", "jet_format" }, { "StDev", "jet_stdev" }, { "Left", "jet_left" }, { "Right", "jet_right" },
        };

        // Token-level Jet forms: &, True/False, DISTINCTROW, @@IDENTITY, Mod, IsNull(), renamed functions.
        static void Simple(List<Token> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                // True and False, and Yes and No after = or <>, become 1 and 0, while Jet's True
                // is -1. & becomes ||, which yields NULL when either side is NULL, where Jet's &
                // treats Null as empty text. DISTINCTROW is dropped, so duplicate rows from joins
                // are kept.
                var k = t[i];
                bool call = i + 1 < t.Count && t[i + 1].IsOp("(") && !(i > 0 && t[i - 1].IsOp("."));
                if (k.Kind == TokenKind.Quoted && i + 1 < t.Count && t[i + 1].IsOp(".") && k.Name.TrimStart().StartsWith("SELECT ", StringComparison.OrdinalIgnoreCase))
                {
                    var inner = Tokenize(k.Name);
                    inner.Insert(0, new Token(TokenKind.Op, "(", k.Space));
                    inner.Add(new Token(TokenKind.Op, ")", false));
                    t.RemoveRange(i, 2);
                    t.InsertRange(i, inner);
                    i--;
                }
                else if (k.IsOp("&")) k.Text = "||";
                else if (k.Kind == TokenKind.Word && (k.Is("True") || k.Is("Yes") && !call && i > 0 && (t[i - 1].IsOp("=") || t[i - 1].IsOp("<>")))) { k.Kind = TokenKind.Num; k.Text = "1"; }
                else if (k.Kind == TokenKind.Word && (k.Is("False") || k.Is("No") && !call && i > 0 && (t[i - 1].IsOp("=") || t[i - 1].IsOp("<>")))) { k.Kind = TokenKind.Num; k.Text = "0"; }
                else if (k.Is("DISTINCTROW")) { t.RemoveAt(i); i--; }
                else if (k.Is("@@IDENTITY")) k.Text = "last_insert_rowid()";
                else if (k.Is("Mod")) { k.Kind = TokenKind.Op; k.Text = "%"; }
                else if (call && k.Is("IsNull"))
                {
                    int close = Close(t, i + 1);
                    t.Insert(close, new Token(TokenKind.Word, "IS NULL", true));
                    t.RemoveAt(i);
                    i--;
                }
                else if (call && k.Kind == TokenKind.Word && Renamed.ContainsKey(k.Text)) k.Text = Renamed[k.Text];
            }
        }

        static int Close(List<Token> t, int open)
        {
            int depth = 0;
            for (int i = open; i < t.Count; i++)
            {
                if (t[i].IsOp("(")) depth++;
                else if (t[i].IsOp(")") && --depth == 0) return i;
            }
            return t.Count;
        }

        static int IndexAtDepth(List<Token> t, int from, params string[] words)
        {
            int depth = 0;
            for (int i = from; i < t.Count; i++)
            {
                if (t[i].IsOp("(")) depth++;
                else if (t[i].IsOp(")")) depth--;
                else if (depth == 0 && words.Any(w => t[i].Is(w))) return i;
            }
            return -1;
        }

        // SELECT [DISTINCT] TOP n ... becomes SELECT ... LIMIT n at the end of that SELECT.
        static void Top(List<Token> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                if (!t[i].Is("SELECT")) continue;
                int j = i + 1;
                if (j < t.Count && (t[j].Is("DISTINCT") || t[j].Is("ALL"))) j++;
                if (j + 1 >= t.Count || !t[j].Is("TOP") || t[j + 1].Kind != TokenKind.Num) continue;
                string n = t[j + 1].Text;
                t.RemoveRange(j, 2);
                // PERCENT is removed and n is kept as a row count, so TOP 10 PERCENT returns 10
                // rows. LIMIT also cuts off rows tied on the ORDER BY values, which Jet's TOP
                // still returns.
                if (j < t.Count && t[j].Is("PERCENT")) t.RemoveAt(j);
                int depth = 0, end = t.Count;
                for (int k = i; k < t.Count; k++)
                {
                    if (t[k].IsOp("(")) depth++;
                    else if (t[k].IsOp(")") && --depth < 0) { end = k; break; }
                }
                t.Insert(end, new Token(TokenKind.Word, "LIMIT " + n, true));
            }
        }

        // DELETE t.* FROM t ... / DELETE * FROM t ...: SQLite takes DELETE FROM t; a join becomes a rowid subquery.
        static List<Token> Delete(List<Token> t)
        {
            int from = IndexAtDepth(t, 1, "FROM");
            if (from < 0) return t;
            string target = from > 1 && t[1].IsName ? t[1].Name : null;
            var rest = t.GetRange(from + 1, t.Count - from - 1);
            int where = IndexAtDepth(rest, 0, "WHERE");
            var fromPart = where < 0 ? rest : rest.GetRange(0, where);
            bool join = fromPart.Any(k => k.Is("JOIN")) || fromPart.Any(k => k.IsOp(","));
            var result = new List<Token> { new Token(TokenKind.Word, "DELETE", false), new Token(TokenKind.Word, "FROM", true) };
            if (!join) { result.AddRange(rest); return result; }
            if (target == null) target = fromPart.First(k => k.IsName).Name;
            result.Add(new Token(TokenKind.Quoted, "[" + target + "]", true));
            result.AddRange(Tokenize(" WHERE rowid IN (SELECT [" + target + "].rowid FROM"));
            result.AddRange(rest);
            result.Add(new Token(TokenKind.Op, ")", false));
            return result;
        }

        // UPDATE a INNER JOIN b ON c SET a.x = ... WHERE w becomes UPDATE a SET x = ... FROM b WHERE c AND (w);
        // qualified SET targets lose their table name.
        static List<Token> Update(List<Token> t)
        {
            int set = IndexAtDepth(t, 1, "SET");
            if (set < 0) return t;
            var target = t.GetRange(1, set - 1);
            var rest = t.GetRange(set, t.Count - set);
            int depth = 0;
            for (int i = 1; i < rest.Count; i++)
            {
                if (rest[i].IsOp("(")) depth++;
                else if (rest[i].IsOp(")")) depth--;
                else if (depth == 0 && rest[i].Is("WHERE")) break;
                else if (depth == 0 && rest[i].IsName && i + 2 < rest.Count && rest[i + 1].IsOp(".") && rest[i + 2].IsName && i + 3 < rest.Count && rest[i + 3].IsOp("=")
                         && (rest[i - 1].Is("SET") || rest[i - 1].IsOp(",")))
                {
                    rest.RemoveRange(i, 2);
                }
            }
            while (target.Count > 2 && target[0].IsOp("(") && Close(target, 0) == target.Count - 1) target = target.GetRange(1, target.Count - 2);
            int on = IndexAtDepth(target, 0, "INNER", "LEFT", "RIGHT", "JOIN");
            var result = new List<Token> { t[0] };
            if (on < 0) { result.AddRange(target); result.AddRange(rest); return result; }
            int onKw = IndexAtDepth(target, 0, "ON");
            var first = target.GetRange(0, on);
            int joinKw = IndexAtDepth(target, on, "JOIN");
            var joined = target.GetRange(joinKw + 1, (onKw < 0 ? target.Count : onKw) - joinKw - 1);
            var cond = onKw < 0 ? new List<Token>() : target.GetRange(onKw + 1, target.Count - onKw - 1);
            int where = IndexAtDepth(rest, 0, "WHERE");
            var setPart = where < 0 ? rest : rest.GetRange(0, where);
            result.AddRange(first);
            result.AddRange(setPart);
            result.Add(new Token(TokenKind.Word, "FROM", true));
            result.AddRange(joined);
            if (cond.Count > 0 || where >= 0)
            {
                result.Add(new Token(TokenKind.Word, "WHERE", true));
                if (cond.Count > 0) { result.Add(new Token(TokenKind.Op, "(", true)); result.AddRange(cond); result.Add(new Token(TokenKind.Op, ")", false)); }
                if (cond.Count > 0 && where >= 0) result.Add(new Token(TokenKind.Word, "AND", true));
                if (where >= 0) { result.Add(new Token(TokenKind.Op, "(", true)); result.AddRange(rest.GetRange(where + 1, rest.Count - where - 1)); result.Add(new Token(TokenKind.Op, ")", false)); }
            }
            return result;
        }

        // CREATE TABLE / ALTER TABLE: an autonumber column becomes SQLite's INTEGER PRIMARY KEY AUTOINCREMENT.
        static void Ddl(List<Token> t)
        {
            for (int i = 1; i < t.Count; i++)
            {
                if (!(t[i].Is("COUNTER") || t[i].Is("AUTOINCREMENT") || t[i].Is("IDENTITY")) || !t[i - 1].IsName) continue;
                // The seed and increment arguments of Jet's COUNTER(seed, increment) are dropped,
                // so numbering starts at 1 and steps by 1. The column also becomes the primary
                // key, and any separate PRIMARY KEY clause is removed below, which Jet's COUNTER
                // does not imply.
                if (i + 1 < t.Count && t[i + 1].IsOp("(")) t.RemoveRange(i + 1, Close(t, i + 1) - i);
                t[i] = new Token(TokenKind.Word, "INTEGER PRIMARY KEY AUTOINCREMENT", true);
                string col = t[i - 1].Name;
                for (int k = i + 1; k < t.Count; k++)
                    if (t[k].Is("PRIMARY") && k + 1 < t.Count && t[k + 1].Is("KEY"))
                    {
                        int s = k, e = k + 2;
                        if (e < t.Count && t[e].IsOp("(")) e = Close(t, e) + 1;
                        if (s >= 2 && t[s - 2].Is("CONSTRAINT")) s -= 2;
                        if (s > 0 && t[s - 1].IsOp(",") && t[s - 1] != t[i]) s--;
                        t.RemoveRange(s, e - s);
                        break;
                    }
            }
        }

        static int externalCount;

        // Table IN 'file.mdb' ['Access'] and INSERT INTO t IN 'file.mdb': the file is attached for the statement.
        static void ExternalDatabases(JetConnection c, List<Token> t, List<JetStatement> before, List<JetStatement> after)
        {
            for (int i = 1; i + 1 < t.Count; i++)
            {
                if (!t[i].Is("IN") || t[i + 1].Kind != TokenKind.Str || !t[i - 1].IsName) continue;
                string path = t[i + 1].Text.Substring(1, t[i + 1].Text.Length - 2).Replace("''", "'");
                int remove = 2;
                // A trailing connect string such as 'Access' is removed without being read, and
                // the file is attached as a SQLite database rather than opened as an Access or
                // other Jet source.
                if (i + 2 < t.Count && t[i + 2].Kind == TokenKind.Str) remove = 3;
                string alias = "jetext" + System.Threading.Interlocked.Increment(ref externalCount);
                before.Add(new JetStatement("ATTACH DATABASE " + Quote(JetConnectionString.Resolve(path)) + " AS " + alias, 0));
                after.Insert(0, new JetStatement("DETACH DATABASE " + alias, 0));
                t.RemoveRange(i, remove);
                if (t[i - 2].IsOp("."))
                {
                    // FROM (a INNER JOIN b ON ...) INNER JOIN c ON ... IN 'file.mdb': every table of that FROM clause is in the file.
                    int from = i - 1, depth = 0;
                    for (; from > 0 && !(depth == 0 && t[from].Is("FROM")); from--)
                        depth += t[from].IsOp(")") ? 1 : t[from].IsOp("(") ? -1 : 0;
                    for (int k = i - 1; k > from; k--)
                        if (t[k].IsName && (t[k - 1].Is("FROM") || t[k - 1].Is("JOIN") || t[k - 1].IsOp("(") || t[k - 1].IsOp(","))
                            && !(k + 1 < t.Count && (t[k + 1].IsOp(".") || t[k + 1].IsOp("("))) && !t[k].Is("SELECT"))
                        {
                            t.Insert(k, new Token(TokenKind.Op, ".", false));
                            t.Insert(k, new Token(TokenKind.Word, alias, t[k].Space));
                            t[k + 2].Space = false;
                        }
                    continue;
                }
                t.Insert(i - 1, new Token(TokenKind.Word, alias, t[i - 1].Space));
                t.Insert(i, new Token(TokenKind.Op, ".", false));
                t[i + 1].Space = false;
            }
        }

        // SELECT ... INTO t FROM ...: the new table takes the declared types of the selected columns.
        static void SelectInto(JetConnection c, List<Token> t, List<JetStatement> result)
        {
            int into = IndexAtDepth(t, 0, "INTO");
            string target = t[into + 1].Text;
            if (into + 3 < t.Count && t[into + 2].IsOp(".")) { target += "." + t[into + 3].Text; t.RemoveRange(into + 2, 2); }
            t.RemoveRange(into, 2);
            Top(t);
            var select = Statement(t);
            var cols = new List<string>();
            using (var cmd = c.Inner.CreateCommand())
            {
                cmd.CommandText = "SELECT * FROM (" + select.Sql + ") LIMIT 0";
                if (c.InnerTransaction != null) cmd.Transaction = c.InnerTransaction;
                for (int i = 0; i < select.ParameterCount; i++) cmd.Parameters.Add(new SqliteParameter { Value = DBNull.Value });
                using (var r = cmd.ExecuteReader())
                    for (int i = 0; i < r.FieldCount; i++)
                        cols.Add("[" + r.GetName(i) + "] " + (r.GetDataTypeName(i) == "" ? "" : r.GetDataTypeName(i)));
            }
            result.Add(new JetStatement("CREATE TABLE " + target + " (" + string.Join(", ", cols) + ")", 0));
            result.Add(new JetStatement("INSERT INTO " + target + " " + select.Sql, select.ParameterCount));
        }

        // TRANSFORM agg(x) SELECT ... GROUP BY ... PIVOT p [IN (...)]: one column per pivot value.
        static string Crosstab(JetConnection c, List<Token> t)
        {
            Simple(t);
            while (t.Count > 0 && t[t.Count - 1].IsOp(";")) t.RemoveAt(t.Count - 1);
            int select = IndexAtDepth(t, 1, "SELECT");
            int pivot = IndexAtDepth(t, select, "PIVOT");
            var agg = t.GetRange(1, select - 1);
            var body = t.GetRange(select, pivot - select);
            var pivotExpr = t.GetRange(pivot + 1, t.Count - pivot - 1);
            int inKw = IndexAtDepth(pivotExpr, 0, "IN");
            var values = new List<string>();
            if (inKw >= 0)
            {
                foreach (var v in pivotExpr.Skip(inKw + 1)) if (v.Kind == TokenKind.Str || v.Kind == TokenKind.Num) values.Add(v.Text);
                pivotExpr = pivotExpr.GetRange(0, inKw);
            }
            int from = IndexAtDepth(body, 0, "FROM");
            int group = IndexAtDepth(body, 0, "GROUP");
            int order = IndexAtDepth(body, 0, "ORDER");
            string p = Render(pivotExpr);
            if (inKw < 0)
                using (var cmd = c.Inner.CreateCommand())
                {
                    cmd.CommandText = "SELECT DISTINCT " + p + " " + Render(body.GetRange(from, (group < 0 ? (order < 0 ? body.Count : order) : group) - from)) + " ORDER BY 1";
                    if (c.InnerTransaction != null) cmd.Transaction = c.InnerTransaction;
                    using (var r = cmd.ExecuteReader())
                        while (r.Read())
                        {
                            object v = r.GetValue(0);
                            values.Add(v is DBNull ? null : v is string ? Quote((string)v) : Convert.ToString(v, CultureInfo.InvariantCulture));
                        }
                }
            int open = agg.FindIndex(k => k.IsOp("("));
            string fn = Render(agg.GetRange(0, open));
            if (fn == "jet_first" || fn == "jet_last") fn += "_nn";
            string inner = Render(agg.GetRange(open + 1, Close(agg, open) - open - 1));
            var cols = new StringBuilder();
            foreach (string v in values)
            {
                string name = v == null ? "<>" : v.StartsWith("'") ? v.Substring(1, v.Length - 2).Replace("''", "'") : v;
                cols.Append(", " + fn + "(CASE WHEN " + (v == null ? "(" + p + ") IS NULL" : "(" + p + ") = " + v) + " THEN " + inner + " END) AS [" + name + "]");
            }
            int selEnd = from;
            return Render(body.GetRange(0, selEnd)) + cols + " " + Render(body.GetRange(selEnd, body.Count - selEnd));
        }
    }
}
