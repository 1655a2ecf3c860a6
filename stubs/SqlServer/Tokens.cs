// Stands in for Microsoft SQL Server (which can't be had here): the T-SQL tokenizer and the
// token tree that Rewriter.cs turns into PostgreSQL.
using System;
using System.Collections.Generic;
using System.Text;

namespace SqlServerStandin
{
    enum TK { Word, Ident, Str, Num, Op, Comma, Dot, Semi, Param, Raw, Group }

    /// <summary>A token, or a parenthesised group of them.</summary>
    sealed class Node
    {
        public TK Kind;
        public string Text;          // Word: as written; Ident: the PostgreSQL form; Str: the content (unquoted)
        public List<Node> Items;     // Group
        public bool LockHint;        // a table (or alias) that carried WITH (UPDLOCK/XLOCK)

        public Node(TK kind, string text) { Kind = kind; Text = text; }
        public static Node Group(List<Node> items) => new Node(TK.Group, null) { Items = items };
        public static Node Raw(string text) => new Node(TK.Raw, text);
        public static Node Word(string text) => new Node(TK.Word, text);
        public static Node Comma() => new Node(TK.Comma, ",");

        public bool Is(string word) => Kind == TK.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase);
        public bool IsAny(params string[] words)
        {
            if (Kind != TK.Word) return false;
            foreach (var w in words) if (string.Equals(Text, w, StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }
        public bool IsOp(string op) => Kind == TK.Op && Text == op;
        public string Upper => Text == null ? "" : Text.ToUpperInvariant();
        /// <summary>A name as a table or alias: words and quoted identifiers, compared without case.</summary>
        public string NameKey => Kind == TK.Word ? Text.ToLowerInvariant() : Kind == TK.Ident ? Text.Trim('"') : null;
        public bool IsName => Kind == TK.Word || Kind == TK.Ident;

        public override string ToString() => Sql.Print(new List<Node> { this });
    }

    static class Sql
    {
        public static List<Node> Tokenize(string s)
        {
            var list = new List<Node>();
            int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && s[i + 1] == '-')
                {
                    while (i < n && s[i] != '\n') i++;
                    continue;
                }
                if (c == '/' && i + 1 < n && s[i + 1] == '*')
                {
                    int depth = 0;
                    while (i < n)
                    {
                        if (s[i] == '/' && i + 1 < n && s[i + 1] == '*') { depth++; i += 2; }
                        else if (s[i] == '*' && i + 1 < n && s[i + 1] == '/') { depth--; i += 2; if (depth == 0) break; }
                        else i++;
                    }
                    continue;
                }
                if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; c = '\''; }
                if (c == '\'')
                {
                    var sb = new StringBuilder();
                    i++;
                    while (true)
                    {
                        if (i >= n) throw new TsqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.");
                        if (s[i] == '\'')
                        {
                            if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; }
                            i++; break;
                        }
                        sb.Append(s[i++]);
                    }
                    list.Add(new Node(TK.Str, sb.ToString()));
                    continue;
                }
                // Double quotes always delimit a name here, whereas SQL Server reads them as
                // string delimiters when QUOTED_IDENTIFIER is OFF.
                if (c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : '"';
                    var sb = new StringBuilder();
                    i++;
                    while (true)
                    {
                        if (i >= n) throw new TsqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.");
                        if (s[i] == close)
                        {
                            if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; }
                            i++; break;
                        }
                        sb.Append(s[i++]);
                    }
                    list.Add(QuotedName(sb.ToString()));
                    continue;
                }
                if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
                {
                    int st = i + 2; int j = st;
                    while (j < n && Uri.IsHexDigit(s[j])) j++;
                    list.Add(Node.Raw("'\\x" + s.Substring(st, j - st) + "'::bytea"));
                    i = j; continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
                {
                    int j = i;
                    while (j < n && char.IsDigit(s[j])) j++;
                    if (j < n && s[j] == '.') { j++; while (j < n && char.IsDigit(s[j])) j++; }
                    if (j < n && (s[j] == 'e' || s[j] == 'E') && j + 1 < n && (char.IsDigit(s[j + 1]) || ((s[j + 1] == '+' || s[j + 1] == '-') && j + 2 < n && char.IsDigit(s[j + 2]))))
                    {
                        j += 2; while (j < n && char.IsDigit(s[j])) j++;
                    }
                    list.Add(new Node(TK.Num, s.Substring(i, j - i)));
                    i = j; continue;
                }
                if (c == '@')
                {
                    int j = i + 1;
                    while (j < n && (IsWordChar(s[j]) || s[j] == '@')) j++;
                    list.Add(new Node(TK.Param, s.Substring(i, j - i)));
                    i = j; continue;
                }
                if (IsWordStart(c))
                {
                    int j = i + 1;
                    while (j < n && IsWordChar(s[j])) j++;
                    string w = s.Substring(i, j - i);
                    list.Add(w[0] == '#' ? QuotedName(w) : new Node(TK.Word, w));
                    i = j; continue;
                }
                switch (c)
                {
                    case '(': list.Add(new Node(TK.Op, "(")); i++; continue;
                    case ')': list.Add(new Node(TK.Op, ")")); i++; continue;
                    case ',': list.Add(new Node(TK.Comma, ",")); i++; continue;
                    case '.': list.Add(new Node(TK.Dot, ".")); i++; continue;
                    case ';': list.Add(new Node(TK.Semi, ";")); i++; continue;
                }
                string two = i + 1 < n ? s.Substring(i, 2) : "";
                switch (two)
                {
                    case "<>": case "<=": case ">=": case "!=": case "+=": case "-=": case "*=": case "/=": case "%=": case "||":
                        list.Add(new Node(TK.Op, two)); i += 2; continue;
                    case "!<": list.Add(new Node(TK.Op, ">=")); i += 2; continue;
                    case "!>": list.Add(new Node(TK.Op, "<=")); i += 2; continue;
                }
                list.Add(new Node(TK.Op, c.ToString()));
                i++;
            }
            return list;
        }

        static bool IsWordStart(char c) => char.IsLetter(c) || c == '_' || c == '#';
        static bool IsWordChar(char c) => char.IsLetterOrDigit(c) || c == '_' || c == '#' || c == '$';

        /// <summary>[name] and "name": a plain word when PostgreSQL takes it as one, else a quoted lower-case identifier.</summary>
        static Node QuotedName(string name)
        {
            bool plain = name.Length > 0 && (char.IsLetter(name[0]) || name[0] == '_');
            foreach (char ch in name) if (!(char.IsLetterOrDigit(ch) || ch == '_')) plain = false;
            if (plain && !PgKeywords.Contains(name.ToUpperInvariant()))
                return new Node(TK.Word, name);
            // A quoted name that is not a plain word is folded to lower case here, whereas SQL
            // Server keeps the name as written and matches it under the database collation.
            return new Node(TK.Ident, "\"" + name.ToLowerInvariant().Replace("\"", "\"\"") + "\"");
        }

        /// <summary>PostgreSQL keywords that can't stand as a column or table name without quotes.</summary>
        public static readonly HashSet<string> PgKeywords = new HashSet<string>(
            ("ALL ANALYSE ANALYZE AND ANY ARRAY AS ASC ASYMMETRIC BOTH CASE CAST CHECK COLLATE COLUMN CONSTRAINT CREATE " +
             "CURRENT_CATALOG CURRENT_DATE CURRENT_ROLE CURRENT_TIME CURRENT_TIMESTAMP CURRENT_USER DEFAULT DEFERRABLE DESC " +
             "DISTINCT DO ELSE END EXCEPT FALSE FETCH FOR FOREIGN FROM GRANT GROUP HAVING IN INITIALLY INTERSECT INTO LATERAL " +
             "LEADING LIMIT LOCALTIME LOCALTIMESTAMP NOT NULL OFFSET ON ONLY OR ORDER PLACING PRIMARY REFERENCES RETURNING " +
             "SELECT SESSION_USER SOME SYMMETRIC TABLE THEN TO TRAILING TRUE UNION UNIQUE USER USING VARIADIC WHEN WHERE " +
             "WINDOW WITH AUTHORIZATION BINARY COLLATION CONCURRENTLY CROSS CURRENT_SCHEMA FREEZE FULL ILIKE INNER IS ISNULL " +
             "JOIN LEFT LIKE NATURAL NOTNULL OUTER OVERLAPS RIGHT SIMILAR TABLESAMPLE VERBOSE BETWEEN BIGINT BIT BOOLEAN CHAR " +
             "CHARACTER COALESCE DEC DECIMAL EXISTS EXTRACT FLOAT GREATEST GROUPING INOUT INT INTEGER INTERVAL LEAST NATIONAL " +
             "NCHAR NONE NORMALIZE NULLIF NUMERIC OUT OVERLAY POSITION PRECISION REAL ROW SETOF SMALLINT SUBSTRING TIME " +
             "TIMESTAMP TREAT TRIM VALUES VARCHAR").Split(' '));

        /// <summary>Words that PostgreSQL reserves and T-SQL does not: written bare in T-SQL they are names.</summary>
        public static readonly HashSet<string> PgOnlyReserved = new HashSet<string>(
            ("ANALYSE ANALYZE ARRAY ASYMMETRIC BOTH CONCURRENTLY CURRENT_CATALOG CURRENT_ROLE CURRENT_SCHEMA DEFERRABLE DO " +
             "FALSE FREEZE ILIKE INITIALLY LATERAL LEADING LIMIT LOCALTIME LOCALTIMESTAMP NATURAL NOTNULL OVERLAPS PLACING " +
             "RETURNING SIMILAR SYMMETRIC TRAILING TRUE VARIADIC VERBOSE WINDOW").Split(' '));

        /// <summary>Nests the tokens inside ( ) into groups.</summary>
        public static List<Node> Nest(List<Node> flat)
        {
            var stack = new Stack<List<Node>>();
            var cur = new List<Node>();
            foreach (var t in flat)
            {
                if (t.Kind == TK.Op && t.Text == "(") { stack.Push(cur); cur = new List<Node>(); }
                else if (t.Kind == TK.Op && t.Text == ")")
                {
                    if (stack.Count == 0) throw new TsqlError(102, "Incorrect syntax near ')'.");
                    var g = Node.Group(cur);
                    cur = stack.Pop();
                    cur.Add(g);
                }
                else cur.Add(t);
            }
            if (stack.Count > 0) throw new TsqlError(102, "Incorrect syntax near '('.");
            return cur;
        }

        public static string Print(List<Node> items)
        {
            var sb = new StringBuilder();
            Print(items, sb);
            return sb.ToString();
        }

        static void Print(List<Node> items, StringBuilder sb)
        {
            Node prev = null;
            foreach (var t in items)
            {
                bool space = prev != null && !(prev.Kind == TK.Dot || t.Kind == TK.Dot || t.Kind == TK.Comma || t.Kind == TK.Semi
                    || (t.Kind == TK.Group && (prev.Kind == TK.Word || prev.Kind == TK.Ident) && !IsKeywordBeforeParen(prev)));
                if (space) sb.Append(' ');
                switch (t.Kind)
                {
                    case TK.Str: sb.Append('\'').Append(t.Text.Replace("'", "''")).Append('\''); break;
                    case TK.Group: sb.Append('('); Print(t.Items, sb); sb.Append(')'); break;
                    default: sb.Append(t.Text); break;
                }
                prev = t;
            }
        }

        static bool IsKeywordBeforeParen(Node w) => w.Kind == TK.Word && w.IsAny("IN", "AS", "ON", "AND", "OR", "NOT", "EXISTS",
            "FROM", "JOIN", "WHERE", "SELECT", "WHEN", "THEN", "ELSE", "VALUES", "INTO", "OVER", "BY", "UNION", "ALL", "ANY", "SOME", "USING", "SET");
    }

    /// <summary>An error to answer as SQL Server would.</summary>
    sealed class TsqlError : Exception
    {
        public int Number;
        public byte Class;
        public TsqlError(int number, string message, byte cls = 15) : base(message) { Number = number; Class = cls; }
    }
}
