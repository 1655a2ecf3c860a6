// Stands in for Microsoft SQL Server (which can't be had here): turns a T-SQL batch into the
// statements that run on PostgreSQL, and into the session actions (transactions, SET options)
// that the stand-in carries out itself.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SqlServerStandin
{
    abstract class Act { }

    /// <summary>A statement for PostgreSQL.</summary>
    sealed class SqlAct : Act
    {
        public string Sql;
        public string Verb;               // SELECT, INSERT, UPDATE, DELETE or OTHER
        public string IdentityTable;      // SET IDENTITY_INSERT t OFF: sync the identity of t afterwards
        public override string ToString() => Sql;
    }

    enum TranKind { Begin, Commit, Rollback, Save }
    sealed class TranAct : Act { public TranKind Kind; public string Name; public override string ToString() => Kind + " TRAN " + Name; }
    sealed class SetAct : Act { public string Option; public string Value; public override string ToString() => "SET " + Option + " " + Value; }
    sealed class UseAct : Act { public string Database; public override string ToString() => "USE " + Database; }
    sealed class NopAct : Act { public string What; public override string ToString() => "-- " + What; }
    sealed class ErrAct : Act { public int Number; public string Message; public override string ToString() => "-- error " + Number + ": " + Message; }
    sealed class IfAct : Act
    {
        public string Condition;          // a PostgreSQL boolean expression
        public List<Act> Then = new List<Act>(), Else = new List<Act>();
        public override string ToString() => "IF " + Condition + " THEN " + string.Join("; ", Then) + (Else.Count > 0 ? " ELSE " + string.Join("; ", Else) : "");
    }

    sealed class Rewriter
    {
        /// <summary>The spelling each name had in the batch, by its lower case: result columns come back as written.</summary>
        public readonly Dictionary<string, string> Spelling = new Dictionary<string, string>();

        public static List<Act> Translate(string tsql, Rewriter rw = null)
        {
            rw = rw ?? new Rewriter();
            var nodes = Sql.Nest(Sql.Tokenize(tsql));
            rw.Remember(nodes);
            var result = new List<Act>();
            int pos = 0;
            while (pos < nodes.Count)
            {
                var act = rw.Statement(nodes, ref pos);
                if (act != null) result.Add(act);
            }
            return result;
        }

        void Remember(List<Node> nodes)
        {
            foreach (var t in nodes)
            {
                if (t.Kind == TK.Group) Remember(t.Items);
                else if (t.Kind == TK.Word)
                {
                    string k = t.Text.ToLowerInvariant();
                    if (!Spelling.ContainsKey(k)) Spelling[k] = t.Text;
                }
            }
        }

        // ------------------------------------------------------------------ statement splitting

        static readonly HashSet<string> StatementStarts = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "TRUNCATE", "DECLARE", "SET", "IF", "ELSE",
            "BEGIN", "COMMIT", "ROLLBACK", "SAVE", "EXEC", "EXECUTE", "PRINT", "WHILE", "RETURN", "USE", "WITH", "MERGE",
            "GRANT", "REVOKE", "DENY", "RAISERROR", "THROW", "END", "GO",
        };

        /// <summary>Takes one statement from nodes at pos and translates it.</summary>
        Act Statement(List<Node> nodes, ref int pos)
        {
            while (pos < nodes.Count && nodes[pos].Kind == TK.Semi) pos++;
            if (pos >= nodes.Count) return null;
            var first = nodes[pos];
            if (first.Is("IF")) return If(nodes, ref pos);
            if (first.Is("BEGIN") && !(pos + 1 < nodes.Count && nodes[pos + 1].IsAny("TRAN", "TRANSACTION", "DISTRIBUTED")))
            {
                // BEGIN ... END block: its statements one after another.
                pos++;
                var block = new IfAct { Condition = "true" };
                while (pos < nodes.Count && !nodes[pos].Is("END"))
                {
                    var a = Statement(nodes, ref pos);
                    if (a != null) block.Then.Add(a);
                }
                if (pos < nodes.Count) pos++;
                return block;
            }
            int end = StatementEnd(nodes, pos);
            var stmt = nodes.GetRange(pos, end - pos);
            pos = end;
            return One(stmt);
        }

        IfAct If(List<Node> nodes, ref int pos)
        {
            pos++; // IF
            int condEnd = pos;
            while (condEnd < nodes.Count && !(nodes[condEnd].Kind == TK.Word && StatementStarts.Contains(nodes[condEnd].Text)) && nodes[condEnd].Kind != TK.Semi) condEnd++;
            var cond = nodes.GetRange(pos, condEnd - pos);
            pos = condEnd;
            var act = new IfAct { Condition = Expression(cond) };
            var then = Statement(nodes, ref pos);
            if (then != null) act.Then.Add(then);
            while (pos < nodes.Count && nodes[pos].Kind == TK.Semi) pos++;
            if (pos < nodes.Count && nodes[pos].Is("ELSE"))
            {
                pos++;
                var els = Statement(nodes, ref pos);
                if (els != null) act.Else.Add(els);
            }
            return act;
        }

        /// <summary>Where the statement that starts at pos ends: a semicolon, or the next statement's first word.</summary>
        static int StatementEnd(List<Node> nodes, int pos)
        {
            string verb = nodes[pos].Kind == TK.Word ? nodes[pos].Upper : "";
            bool sawSet = false, sawBody = false;
            int caseDepth = 0;
            for (int i = pos + 1; i < nodes.Count; i++)
            {
                var t = nodes[i];
                if (t.Kind == TK.Semi) return i;
                if (t.Kind != TK.Word) continue;
                string u = t.Upper;
                var prev = nodes[i - 1];
                if (u == "VALUES") { sawBody = true; continue; }
                if (u == "CASE") { caseDepth++; continue; }
                if (u == "END") { if (caseDepth > 0) { caseDepth--; continue; } return i; }
                if (caseDepth > 0) continue;
                if (!StatementStarts.Contains(u)) continue;
                switch (u)
                {
                    case "SELECT":
                        if (prev.IsAny("UNION", "ALL", "EXCEPT", "INTERSECT", "AS", "DISTINCT")) continue;
                        if (verb == "INSERT" && !sawBody) { sawBody = true; continue; }
                        if (verb == "WITH" && !sawBody) { sawBody = true; continue; }
                        return i;
                    case "SET":
                        if (verb == "UPDATE" && !sawSet) { sawSet = true; continue; }
                        if (prev.IsAny("DELETE", "UPDATE")) continue; // ON DELETE SET NULL
                        return i;
                    case "UPDATE":
                    case "DELETE":
                        if (prev.IsAny("ON", "FOR")) continue;
                        if (verb == "WITH" && !sawBody) { sawBody = true; continue; }
                        return i;
                    case "INSERT":
                        if (verb == "WITH" && !sawBody) { sawBody = true; continue; }
                        return i;
                    case "WITH":
                        // A table hint WITH (...), WITH TIES, WITH CHECK are not statements; WITH name AS ( is.
                        if (i + 1 < nodes.Count && nodes[i + 1].Kind == TK.Group) continue;
                        if (i + 2 < nodes.Count && nodes[i + 1].IsName && (nodes[i + 2].Is("AS") || nodes[i + 2].Kind == TK.Group)) return i;
                        continue;
                    case "EXEC":
                    case "EXECUTE":
                        if (verb == "INSERT" && !sawBody) { sawBody = true; continue; }
                        return i;
                    case "BEGIN":
                    case "COMMIT":
                    case "ROLLBACK":
                    case "SAVE":
                        return i;
                    case "ELSE":
                        return i;
                    default:
                        // ALTER TABLE t ALTER COLUMN c ..., ALTER TABLE t DROP COLUMN|CONSTRAINT x
                        if ((u == "ALTER" || u == "DROP") && verb == "ALTER" && i + 1 < nodes.Count && nodes[i + 1].IsAny("COLUMN", "CONSTRAINT")) continue;
                        return i;
                }
            }
            return nodes.Count;
        }

        // ------------------------------------------------------------------ one statement

        Act One(List<Node> s)
        {
            var head = s[0];
            string verb = head.Kind == TK.Word ? head.Upper : head.Kind == TK.Group ? "SELECT" : "";
            switch (verb)
            {
                case "SELECT": return Sel(s, "SELECT");
                case "WITH": return Sel(s, CteVerb(s));
                case "INSERT": return Insert(s);
                case "UPDATE": return Update(s);
                case "DELETE": return Delete(s);
                case "CREATE": return Create(s);
                case "ALTER": return Alter(s);
                case "DROP": return Drop(s);
                case "TRUNCATE": return Plain(s, "OTHER");
                case "SET": return Set(s);
                case "USE": return new UseAct { Database = s.Count > 1 ? Unquote(s[1]) : "" };
                case "BEGIN":
                    if (s.Count > 1 && s[1].Is("DISTRIBUTED")) return new ErrAct { Number = 8501, Message = "Distributed transactions are not supported by the stand-in." };
                    return new TranAct { Kind = TranKind.Begin, Name = TranName(s, 2) };
                case "COMMIT": return new TranAct { Kind = TranKind.Commit, Name = TranName(s, 1) };
                case "ROLLBACK": return new TranAct { Kind = TranKind.Rollback, Name = TranName(s, 1) };
                case "SAVE": return new TranAct { Kind = TranKind.Save, Name = TranName(s, 2) };
                case "PRINT": return new NopAct { What = "PRINT" };
                case "GO": return new NopAct { What = "GO" };
                case "EXEC":
                case "EXECUTE":
                    {
                        string proc = s.Count > 1 ? Sql.Print(s.GetRange(1, Math.Min(3, s.Count - 1))).Replace(" ", "").ToLowerInvariant() : "";
                        if (proc.Contains("sp_addextendedproperty") || proc.Contains("sp_updateextendedproperty") || proc.Contains("sp_dropextendedproperty"))
                            return new NopAct { What = proc };
                        return new ErrAct { Number = 2812, Message = "Could not find stored procedure '" + (s.Count > 1 ? s[1].Text : "") + "'." };
                    }
                default:
                    return new ErrAct { Number = 102, Message = "Incorrect syntax near '" + (head.Text ?? Sql.Print(new List<Node> { head })) + "' (not supported by the SQL Server stand-in)." };
            }
        }

        static string CteVerb(List<Node> s)
        {
            // WITH a AS (...), b AS (...) SELECT|INSERT|UPDATE|DELETE
            for (int i = 1; i < s.Count; i++)
                if (s[i].Kind == TK.Word && s[i].IsAny("SELECT", "INSERT", "UPDATE", "DELETE") && s[i - 1].Kind == TK.Group) return s[i].Upper;
            return "SELECT";
        }

        static string TranName(List<Node> s, int at)
        {
            for (int i = 1; i < s.Count; i++)
            {
                if (s[i].IsAny("TRAN", "TRANSACTION", "WORK")) continue;
                if (s[i].IsName) return s[i].Text.Trim('"');
            }
            return null;
        }

        static string Unquote(Node n) => n.Kind == TK.Ident ? n.Text.Trim('"') : n.Text;

        SqlAct Plain(List<Node> s, string verb)
        {
            Names(s);
            Hints(s);
            Selects(s);
            Functions(s);
            return new SqlAct { Sql = Sql.Print(s), Verb = verb };
        }

        SqlAct Sel(List<Node> s, string verb)
        {
            Names(s);
            Hints(s);
            if (verb == "SELECT")
            {
                // SELECT ... INTO #tmp: a temporary table.
                for (int i = 1; i + 1 < s.Count; i++)
                    if (s[i].Is("INTO") && s[i + 1].Kind == TK.Ident && s[i + 1].Text.StartsWith("\"#"))
                    { s.Insert(i + 1, Node.Raw("TEMP TABLE")); break; }
            }
            Selects(s);
            Functions(s);
            return new SqlAct { Sql = Sql.Print(s), Verb = verb };
        }

        string Expression(List<Node> s)
        {
            Names(s);
            Hints(s);
            Selects(s);
            Functions(s);
            return Sql.Print(s);
        }

        SqlAct Insert(List<Node> s)
        {
            Names(s);
            Hints(s);
            if (s.Count > 1 && !s[1].Is("INTO")) s.Insert(1, Node.Raw("INTO"));
            Selects(s);
            Functions(s);
            return new SqlAct { Sql = Sql.Print(s), Verb = "INSERT" };
        }

        // UPDATE [TOP (n)] target [WITH (hints)] SET a = x, ... [FROM ...] [WHERE ...] [OPTION (...)]
        SqlAct Update(List<Node> s)
        {
            Names(s);
            Hints(s);
            StripOption(s);
            int i = 1;
            string limit = null;
            if (i < s.Count && s[i].Is("TOP")) { limit = Sql.Print(new List<Node> { s[i + 1] }); i += 2; }
            int setAt = IndexOfWord(s, "SET", i);
            if (setAt < 0) throw new TsqlError(102, "Incorrect syntax near 'UPDATE'.");
            var target = s.GetRange(i, setAt - i);
            int fromAt = IndexOfWord(s, "FROM", setAt + 1);
            int whereAt = IndexOfWord(s, "WHERE", fromAt >= 0 ? fromAt + 1 : setAt + 1);
            int setEnd = fromAt >= 0 ? fromAt : whereAt >= 0 ? whereAt : s.Count;
            var assigns = SplitCommas(s.GetRange(setAt + 1, setEnd - setAt - 1));
            var from = fromAt >= 0 ? s.GetRange(fromAt + 1, (whereAt >= 0 ? whereAt : s.Count) - fromAt - 1) : null;
            var where = whereAt >= 0 ? s.GetRange(whereAt + 1, s.Count - whereAt - 1) : null;

            // SET x.col = ..., col += ...: PostgreSQL takes the bare column.
            var targets = new List<List<Node>>();
            var values = new List<List<Node>>();
            foreach (var a in assigns)
            {
                int eq = a.FindIndex(t => t.Kind == TK.Op && (t.Text == "=" || t.Text == "+=" || t.Text == "-=" || t.Text == "*=" || t.Text == "/=" || t.Text == "%="));
                if (eq < 0) throw new TsqlError(102, "Incorrect syntax near 'SET'.");
                var col = a.GetRange(0, eq);
                while (col.Count >= 3 && col[1].Kind == TK.Dot) col.RemoveRange(0, 2);
                var val = a.GetRange(eq + 1, a.Count - eq - 1);
                if (a[eq].Text != "=")
                {
                    var v = new List<Node>(col) { new Node(TK.Op, a[eq].Text.Substring(0, 1)), Node.Group(val) };
                    val = v;
                }
                targets.Add(col);
                values.Add(val);
            }

            var outp = new List<Node> { Node.Word("UPDATE") };
            if (from != null)
            {
                var inst = FindInstance(from, target);
                if (inst != null)
                {
                    // The target is one of the FROM's tables: update it through its row ids,
                    // with the new values worked out in a subquery over the FROM as written.
                    var sub = new List<Node> { Node.Word("SELECT"), Node.Raw(inst.Value.refName + ".ctid AS tsql_rowid") };
                    for (int k = 0; k < values.Count; k++)
                    {
                        sub.Add(Node.Comma());
                        sub.Add(Node.Group(values[k]));
                        sub.Add(Node.Raw("AS tsql_v" + k));
                    }
                    sub.Add(Node.Word("FROM"));
                    sub.AddRange(from);
                    if (where != null) { sub.Add(Node.Word("WHERE")); sub.AddRange(where); }
                    if (limit != null) sub.Add(Node.Raw("LIMIT " + limit));
                    outp.AddRange(inst.Value.table);
                    outp.Add(Node.Raw("AS tsql_t"));
                    outp.Add(Node.Word("SET"));
                    for (int k = 0; k < targets.Count; k++)
                    {
                        if (k > 0) outp.Add(Node.Comma());
                        outp.AddRange(targets[k]);
                        outp.Add(new Node(TK.Op, "="));
                        outp.Add(Node.Raw("tsql_s.tsql_v" + k));
                    }
                    outp.Add(Node.Word("FROM"));
                    outp.Add(Node.Group(sub));
                    outp.Add(Node.Raw("AS tsql_s WHERE tsql_t.ctid = tsql_s.tsql_rowid"));
                    Selects(outp);
                    Functions(outp);
                    return new SqlAct { Sql = Sql.Print(outp), Verb = "UPDATE" };
                }
            }
            outp.AddRange(target);
            outp.Add(Node.Word("SET"));
            for (int k = 0; k < targets.Count; k++)
            {
                if (k > 0) outp.Add(Node.Comma());
                outp.AddRange(targets[k]);
                outp.Add(new Node(TK.Op, "="));
                outp.AddRange(values[k]);
            }
            if (from != null) { outp.Add(Node.Word("FROM")); outp.AddRange(from); }
            if (limit != null)
            {
                // UPDATE TOP (n): the first n rows that the WHERE picks.
                var w = new List<Node> { Node.Raw("ctid IN (SELECT ctid FROM") };
                w.AddRange(target);
                if (where != null) { w.Add(Node.Word("WHERE")); w.AddRange(where); }
                w.Add(Node.Raw("LIMIT " + limit + ")"));
                outp.Add(Node.Word("WHERE"));
                outp.AddRange(w);
            }
            else if (where != null) { outp.Add(Node.Word("WHERE")); outp.AddRange(where); }
            Selects(outp);
            Functions(outp);
            return new SqlAct { Sql = Sql.Print(outp), Verb = "UPDATE" };
        }

        // DELETE [TOP (n)] [FROM] target [FROM ...] [WHERE ...]
        SqlAct Delete(List<Node> s)
        {
            Names(s);
            Hints(s);
            StripOption(s);
            int i = 1;
            string limit = null;
            if (i < s.Count && s[i].Is("TOP")) { limit = Sql.Print(new List<Node> { s[i + 1] }); i += 2; }
            if (i < s.Count && s[i].Is("FROM")) i++;
            int fromAt = IndexOfWord(s, "FROM", i);
            int whereAt = IndexOfWord(s, "WHERE", fromAt >= 0 ? fromAt : i);
            int targetEnd = fromAt >= 0 ? fromAt : whereAt >= 0 ? whereAt : s.Count;
            var target = s.GetRange(i, targetEnd - i);
            var from = fromAt >= 0 ? s.GetRange(fromAt + 1, (whereAt >= 0 ? whereAt : s.Count) - fromAt - 1) : null;
            var where = whereAt >= 0 ? s.GetRange(whereAt + 1, s.Count - whereAt - 1) : null;
            var outp = new List<Node> { Node.Word("DELETE"), Node.Word("FROM") };
            if (from != null)
            {
                var inst = FindInstance(from, target);
                if (inst == null) throw new TsqlError(4104, "The multi-part identifier \"" + Sql.Print(target) + "\" could not be bound.", 16);
                outp.AddRange(inst.Value.table);
                var sub = new List<Node> { Node.Word("SELECT"), Node.Raw(inst.Value.refName + ".ctid"), Node.Word("FROM") };
                sub.AddRange(from);
                if (where != null) { sub.Add(Node.Word("WHERE")); sub.AddRange(where); }
                if (limit != null) sub.Add(Node.Raw("LIMIT " + limit));
                outp.Add(Node.Raw("WHERE ctid IN"));
                outp.Add(Node.Group(sub));
            }
            else
            {
                outp.AddRange(target);
                if (limit != null)
                {
                    var sub = new List<Node> { Node.Raw("SELECT ctid FROM") };
                    sub.AddRange(target);
                    if (where != null) { sub.Add(Node.Word("WHERE")); sub.AddRange(where); }
                    sub.Add(Node.Raw("LIMIT " + limit));
                    outp.Add(Node.Raw("WHERE ctid IN"));
                    outp.Add(Node.Group(sub));
                }
                else if (where != null) { outp.Add(Node.Word("WHERE")); outp.AddRange(where); }
            }
            Selects(outp);
            Functions(outp);
            return new SqlAct { Sql = Sql.Print(outp), Verb = "DELETE" };
        }

        static void StripOption(List<Node> s)
        {
            for (int i = 0; i + 1 < s.Count; i++)
                if (s[i].Is("OPTION") && s[i + 1].Kind == TK.Group) { s.RemoveRange(i, 2); i--; }
        }

        /// <summary>
        /// In a FROM list, the table that an UPDATE or DELETE names (by its alias, or by its table
        /// name when that table is there once): the table as written and the name to reach its rows by.
        /// </summary>
        static (List<Node> table, string refName)? FindInstance(List<Node> from, List<Node> target)
        {
            if (target.Count == 0 || !target[target.Count - 1].IsName) return null;
            string key = target[target.Count - 1].NameKey;
            var refs = new List<(List<Node> table, string alias)>();
            bool expect = true;
            for (int i = 0; i < from.Count; i++)
            {
                var t = from[i];
                if (t.Kind == TK.Comma || t.Is("JOIN") || t.Is("APPLY")) { expect = true; continue; }
                if (!expect) continue;
                if (t.IsAny("INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS")) continue;
                expect = false;
                var table = new List<Node>();
                int j = i;
                if (t.Kind == TK.Group) { table.Add(t); j++; }
                else
                {
                    while (j < from.Count && from[j].IsName) { table.Add(from[j]); j++; if (j < from.Count && from[j].Kind == TK.Dot) { table.Add(from[j]); j++; } else break; }
                }
                string alias = null;
                if (j < from.Count && from[j].Is("AS")) j++;
                if (j < from.Count && from[j].IsName && !from[j].IsAny("ON", "INNER", "LEFT", "RIGHT", "FULL", "JOIN", "CROSS", "OUTER", "WHERE", "WITH", "OUTER", "APPLY"))
                { alias = from[j].NameKey; j++; }
                refs.Add((table, alias));
                i = j - 1;
            }
            foreach (var r in refs)
                if (r.alias == key && r.table.Count > 0 && r.table[0].Kind != TK.Group) return (r.table, r.alias);
            var byName = refs.Where(r => r.table.Count > 0 && r.table[r.table.Count - 1].NameKey == key).ToList();
            if (byName.Count == 1) return (byName[0].table, byName[0].alias ?? Sql.Print(byName[0].table));
            return null;
        }

        // ------------------------------------------------------------------ DDL

        Act Create(List<Node> s)
        {
            Names(s);
            int i = 1;
            bool orAlter = false;
            if (i + 1 < s.Count && s[i].Is("OR") && s[i + 1].IsAny("ALTER", "REPLACE")) { orAlter = true; i += 2; }
            if (i < s.Count && s[i].Is("TABLE")) return CreateTable(s, i + 1);
            bool unique = false;
            int j = i;
            if (j < s.Count && s[j].Is("UNIQUE")) { unique = true; j++; }
            if (j < s.Count && s[j].IsAny("CLUSTERED", "NONCLUSTERED")) j++;
            if (j < s.Count && s[j].Is("INDEX")) return CreateIndex(s, j + 1, unique);
            if (i < s.Count && s[i].Is("VIEW"))
            {
                s.RemoveRange(0, i);
                s.Insert(0, Node.Raw(orAlter ? "CREATE OR REPLACE" : "CREATE"));
                Hints(s);
                Selects(s);
                Functions(s);
                return new SqlAct { Sql = Sql.Print(s), Verb = "OTHER" };
            }
            if (i < s.Count && s[i].IsAny("SCHEMA")) return new NopAct { What = "CREATE SCHEMA" };
            return new ErrAct { Number = 102, Message = "CREATE " + (i < s.Count ? s[i].Text : "") + " is not supported by the SQL Server stand-in." };
        }

        SqlAct CreateTable(List<Node> s, int at)
        {
            var name = new List<Node>();
            int i = at;
            while (i < s.Count && s[i].Kind != TK.Group) name.Add(s[i++]);
            if (i >= s.Count) throw new TsqlError(102, "Incorrect syntax near '" + Sql.Print(name) + "'.");
            bool temp = name.Count > 0 && name[0].Kind == TK.Ident && name[0].Text.StartsWith("\"#");
            var defs = SplitCommas(s[i].Items);
            var outDefs = new List<List<Node>>();
            foreach (var d in defs)
            {
                if (d.Count == 0) continue;
                if (d[0].IsAny("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK")) { outDefs.Add(Constraint(d)); continue; }
                if (d[0].Is("INDEX")) continue; // an inline index: the keys say enough here
                outDefs.Add(ColumnDef(d));
            }
            var outp = new List<Node> { Node.Raw(temp ? "CREATE TEMP TABLE" : "CREATE TABLE") };
            outp.AddRange(name);
            var body = new List<Node>();
            for (int k = 0; k < outDefs.Count; k++) { if (k > 0) body.Add(Node.Comma()); body.AddRange(outDefs[k]); }
            outp.Add(Node.Group(body));
            Functions(outp);
            return new SqlAct { Sql = Sql.Print(outp), Verb = "OTHER" };
        }

        /// <summary>name type [IDENTITY(s,i)] [NULL|NOT NULL] [CONSTRAINT x] [DEFAULT e] [PRIMARY KEY ...]</summary>
        List<Node> ColumnDef(List<Node> d)
        {
            var outp = new List<Node> { d[0] };
            int i = 1;
            if (i < d.Count && d[i].Is("AS"))
                throw new TsqlError(102, "Computed column " + d[0].Text + " is not supported by the SQL Server stand-in.");
            if (i < d.Count && d[i].IsName && !d[i].IsAny("NOT", "NULL", "IDENTITY", "DEFAULT", "CONSTRAINT", "PRIMARY", "UNIQUE"))
            {
                int n = TypeLength(d, i);
                outp.Add(Node.Raw(MapType(d.GetRange(i, n), true)));
                i += n;
            }
            for (; i < d.Count; i++)
            {
                var t = d[i];
                if (t.Is("IDENTITY"))
                {
                    string seed = "1", inc = "1";
                    if (i + 1 < d.Count && d[i + 1].Kind == TK.Group)
                    {
                        var a = SplitCommas(d[i + 1].Items);
                        if (a.Count == 2) { seed = Sql.Print(a[0]); inc = Sql.Print(a[1]); }
                        i++;
                    }
                    outp.Add(Node.Raw("GENERATED BY DEFAULT AS IDENTITY (START WITH " + seed + " INCREMENT BY " + inc + ")"));
                    continue;
                }
                if (t.IsAny("CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE", "ASC", "DESC")) continue;
                if (t.Is("WITH") && i + 1 < d.Count && d[i + 1].Kind == TK.Group) { i++; continue; }
                if (t.Is("ON") && i + 1 < d.Count && d[i + 1].IsName) { i++; continue; }
                if (t.Is("NOT") && i + 1 < d.Count && d[i + 1].Is("FOR")) { i += 2; continue; } // NOT FOR REPLICATION
                outp.Add(t);
            }
            return outp;
        }

        static List<Node> Constraint(List<Node> d)
        {
            var outp = new List<Node>();
            for (int i = 0; i < d.Count; i++)
            {
                var t = d[i];
                if (t.IsAny("CLUSTERED", "NONCLUSTERED")) continue;
                if (t.Is("WITH") && i + 1 < d.Count && d[i + 1].Kind == TK.Group) { i++; continue; }
                if (t.Is("ON") && i + 1 < d.Count && d[i + 1].IsName && !(i > 0 && d[i - 1].Kind == TK.Group && i + 1 < d.Count && d[i + 1].IsAny("DELETE", "UPDATE"))) { i++; continue; }
                if (t.Is("NOT") && i + 1 < d.Count && d[i + 1].Is("FOR")) { i += 2; continue; }
                if (t.Kind == TK.Group && outp.Count > 0 && outp[outp.Count - 1].IsAny("KEY", "UNIQUE"))
                {
                    // PostgreSQL's key column lists take no ASC/DESC.
                    var cols = t.Items.Where(x => !x.IsAny("ASC", "DESC")).ToList();
                    outp.Add(Node.Group(cols));
                    continue;
                }
                outp.Add(t);
            }
            return outp;
        }

        SqlAct CreateIndex(List<Node> s, int at, bool unique)
        {
            // CREATE [UNIQUE] [NON]CLUSTERED INDEX name ON table (cols) [INCLUDE (cols)] [WHERE ...] [WITH (...)] [ON fg]
            var name = s[at];
            int on = IndexOfWord(s, "ON", at);
            var table = new List<Node>();
            int i = on + 1;
            while (i < s.Count && s[i].Kind != TK.Group) table.Add(s[i++]);
            var outp = new List<Node> { Node.Raw(unique ? "CREATE UNIQUE INDEX" : "CREATE INDEX"), Node.Raw(IndexName(table, name)), Node.Word("ON") };
            outp.AddRange(table);
            for (; i < s.Count; i++)
            {
                var t = s[i];
                if (t.Is("WITH") && i + 1 < s.Count && s[i + 1].Kind == TK.Group) { i++; continue; }
                if (t.Is("ON") && i + 1 < s.Count) { i++; continue; }
                outp.Add(t);
            }
            Functions(outp);
            return new SqlAct { Sql = Sql.Print(outp), Verb = "OTHER" };
        }

        /// <summary>SQL Server's index names are per table; PostgreSQL's per schema.</summary>
        static string IndexName(List<Node> table, Node name)
        {
            string t = table.Count > 0 ? table[table.Count - 1].NameKey : "t";
            string n = (t + "__" + name.NameKey).Replace("\"", "");
            if (Encoding.UTF8.GetByteCount(n) > 63) n = n.Substring(0, 40) + "_" + ((uint)n.GetHashCode()).ToString("x8");
            return "\"" + n + "\"";
        }

        Act Alter(List<Node> s)
        {
            Names(s);
            if (s.Count < 3 || !s[1].Is("TABLE")) return new ErrAct { Number = 102, Message = "ALTER " + (s.Count > 1 ? s[1].Text : "") + " is not supported by the SQL Server stand-in." };
            int i = 2;
            var table = new List<Node>();
            while (i < s.Count && (s[i].IsName || s[i].Kind == TK.Dot) && !s[i].IsAny("ADD", "ALTER", "DROP", "WITH", "CHECK", "NOCHECK", "ENABLE", "DISABLE")) table.Add(s[i++]);
            if (i < s.Count && s[i].Is("WITH") && i + 1 < s.Count && s[i + 1].IsAny("CHECK", "NOCHECK")) i += 2;
            if (i < s.Count && s[i].IsAny("CHECK", "NOCHECK") && i + 1 < s.Count && s[i + 1].Is("CONSTRAINT")) return new NopAct { What = "CHECK CONSTRAINT" };
            if (i >= s.Count) return new NopAct { What = "ALTER TABLE" };
            var prefix = new List<Node> { Node.Raw("ALTER TABLE") };
            prefix.AddRange(table);
            var outp = new List<Node>(prefix);
            var verb = s[i];
            if (verb.Is("ADD"))
            {
                var items = SplitCommas(s.GetRange(i + 1, s.Count - i - 1));
                bool firstItem = true;
                foreach (var it in items)
                {
                    if (!firstItem) outp.Add(Node.Comma());
                    firstItem = false;
                    // ADD CONSTRAINT DF_x DEFAULT (v) FOR col
                    int forAt = it.FindIndex(t => t.Is("FOR"));
                    int defAt = it.FindIndex(t => t.Is("DEFAULT"));
                    if (defAt >= 0 && forAt > defAt)
                    {
                        outp.Add(Node.Raw("ALTER COLUMN"));
                        outp.AddRange(it.GetRange(forAt + 1, it.Count - forAt - 1));
                        outp.Add(Node.Raw("SET DEFAULT"));
                        outp.AddRange(it.GetRange(defAt + 1, forAt - defAt - 1));
                        continue;
                    }
                    outp.Add(Node.Word("ADD"));
                    if (it.Count > 0 && it[0].IsAny("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK")) outp.AddRange(Constraint(it));
                    else outp.AddRange(ColumnDef(it));
                }
            }
            else if (verb.Is("ALTER") && i + 2 < s.Count && s[i + 1].Is("COLUMN"))
            {
                var col = s[i + 2];
                int j = i + 3;
                int n = TypeLength(s, j);
                outp.Add(Node.Raw("ALTER COLUMN")); outp.Add(col); outp.Add(Node.Raw("TYPE " + MapType(s.GetRange(j, n), true)));
                j += n;
                if (j < s.Count && s[j].Is("NOT")) { outp.Add(Node.Comma()); outp.Add(Node.Raw("ALTER COLUMN")); outp.Add(col); outp.Add(Node.Raw("SET NOT NULL")); }
                else if (j < s.Count && s[j].Is("NULL")) { outp.Add(Node.Comma()); outp.Add(Node.Raw("ALTER COLUMN")); outp.Add(col); outp.Add(Node.Raw("DROP NOT NULL")); }
            }
            else
            {
                outp.AddRange(s.GetRange(i, s.Count - i));
            }
            Functions(outp);
            return new SqlAct { Sql = Sql.Print(outp), Verb = "OTHER" };
        }

        Act Drop(List<Node> s)
        {
            Names(s);
            if (s.Count > 2 && s[1].Is("INDEX"))
            {
                // DROP INDEX ix ON t | DROP INDEX t.ix
                int on = IndexOfWord(s, "ON", 2);
                if (on > 0) return new SqlAct { Sql = "DROP INDEX IF EXISTS " + IndexName(s.GetRange(on + 1, s.Count - on - 1), s[2]), Verb = "OTHER" };
                if (s.Count >= 5 && s[3].Kind == TK.Dot) return new SqlAct { Sql = "DROP INDEX IF EXISTS " + IndexName(new List<Node> { s[2] }, s[4]), Verb = "OTHER" };
            }
            if (s.Count > 1 && s[1].IsAny("PROCEDURE", "PROC", "FUNCTION", "TRIGGER")) return new NopAct { What = "DROP " + s[1].Text };
            return Plain(s, "OTHER");
        }

        static int TypeLength(List<Node> d, int i)
        {
            if (i >= d.Count) return 0;
            int n = 1;
            if (d[i].IsAny("DOUBLE") && i + 1 < d.Count && d[i + 1].Is("PRECISION")) n = 2;
            if (d[i].IsAny("CHARACTER", "CHAR", "NATIONAL") && i + 1 < d.Count && d[i + 1].IsAny("VARYING", "CHARACTER")) n = 2;
            if (i + n < d.Count && d[i + n].Kind == TK.Group) n++;
            return n;
        }

        /// <summary>A T-SQL type (a word, maybe with its (length)) as PostgreSQL's.</summary>
        public static string MapType(List<Node> t, bool ddl)
        {
            if (t.Count == 0) return "";
            string name = string.Join(" ", t.Where(x => x.Kind != TK.Group).Select(x => x.Kind == TK.Ident ? x.Text.Trim('"') : x.Text)).ToUpperInvariant();
            var g = t.LastOrDefault(x => x.Kind == TK.Group);
            var args = g == null ? new List<string>() : SplitCommas(g.Items).Select(a => Sql.Print(a).Trim().ToUpperInvariant()).ToList();
            string a0 = args.Count > 0 ? args[0] : null;
            switch (name)
            {
                case "BIGINT": return "bigint";
                case "INT": case "INTEGER": return "integer";
                case "SMALLINT": return "smallint";
                case "TINYINT": return ddl ? "tsql_tinyint" : "smallint";
                case "BIT": return ddl ? "tsql_bit" : "smallint";
                case "DECIMAL": case "NUMERIC": case "DEC":
                    return "numeric(" + (a0 ?? "18") + "," + (args.Count > 1 ? args[1] : "0") + ")";
                case "MONEY": return "numeric(19,4)";
                case "SMALLMONEY": return "numeric(10,4)";
                case "FLOAT":
                    return a0 != null && int.TryParse(a0, out int fp) && fp <= 24 ? "real" : "double precision";
                case "DOUBLE PRECISION": return "double precision";
                case "REAL": return "real";
                case "VARCHAR": case "NVARCHAR": case "CHARACTER VARYING": case "CHAR VARYING": case "NATIONAL CHARACTER": case "SYSNAME":
                    if (name == "SYSNAME") return "varchar(128)";
                    if (a0 == null) return ddl ? "varchar(1)" : "varchar";
                    return a0 == "MAX" ? "text" : "varchar(" + a0 + ")";
                case "CHAR": case "NCHAR": case "CHARACTER":
                    if (a0 == null) return ddl ? "char(1)" : "varchar";
                    return "char(" + a0 + ")";
                case "TEXT": case "NTEXT": case "XML": case "SQL_VARIANT": return "text";
                case "DATETIME": return "timestamp(3)";
                case "SMALLDATETIME": return "timestamp(0)";
                case "DATETIME2": return "timestamp(" + (a0 != null ? Math.Min(6, int.Parse(a0, CultureInfo.InvariantCulture)).ToString(CultureInfo.InvariantCulture) : "6") + ")";
                case "DATETIMEOFFSET": return "timestamptz";
                case "DATE": return "date";
                case "TIME": return "time";
                case "UNIQUEIDENTIFIER": return "uuid";
                case "BINARY": case "VARBINARY": case "IMAGE": case "ROWVERSION": case "TIMESTAMP": return "bytea";
                default: return Sql.Print(t).ToLowerInvariant();
            }
        }

        // ------------------------------------------------------------------ SET

        Act Set(List<Node> s)
        {
            if (s.Count < 2) return new NopAct { What = "SET" };
            string opt = s[1].Upper;
            string val = s.Count > 2 ? Sql.Print(s.GetRange(2, s.Count - 2)).ToUpperInvariant() : "";
            switch (opt)
            {
                case "LOCK_TIMEOUT":
                case "NOCOUNT":
                case "XACT_ABORT":
                case "IMPLICIT_TRANSACTIONS":
                case "DATEFORMAT":
                    return new SetAct { Option = opt, Value = val };
                case "TRANSACTION":
                    return new SetAct { Option = "ISOLATION", Value = val };
                case "IDENTITY_INSERT":
                    {
                        // Explicit values go in as they are (GENERATED BY DEFAULT); OFF brings the identity past them.
                        var rest = s.GetRange(2, s.Count - 2);
                        Names(rest);
                        bool off = rest.Count > 0 && rest[rest.Count - 1].Is("OFF");
                        if (!off) return new NopAct { What = "IDENTITY_INSERT ON" };
                        var tbl = Sql.Print(rest.GetRange(0, rest.Count - 1));
                        return new SqlAct { Sql = "SELECT tsql_sync_identity('" + tbl.Replace("'", "''") + "')", Verb = "OTHER", IdentityTable = tbl };
                    }
                default:
                    if (s[1].Kind == TK.Param) return new ErrAct { Number = 137, Message = "Variables are not supported by the SQL Server stand-in: " + s[1].Text };
                    return new NopAct { What = "SET " + opt };
            }
        }

        // ------------------------------------------------------------------ passes over every level

        /// <summary>dbo. and database prefixes, COLLATE, words that PostgreSQL reserves.</summary>
        static void Names(List<Node> s)
        {
            for (int i = 0; i < s.Count; i++)
            {
                var t = s[i];
                if (t.Kind == TK.Group) { Names(t.Items); continue; }
                if (t.Kind == TK.Word && t.Is("COLLATE") && i + 1 < s.Count) { s.RemoveRange(i, 2); i--; continue; }
                if (t.IsName)
                {
                    // db.dbo.t, db..t, dbo.t, [dbo].[t]
                    if (i + 3 < s.Count && s[i + 1].Kind == TK.Dot && s[i + 2].IsName && s[i + 2].NameKey == "dbo" && s[i + 3].Kind == TK.Dot) { s.RemoveRange(i, 4); i--; continue; }
                    if (i + 2 < s.Count && s[i + 1].Kind == TK.Dot && s[i + 2].Kind == TK.Dot) { s.RemoveRange(i, 3); i--; continue; }
                    if (t.NameKey == "dbo" && i + 1 < s.Count && s[i + 1].Kind == TK.Dot && !(i > 0 && s[i - 1].Kind == TK.Dot)) { s.RemoveRange(i, 2); i--; continue; }
                }
                if (t.Kind == TK.Word && Sql.PgOnlyReserved.Contains(t.Upper))
                    s[i] = new Node(TK.Ident, "\"" + t.Text.ToLowerInvariant() + "\"");
                if (t.Kind == TK.Param && t.Text.StartsWith("@@"))
                {
                    switch (t.Upper)
                    {
                        case "@@IDENTITY": s[i] = Node.Raw("lastval()"); break;
                        case "@@SPID": s[i] = Node.Raw("pg_backend_pid()"); break;
                        case "@@VERSION": s[i] = Node.Raw("'Microsoft SQL Server (stand-in on ' || version() || ')'"); break;
                        case "@@SERVERNAME": s[i] = Node.Raw("'STANDIN'"); break;
                        case "@@TRANCOUNT": s[i] = Node.Raw("tsql_trancount()"); break;
                    }
                }
            }
        }

        static readonly HashSet<string> HintWords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "NOLOCK", "UPDLOCK", "ROWLOCK", "HOLDLOCK", "READPAST", "XLOCK", "PAGLOCK", "TABLOCK", "TABLOCKX", "READCOMMITTED",
            "READCOMMITTEDLOCK", "REPEATABLEREAD", "SERIALIZABLE", "READUNCOMMITTED", "NOWAIT", "NOEXPAND", "FORCESEEK", "FORCESCAN", "INDEX",
        };

        static bool IsHintGroup(Node g, bool withWith)
        {
            if (g.Kind != TK.Group || g.Items.Count == 0) return false;
            for (int i = 0; i < g.Items.Count; i++)
            {
                var t = g.Items[i];
                if (t.Kind == TK.Comma) continue;
                if (t.Kind == TK.Word && HintWords.Contains(t.Text))
                {
                    if (t.Is("INDEX")) { if (!withWith) return false; if (i + 1 < g.Items.Count && g.Items[i + 1].Kind == TK.Group) i++; else if (i + 2 < g.Items.Count && g.Items[i + 1].IsOp("=")) i += 2; }
                    continue;
                }
                return false;
            }
            return true;
        }

        /// <summary>Table hints go; UPDLOCK and XLOCK mark the table for FOR UPDATE.</summary>
        static void Hints(List<Node> s)
        {
            for (int i = 0; i < s.Count; i++)
            {
                var t = s[i];
                bool with = t.Is("WITH") && i + 1 < s.Count && IsHintGroup(s[i + 1], true);
                bool bare = !with && t.Kind == TK.Group && i > 0 && s[i - 1].IsName && !s[i - 1].IsAny("IN", "VALUES", "EXISTS", "AS", "ON", "AND", "OR", "NOT") && IsHintGroup(t, false);
                if (with || bare)
                {
                    var g = with ? s[i + 1] : t;
                    bool lockIt = g.Items.Any(x => x.IsAny("UPDLOCK", "XLOCK"));
                    if (lockIt && i > 0 && s[i - 1].IsName) s[i - 1].LockHint = true;
                    s.RemoveRange(i, with ? 2 : 1);
                    i--;
                    continue;
                }
                if (t.Kind == TK.Group) Hints(t.Items);
            }
        }

        static readonly HashSet<string> Aggregates = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "SUM", "COUNT", "COUNT_BIG", "MAX", "MIN", "AVG", "STDEV", "VAR", "STRING_AGG" };

        /// <summary>SELECT TOP n, and FOR UPDATE for the tables that carried UPDLOCK: on every level.</summary>
        static void Selects(List<Node> s)
        {
            foreach (var t in s) if (t.Kind == TK.Group) Selects(t.Items);
            int first = s.FindIndex(t => t.Is("SELECT"));
            if (first < 0) return;
            // The SELECTs of this level, split by UNION / EXCEPT / INTERSECT.
            var bounds = new List<int> { first };
            for (int i = first + 1; i < s.Count; i++)
                if (s[i].IsAny("UNION", "EXCEPT", "INTERSECT")) bounds.Add(i);
            bool setOps = bounds.Count > 1;
            for (int b = bounds.Count - 1; b >= 0; b--)
            {
                int start = bounds[b];
                if (b > 0 || s[start].IsAny("UNION", "EXCEPT", "INTERSECT"))
                {
                    while (start < s.Count && !s[start].Is("SELECT") && s[start].Kind != TK.Group) start++;
                }
                if (start >= s.Count || !s[start].Is("SELECT")) continue; // (SELECT ...) UNION (SELECT ...)
                int end = b + 1 < bounds.Count ? bounds[b + 1] : s.Count;
                int orderAt = -1;
                if (setOps && b == bounds.Count - 1)
                {
                    orderAt = s.FindIndex(start, end - start, t => t.Is("ORDER"));
                    if (orderAt >= 0) end = orderAt;
                }
                int i = start + 1;
                if (i < end && s[i].IsAny("DISTINCT", "ALL")) i++;
                string limit = null;
                if (i < end && s[i].Is("TOP"))
                {
                    int n = 2;
                    limit = s[i + 1].Kind == TK.Group ? Sql.Print(s[i + 1].Items) : s[i + 1].Text;
                    if (i + n < end && s[i + n].Is("PERCENT")) { n++; limit = null; }
                    if (i + n + 1 < end && s[i + n].Is("WITH") && s[i + n + 1].Is("TIES")) n += 2;
                    s.RemoveRange(i, n);
                    end -= n;
                }
                var locks = new List<string>();
                bool lockable = true;
                for (int k = start; k < end; k++)
                {
                    var t = s[k];
                    if (t.LockHint && t.IsName) locks.Add(t.Kind == TK.Ident ? t.Text : t.Text.ToLowerInvariant());
                    if (t.IsAny("DISTINCT", "GROUP", "HAVING") || (Aggregates.Contains(t.Text ?? "") && t.Kind == TK.Word && k + 1 < end && s[k + 1].Kind == TK.Group)) lockable = false;
                }
                var tail = new List<Node>();
                if (limit != null) tail.Add(Node.Raw("LIMIT " + limit));
                if (locks.Count > 0 && lockable && !setOps) tail.Add(Node.Raw("FOR UPDATE OF " + string.Join(", ", locks.Distinct())));
                if (tail.Count == 0) continue;
                if (!setOps) { s.AddRange(tail); continue; }
                var core = s.GetRange(start, end - start);
                core.AddRange(tail);
                s.RemoveRange(start, end - start);
                s.Insert(start, Node.Group(core));
            }
        }

        static readonly HashSet<string> DateParts = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "YEAR", "YY", "YYYY", "QUARTER", "QQ", "Q", "MONTH", "MM", "M", "DAYOFYEAR", "DY", "Y", "DAY", "DD", "D", "WEEK", "WK", "WW",
            "WEEKDAY", "DW", "HOUR", "HH", "MINUTE", "MI", "N", "SECOND", "SS", "S", "MILLISECOND", "MS", "MICROSECOND", "MCS", "NANOSECOND", "NS",
        };

        static readonly HashSet<string> LikeEnds = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "AND", "OR", "ESCAPE", "THEN", "WHEN", "ELSE", "END", "ORDER", "GROUP", "HAVING", "UNION", "EXCEPT", "INTERSECT", "WHERE", "FROM",
        };

        /// <summary>
        /// x LIKE pattern: the pattern goes through tsql_like_pat, which turns SQL Server's one-character
        /// classes ([_], [%], [[]) into PostgreSQL's escapes.
        /// </summary>
        static void Likes(List<Node> s)
        {
            for (int i = 0; i + 1 < s.Count; i++)
            {
                if (!(s[i].Kind == TK.Word && s[i].Is("LIKE"))) continue;
                int end = i + 1;
                while (end < s.Count && s[end].Kind != TK.Comma && s[end].Kind != TK.Semi && !(s[end].Kind == TK.Word && LikeEnds.Contains(s[end].Text))) end++;
                var operand = s.GetRange(i + 1, end - i - 1);
                s.RemoveRange(i + 1, end - i - 1);
                s.Insert(i + 1, Node.Word("tsql_like_pat"));
                s.Insert(i + 2, Node.Group(operand));
            }
        }

        /// <summary>Function calls: ISNULL, CONVERT, CAST, COUNT, CHAR, DATEADD, IIF, ...</summary>
        void Functions(List<Node> s)
        {
            Likes(s);
            for (int i = 0; i < s.Count; i++)
            {
                var t = s[i];
                bool call = t.Kind == TK.Word && i + 1 < s.Count && s[i + 1].Kind == TK.Group;
                if (!call) { if (t.Kind == TK.Group) Functions(t.Items); continue; }
                var g = s[i + 1];
                switch (t.Upper)
                {
                    case "ISNULL":
                        {
                            var args = SplitCommas(g.Items);
                            if (args.Count == 2 && args[1].Count == 1 && args[1][0].Kind == TK.Str && args[1][0].Text == "")
                            {
                                // ISNULL(x, ''): '' as x's type takes it.
                                s[i] = Node.Word("tsql_isnull_e");
                                s[i + 1] = Node.Group(args[0]);
                                break;
                            }
                            s[i] = Node.Word("COALESCE");
                            break;
                        }
                    case "CONVERT":
                        {
                            var args = SplitCommas(g.Items);
                            if (args.Count < 2) break;
                            string type = MapType(args[0], false);
                            Functions(args[1]);
                            var expr = args[1];
                            if (args.Count > 2 && (type.StartsWith("varchar") || type.StartsWith("char") || type == "text"))
                            {
                                var inner = new List<Node>(expr) { Node.Comma() };
                                inner.AddRange(args[2]);
                                expr = new List<Node> { Node.Word("tsql_fmt"), Node.Group(inner) };
                            }
                            var items = new List<Node>(expr) { Node.Raw("AS " + type) };
                            s[i] = Node.Word("CAST");
                            s[i + 1] = Node.Group(items);
                            i++;
                            continue;
                        }
                    case "TRY_CONVERT":
                    case "TRY_CAST":
                        throw new TsqlError(195, "'" + t.Text + "' is not supported by the SQL Server stand-in.");
                    case "CAST":
                        {
                            int asAt = g.Items.FindLastIndex(x => x.Is("AS"));
                            if (asAt < 0) break;
                            var expr = g.Items.GetRange(0, asAt);
                            Functions(expr);
                            string type = MapType(g.Items.GetRange(asAt + 1, g.Items.Count - asAt - 1), false);
                            expr.Add(Node.Raw("AS " + type));
                            s[i + 1] = Node.Group(expr);
                            i++;
                            continue;
                        }
                    case "COUNT":
                    case "COUNT_BIG":
                        {
                            Functions(g.Items);
                            bool big = t.Is("COUNT_BIG");
                            var inner = new List<Node> { Node.Word("count"), g };
                            // COUNT(...) OVER (...)
                            int n = 2;
                            if (i + 3 < s.Count && s[i + 2].Is("OVER") && s[i + 3].Kind == TK.Group) { Functions(s[i + 3].Items); inner.Add(s[i + 2]); inner.Add(s[i + 3]); n = 4; }
                            s.RemoveRange(i, n);
                            if (big) s.InsertRange(i, inner);
                            else
                            {
                                inner.Add(Node.Raw("AS integer"));
                                s.Insert(i, Node.Word("CAST"));
                                s.Insert(i + 1, Node.Group(inner));
                            }
                            i++;
                            continue;
                        }
                    case "CHAR":
                    case "NCHAR":
                        s[i] = Node.Word("chr");
                        break;
                    case "DATEADD":
                    case "DATEDIFF":
                    case "DATEDIFF_BIG":
                    case "DATEPART":
                    case "DATENAME":
                        if (g.Items.Count > 0 && g.Items[0].Kind == TK.Word && DateParts.Contains(g.Items[0].Text))
                            g.Items[0] = new Node(TK.Str, g.Items[0].Text.ToLowerInvariant());
                        if (t.Is("DATEDIFF_BIG")) s[i] = Node.Word("datediff");
                        break;
                    case "IIF":
                        {
                            var args = SplitCommas(g.Items);
                            if (args.Count != 3) break;
                            foreach (var a in args) Functions(a);
                            var c = new List<Node> { Node.Raw("CASE WHEN") };
                            c.AddRange(args[0]); c.Add(Node.Raw("THEN")); c.AddRange(args[1]); c.Add(Node.Raw("ELSE")); c.AddRange(args[2]); c.Add(Node.Raw("END"));
                            s.RemoveRange(i, 2);
                            s.Insert(i, Node.Group(c));
                            continue;
                        }
                    case "NEWID": s[i] = Node.Word("gen_random_uuid"); break;
                    case "SCOPE_IDENTITY":
                    case "IDENT_CURRENT":
                        s[i] = Node.Word("lastval"); s[i + 1] = Node.Group(new List<Node>()); break;
                    case "DATALENGTH": s[i] = Node.Word("octet_length"); break;
                    case "GETUTCDATE": s[i] = Node.Word("tsql_getutcdate"); break;
                    case "USER_NAME":
                    case "SUSER_SNAME":
                    case "SUSER_NAME":
                        s[i] = Node.Raw("current_user"); s.RemoveAt(i + 1); continue;
                }
                Functions(s[i + 1].Items);
                i++;
            }
        }

        // ------------------------------------------------------------------ helpers

        static int IndexOfWord(List<Node> s, string word, int from)
        {
            for (int i = Math.Max(0, from); i < s.Count; i++) if (s[i].Is(word)) return i;
            return -1;
        }

        public static List<List<Node>> SplitCommas(List<Node> items)
        {
            var res = new List<List<Node>>();
            var cur = new List<Node>();
            foreach (var t in items)
            {
                if (t.Kind == TK.Comma) { res.Add(cur); cur = new List<Node>(); }
                else cur.Add(t);
            }
            if (cur.Count > 0 || res.Count > 0) res.Add(cur);
            return res;
        }
    }
}
