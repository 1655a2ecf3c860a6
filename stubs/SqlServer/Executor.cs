// Stands in for Microsoft SQL Server (which can't be had here): runs a T-SQL batch on PostgreSQL
// for one session (its own Npgsql connection, transaction, SET options) and writes the answer as
// TDS tokens: result sets, row counts, errors with SQL Server's numbers, transaction changes.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading;
using System.Threading.Tasks;
using Npgsql;
using NpgsqlTypes;

namespace SqlServerStandin
{
    sealed class Executor
    {
        public NpgsqlConnection Pg;
        public string Database;              // as the client named it
        public readonly TdsBuffer Out = new TdsBuffer();
        public readonly List<string> Errors = new List<string>();   // for scripts: what failed
        public bool Quiet;                   // scripts: no result rows
        public int Spid;
        public Action<string> Log = _ => { };

        public int TranCount;
        public long TranId;
        public bool NoCount, XactAbort;
        public int LockTimeoutMs = -1;
        public uint DbOid;                   // the database's OID: a reset makes a new one
        static long s_tranIds = 0x1000;

        int _lastDone = -1;
        bool _rpc, _anyError;

        public bool InTran => TranCount > 0;
        public int Executed;                 // statements that ran, for a request that may be tried again

        /// <summary>The server ended the connection (a reset dropped the database, or it shut down).</summary>
        public bool ConnectionLost(NpgsqlException e) =>
            e is PostgresException pe ? pe.SqlState.StartsWith("57P") || pe.SqlState.StartsWith("08")
                                      : Pg == null || Pg.FullState == System.Data.ConnectionState.Broken || Pg.FullState == System.Data.ConnectionState.Closed;

        /// <summary>A transaction manager request: plain DONE tokens.</summary>
        public void StartTm() { _rpc = false; _lastDone = -1; _anyError = false; }

        // ---------------------------------------------------------------- entry points

        /// <summary>A SQL batch, or sp_executesql's statement with its parameters when rpc.</summary>
        public async Task RunAsync(string tsql, List<NpgsqlParameter> parameters, bool rpc, CancellationToken ct)
        {
            _lastDone = -1;
            _rpc = rpc;
            _anyError = false;
            var rw = new Rewriter();
            List<Act> acts;
            try
            {
                acts = Rewriter.Translate(tsql, rw);
            }
            catch (TsqlError e)
            {
                Error(e.Number, e.Class, e.Message, tsql);
                Done(TdsConst.DoneError, 0, 0);
                acts = new List<Act>();
            }
            foreach (var a in acts)
            {
                if (!await RunActAsync(a, rw, parameters, ct)) break;
            }
            Finish();
        }

        void Finish()
        {
            if (_rpc)
            {
                Out.Byte(TdsConst.TokReturnStatus).Int(0);
                Tokens.Done(Out, TdsConst.TokDoneProc, (ushort)((_anyError ? TdsConst.DoneError : 0) | (InTran ? TdsConst.DoneInXact : 0)), 0, 0);
            }
            else if (_lastDone < 0) Done(0, 0, 0);
            else
            {
                ushort st = Out.ReadUShortAt(_lastDone);
                Out.PatchUShort(_lastDone, st & ~TdsConst.DoneMore);
            }
        }

        // ---------------------------------------------------------------- tokens

        void Done(ushort status, ushort cmd, long count)
        {
            status |= TdsConst.DoneMore;
            if (InTran) status |= TdsConst.DoneInXact;
            _lastDone = Tokens.Done(Out, _rpc ? TdsConst.TokDoneInProc : TdsConst.TokDone, status, cmd, count);
        }

        void Error(int number, byte cls, string message, string sql)
        {
            _anyError = true;
            Tokens.Message(Out, true, number, 1, cls, message, "STANDIN", 1);
            Errors.Add(number + ": " + message + (sql != null ? "\n    in: " + Shorten(sql) : ""));
            Log("spid " + Spid + " error " + number + ": " + message + (sql != null ? "\n    sql: " + Shorten(sql) : ""));
        }

        static string Shorten(string s) { s = Regex.Replace(s, @"\s+", " ").Trim(); return s.Length > 2000 ? s.Substring(0, 2000) + " ..." : s; }

        static byte[] TranBytes(long id) => BitConverter.GetBytes(id);

        // ---------------------------------------------------------------- actions

        /// <summary>Runs one action; false when the batch stops here.</summary>
        async Task<bool> RunActAsync(Act act, Rewriter rw, List<NpgsqlParameter> ps, CancellationToken ct)
        {
            switch (act)
            {
                case SqlAct s: return await RunSqlAsync(s, rw, ps, ct);
                case TranAct t: return await TranAsync(t.Kind, t.Name, ct);
                case SetAct s: return await SetAsync(s, ct);
                case UseAct u: return await UseAsync(u.Database, ct);
                case NopAct _: return true;
                case ErrAct e:
                    Error(e.Number, 15, e.Message, null);
                    Done(TdsConst.DoneError, 0, 0);
                    return false;
                case IfAct i:
                    {
                        bool yes = i.Condition == "true";
                        if (!yes)
                        {
                            try
                            {
                                await using var cmd = Command("SELECT CASE WHEN " + i.Condition + " THEN 1 ELSE 0 END", ps);
                                yes = Convert.ToInt32(await cmd.ExecuteScalarAsync(ct)) == 1;
                            }
                            catch (PostgresException e)
                            {
                                var m = Map(e);
                                Error(m.number, m.cls, m.message, i.Condition);
                                Done(TdsConst.DoneError, 0, 0);
                                return false;
                            }
                        }
                        foreach (var a in yes ? i.Then : i.Else)
                            if (!await RunActAsync(a, rw, ps, ct)) return false;
                        return true;
                    }
            }
            return true;
        }

        NpgsqlCommand Command(string sql, List<NpgsqlParameter> ps)
        {
            var cmd = new NpgsqlCommand(sql, Pg) { CommandTimeout = 0 };
            if (ps != null && ps.Count > 0 && sql.IndexOf('@') >= 0)
                foreach (var p in ps)
                    if (sql.IndexOf("@" + p.ParameterName, StringComparison.OrdinalIgnoreCase) >= 0) cmd.Parameters.Add(p.Clone());
            return cmd;
        }

        async Task ExecAsync(string sql, CancellationToken ct)
        {
            await using var cmd = new NpgsqlCommand(sql, Pg) { CommandTimeout = 0 };
            await cmd.ExecuteNonQueryAsync(ct);
        }

        async Task<bool> RunSqlAsync(SqlAct a, Rewriter rw, List<NpgsqlParameter> ps, CancellationToken ct)
        {
            bool sp = InTran;
            if (sp) await ExecAsync("SAVEPOINT tsql_stmt", CancellationToken.None);
            try
            {
                long count = 0;
                bool rows = false;
                var results = new List<Result>();
                await using (var cmd = Command(a.Sql, ps))
                await using (var rd = await cmd.ExecuteReaderAsync(ct))
                {
                    do
                    {
                        if (rd.FieldCount > 0)
                        {
                            var res = await ReadResultAsync(rd, rw, ct);
                            results.Add(res);
                            count = res.Rows.Count;
                            rows = true;
                        }
                    } while (await rd.NextResultAsync(ct));
                    await rd.CloseAsync();
                    if (!rows) count = Math.Max(0, rd.RecordsAffected);
                }
                foreach (var res in results) await WriteResultAsync(res, ct);
                Executed++;
                if (sp) await ExecAsync("RELEASE SAVEPOINT tsql_stmt", CancellationToken.None);
                if (a.Verb == "OTHER") ForgetBitColumns();
                ushort cmdCode = rows ? TdsConst.CmdSelect : a.Verb switch
                {
                    "INSERT" => TdsConst.CmdInsert,
                    "UPDATE" => TdsConst.CmdUpdate,
                    "DELETE" => TdsConst.CmdDelete,
                    "SELECT" => TdsConst.CmdSelect,
                    _ => (ushort)0,
                };
                bool counted = !NoCount && (rows || cmdCode != 0);
                Done(counted ? TdsConst.DoneCount : (ushort)0, cmdCode, counted ? count : 0);
                return true;
            }
            catch (PostgresException e) when (!ConnectionLost(e) && EmptyDateAt(a.Sql, e) >= 0)
            {
                // SQL Server reads '' as a datetime as 1900-01-01 (a '' column of a UNION beside a
                // datetime column): that literal, where PostgreSQL points, and the statement again.
                if (sp) await ExecAsync("ROLLBACK TO SAVEPOINT tsql_stmt; RELEASE SAVEPOINT tsql_stmt", CancellationToken.None);
                int at = EmptyDateAt(a.Sql, e);
                a.Sql = a.Sql.Substring(0, at) + "'1900-01-01'" + a.Sql.Substring(at + 2);
                return await RunSqlAsync(a, rw, ps, ct);
            }
            catch (PostgresException e) when (!ConnectionLost(e) && UntypedUnionNull(e, a.Sql) != null)
            {
                // SQL Server types a NULL column of a UNION by the other SELECTs; PostgreSQL pairs
                // the SELECTs left to right and makes a column that two leading SELECTs leave NULL
                // text. The statement runs again with those NULLs as numbers (the quantities and
                // amounts that the lists leave empty); if that fails too, its error is reported.
                if (sp) await ExecAsync("ROLLBACK TO SAVEPOINT tsql_stmt; RELEASE SAVEPOINT tsql_stmt", CancellationToken.None);
                return await RunSqlAsync(new SqlAct { Sql = UntypedUnionNull(e, a.Sql), Verb = a.Verb, IdentityTable = a.IdentityTable }, rw, ps, ct);
            }
            catch (PostgresException e) when (!ConnectionLost(e))
            {
                var m = Map(e);
                // With XACT_ABORT ON and no open transaction, the batch goes on whenever the
                // mapped error continues. SQL Server with XACT_ABORT ON ends the batch on any
                // run-time error, inside a transaction or not.
                bool wholeTran = e.SqlState == "40P01" || e.SqlState == "40001" || (XactAbort && InTran);
                if (InTran)
                {
                    if (wholeTran) await RollbackAllAsync();
                    else if (sp) await ExecAsync("ROLLBACK TO SAVEPOINT tsql_stmt; RELEASE SAVEPOINT tsql_stmt", CancellationToken.None);
                }
                Error(m.number, m.cls, m.message, a.Sql);
                Done(TdsConst.DoneError, 0, 0);
                return m.continues && !wholeTran;
            }
            catch (OperationCanceledException)
            {
                if (InTran && sp && Pg.FullState == System.Data.ConnectionState.Open)
                    await ExecAsync("ROLLBACK TO SAVEPOINT tsql_stmt; RELEASE SAVEPOINT tsql_stmt", CancellationToken.None);
                throw;
            }
        }

        /// <summary>Where the literal '' stands that PostgreSQL could not read as a timestamp, -1 for another error.</summary>
        static int EmptyDateAt(string sql, PostgresException e)
        {
            int at = e.Position - 1;
            return e.SqlState == "22007" && e.MessageText.EndsWith("timestamp: \"\"") && at >= 0 && at + 2 <= sql.Length
                && string.CompareOrdinal(sql, at, "''", 0, 2) == 0 ? at : -1;
        }

        static readonly Regex BareNull = new Regex(@"(?<=[,\s(])NULL(?=\s+AS\s)", RegexOptions.IgnoreCase);

        /// <summary>The statement with its NULL select items as numeric NULLs, where a UNION of text and numeric (or float) failed on them; else null.</summary>
        static string UntypedUnionNull(PostgresException e, string sql)
        {
            if (e.SqlState != "42804" || !(e.MessageText.StartsWith("UNION types text and numeric", StringComparison.Ordinal) ||
                                           e.MessageText.StartsWith("UNION types text and double precision", StringComparison.Ordinal))) return null;
            return BareNull.IsMatch(sql) ? BareNull.Replace(sql, "CAST(NULL AS numeric)") : null;
        }

        sealed class Result
        {
            public string[] Names, Types;
            public Type[] Clr;
            public (uint table, short column)[] Origin;
            public List<object[]> Rows = new List<object[]>();
        }

        async Task<Result> ReadResultAsync(NpgsqlDataReader rd, Rewriter rw, CancellationToken ct)
        {
            int n = rd.FieldCount;
            var res = new Result { Names = new string[n], Types = new string[n], Clr = new Type[n], Origin = new (uint, short)[n] };
            var schema = rd.GetColumnSchema();
            for (int i = 0; i < n; i++)
            {
                string nm = rd.GetName(i);
                // A name with no entry in the rewriter's spelling table comes back upper-cased.
                // SQL Server returns each column name as the query or the table definition spells
                // it.
                res.Names[i] = nm == "?column?" ? "" : rw.Spelling.TryGetValue(nm.ToLowerInvariant(), out var sp) ? sp : nm.ToUpperInvariant();
                res.Types[i] = rd.GetDataTypeName(i);
                res.Clr[i] = rd.GetFieldType(i);
                var col = schema[i];
                if (col.TableOID != 0 && col.ColumnAttributeNumber.HasValue) res.Origin[i] = (col.TableOID, col.ColumnAttributeNumber.Value);
            }
            while (await rd.ReadAsync(ct))
            {
                var row = new object[n];
                for (int i = 0; i < n; i++)
                {
                    if (rd.IsDBNull(i)) continue;
                    try { row[i] = rd.GetValue(i); }
                    catch (Exception ex) when (ex is OverflowException || ex is InvalidCastException || ex is NotSupportedException)
                    {
                        try { row[i] = rd.GetFieldValue<double>(i); } catch { row[i] = rd.GetFieldValue<string>(i); }
                    }
                }
                res.Rows.Add(row);
            }
            return res;
        }

        async Task WriteResultAsync(Result res, CancellationToken ct)
        {
            if (Quiet) return;
            int n = res.Names.Length;
            // bit and tinyint columns (domains over smallint) come back as smallint: find them by table and column.
            if (res.Types.Contains("smallint") && res.Origin.Any(o => o.table != 0))
            {
                var domains = await DomainColumnsAsync(ct);
                for (int i = 0; i < n; i++)
                    if (res.Types[i] == "smallint" && res.Origin[i].table != 0 && domains.TryGetValue(res.Origin[i], out var dom)) res.Types[i] = dom;
            }
            var cols = new OutCol[n];
            for (int i = 0; i < n; i++) cols[i] = Column(res.Names[i], res.Types[i], res.Clr[i], res.Rows, i);
            Tokens.ColMetadata(Out, cols);
            foreach (var row in res.Rows)
            {
                Out.Byte(TdsConst.TokRow);
                for (int i = 0; i < n; i++) Tokens.Value(Out, cols[i], row[i]);
            }
        }

        static readonly System.Collections.Concurrent.ConcurrentDictionary<string, Dictionary<(uint, short), string>> s_domainColumns = new System.Collections.Concurrent.ConcurrentDictionary<string, Dictionary<(uint, short), string>>();

        /// <summary>The columns of type tsql_bit and tsql_tinyint in this database, by table OID and column number.</summary>
        async Task<Dictionary<(uint, short), string>> DomainColumnsAsync(CancellationToken ct)
        {
            if (DbOid == 0)
            {
                await using var oc = new NpgsqlCommand("SELECT oid FROM pg_database WHERE datname = current_database()", Pg);
                DbOid = (uint)await oc.ExecuteScalarAsync(ct);
            }
            string key = Pg.Database + "/" + DbOid;
            if (s_domainColumns.TryGetValue(key, out var map)) return map;
            map = new Dictionary<(uint, short), string>();
            await using (var cmd = new NpgsqlCommand("SELECT a.attrelid::oid, a.attnum, t.typname::text FROM pg_attribute a JOIN pg_type t ON t.oid = a.atttypid " +
                "WHERE t.typname IN ('tsql_bit', 'tsql_tinyint') AND NOT a.attisdropped", Pg))
            await using (var rd = await cmd.ExecuteReaderAsync(ct))
                while (await rd.ReadAsync(ct)) map[(rd.GetFieldValue<uint>(0), rd.GetInt16(1))] = rd.GetString(2);
            s_domainColumns[key] = map;
            return map;
        }

        /// <summary>After DDL the bit columns are looked up again.</summary>
        public static void ForgetBitColumns() => s_domainColumns.Clear();

        static readonly Regex TypeArgs = new Regex(@"\((\d+)(?:\s*,\s*(\d+))?\)");

        /// <summary>What the client gets for a PostgreSQL column of this type.</summary>
        static OutCol Column(string name, string pgType, Type clr, List<object[]> data, int i)
        {
            var c = new OutCol { Name = name };
            string t = pgType.ToLowerInvariant();
            var m = TypeArgs.Match(t);
            int a0 = m.Success ? int.Parse(m.Groups[1].Value, CultureInfo.InvariantCulture) : -1;
            int a1 = m.Success && m.Groups[2].Success ? int.Parse(m.Groups[2].Value, CultureInfo.InvariantCulture) : -1;
            if (t == "tsql_bit" || t == "boolean") { c.Type = ColType.Bit; return c; }
            if (t == "tsql_tinyint") { c.Type = ColType.Int; c.Size = 1; return c; }
            if (t == "smallint") { c.Type = ColType.Int; c.Size = 2; return c; }
            if (t == "integer") { c.Type = ColType.Int; c.Size = 4; return c; }
            if (t == "bigint" || t == "oid" || t == "xid") { c.Type = ColType.Int; c.Size = 8; return c; }
            if (t.StartsWith("numeric") || t == "money")
            {
                c.Type = ColType.Decimal;
                if (t == "money") { c.Precision = 19; c.Scale = 4; return c; }
                if (a0 > 0)
                {
                    c.Precision = (byte)Math.Min(38, a0);
                    c.Scale = (byte)Math.Min(c.Precision, Math.Max(0, a1));
                    return c;
                }
                // numeric without a declared scale (SUM, AVG, arithmetic): the largest scale among the values.
                int scale = 0;
                foreach (var row in data)
                    if (row[i] is decimal d) scale = Math.Max(scale, (decimal.GetBits(d)[3] >> 16) & 0xFF);
                c.Precision = 38;
                // A numeric with no declared precision is sent as precision 38, with the largest
                // scale found in the rows, capped at 18: rows holding 1.5 and 2.125 give scale 3.
                // SQL Server derives precision and scale from the types of the expression, not
                // from the data.
                c.Scale = (byte)Math.Min(scale, 18);
                return c;
            }
            if (t == "double precision") { c.Type = ColType.Float; c.Size = 8; return c; }
            if (t == "real") { c.Type = ColType.Float; c.Size = 4; return c; }
            if (t.StartsWith("timestamp")) { c.Type = ColType.DateTime; return c; }
            if (t == "date") { c.Type = ColType.Date; return c; }
            if (t.StartsWith("time")) { c.Type = ColType.Time; return c; }
            if (t == "uuid") { c.Type = ColType.Guid; return c; }
            if (t == "bytea")
            {
                c.Type = ColType.VarBinary;
                int max = 0;
                foreach (var row in data) if (row[i] is byte[] b) max = Math.Max(max, b.Length);
                c.Size = max <= 8000 ? 8000 : -1;
                return c;
            }
            if (clr == typeof(short)) { c.Type = ColType.Int; c.Size = 2; return c; }
            if (clr == typeof(int)) { c.Type = ColType.Int; c.Size = 4; return c; }
            if (clr == typeof(long)) { c.Type = ColType.Int; c.Size = 8; return c; }
            if (clr == typeof(bool)) { c.Type = ColType.Bit; return c; }
            if (clr == typeof(decimal)) { c.Type = ColType.Decimal; c.Precision = 38; c.Scale = 10; return c; }
            if (clr == typeof(double) || clr == typeof(float)) { c.Type = ColType.Float; c.Size = 8; return c; }
            if (clr == typeof(DateTime)) { c.Type = ColType.DateTime; return c; }
            // Strings and whatever else, as text.
            c.Type = ColType.NVarChar;
            if ((t.StartsWith("character varying(") || t.StartsWith("character(")) && a0 > 0 && a0 <= 4000) { c.Size = a0 * 2; return c; }
            int chars = 0;
            foreach (var row in data) if (row[i] != null) chars = Math.Max(chars, Tokens.Text(row[i]).Length);
            // Text without a declared length of 1 to 4000 is sent as nvarchar(4000), given as 8000
            // bytes, or as nvarchar(max) once any value is longer than 4000 characters, so the
            // size follows the rows. SQL Server reports the length that the expression's type
            // declares.
            c.Size = chars <= 4000 ? 8000 : -1;
            return c;
        }

        // ---------------------------------------------------------------- errors

        internal static (int number, byte cls, string message, bool continues) Map(PostgresException e)
        {
            string table = e.TableName ?? "";
            switch (e.SqlState)
            {
                case "23505":
                    {
                        string key = "";
                        var km = Regex.Match(e.Detail ?? "", @"\)=\((.*)\) already exists");
                        if (km.Success) key = " The duplicate key value is (" + km.Groups[1].Value + ").";
                        string cn = e.ConstraintName ?? "";
                        if (cn.Contains("__"))
                            return (2601, 14, "Cannot insert duplicate key row in object 'dbo." + table.ToUpperInvariant() + "' with unique index '" + cn.Substring(cn.IndexOf("__") + 2).ToUpperInvariant() + "'." + key, true);
                        bool pk = cn.EndsWith("_pkey") || cn.StartsWith("pk", StringComparison.OrdinalIgnoreCase);
                        return (2627, 14, "Violation of " + (pk ? "PRIMARY KEY" : "UNIQUE KEY") + " constraint '" + cn.ToUpperInvariant() + "'. Cannot insert duplicate key in object 'dbo." + table.ToUpperInvariant() + "'." + key, true);
                    }
                case "23502":
                    // The table is always given as dbo.NAME and the message ends with "The
                    // statement fails.". SQL Server's message 515 names the table with its
                    // database and ends with the verb, as in "INSERT fails.".
                    return (515, 16, "Cannot insert the value NULL into column '" + (e.ColumnName ?? "").ToUpperInvariant() + "', table 'dbo." + table.ToUpperInvariant() + "'; column does not allow nulls. The statement fails.", true);
                case "23503":
                case "23514":
                    return (547, 16, "The statement conflicted with the constraint \"" + (e.ConstraintName ?? "").ToUpperInvariant() + "\". The conflict occurred in table \"dbo." + table.ToUpperInvariant() + "\". (" + e.MessageText + ")", true);
                case "55P03":
                    return (1222, 16, "Lock request time out period exceeded.", true);
                case "40P01":
                case "40001":
                    // The message always says process ID 51, whatever Spid this session has, while
                    // SQL Server names the session that was chosen as the deadlock victim.
                    return (1205, 13, "Transaction (Process ID 51) was deadlocked on lock resources with another process and has been chosen as the deadlock victim. Rerun the transaction.", false);
                case "22001":
                    return (8152, 16, "String or binary data would be truncated. (" + e.MessageText + ")", true);
                case "22003":
                    return (8115, 16, "Arithmetic overflow error converting expression to data type numeric. (" + e.MessageText + ")", true);
                case "22012":
                    return (8134, 16, "Divide by zero error encountered.", true);
                case "22P02":
                    return (245, 16, "Conversion failed: " + e.MessageText, true);
                case "22007":
                case "22008":
                    return (241, 16, "Conversion failed when converting date and/or time from character string. (" + e.MessageText + ")", true);
                case "42P01":
                    {
                        var om = Regex.Match(e.MessageText, "relation \"([^\"]+)\"");
                        return (208, 16, "Invalid object name '" + (om.Success ? om.Groups[1].Value.ToUpperInvariant() : e.MessageText) + "'.", false);
                    }
                case "42703":
                    {
                        var cm = Regex.Match(e.MessageText, "column \"?([^\" ]+)\"? (?:of relation .* )?does not exist");
                        return (207, 16, "Invalid column name '" + (cm.Success ? cm.Groups[1].Value.ToUpperInvariant() : e.MessageText) + "'. (" + e.MessageText + ")", false);
                    }
                case "42702":
                    return (209, 16, "Ambiguous column name. (" + e.MessageText + ")", false);
                case "42P07":
                    return (2714, 16, "There is already an object named '" + (Regex.Match(e.MessageText, "\"([^\"]+)\"").Groups[1].Value.ToUpperInvariant()) + "' in the database.", false);
                case "42601":
                    // The text carries PostgreSQL's message and character position, while SQL
                    // Server's message 102 reads "Incorrect syntax near" followed by the offending
                    // token.
                    return (102, 15, "Incorrect syntax (PostgreSQL: " + e.MessageText + (e.Position > 0 ? " at character " + e.Position : "") + ")", false);
                case "42883":
                    return (e.MessageText.StartsWith("operator") ? 402 : 195, 16, "(PostgreSQL: " + e.MessageText + ")" + (e.Hint != null ? " " + e.Hint : ""), false);
                case "42804":
                    return (206, 16, "Operand type clash (PostgreSQL: " + e.MessageText + ")", false);
                case "57014":
                    return (3617, 16, "The query was canceled. (" + e.MessageText + ")", false);
                case "25P02":
                    return (3930, 16, "The current transaction cannot be committed and cannot support operations that write to the log file. Roll back the transaction.", false);
                default:
                    return (50000, 16, "(PostgreSQL " + e.SqlState + ": " + e.MessageText + (e.Detail != null ? " " + e.Detail : "") + ")", false);
            }
        }

        // ---------------------------------------------------------------- transactions and options

        public async Task<bool> TranAsync(TranKind kind, string name, CancellationToken ct, bool tm = false)
        {
            try
            {
                switch (kind)
                {
                    case TranKind.Begin:
                        if (TranCount == 0)
                        {
                            // Every outermost BEGIN opens at READ COMMITTED, and SetAsync has no
                            // isolation-level option. SQL Server starts the transaction at the
                            // level set by the session's SET TRANSACTION ISOLATION LEVEL.
                            await ExecAsync("BEGIN ISOLATION LEVEL READ COMMITTED", ct);
                            TranId = Interlocked.Increment(ref s_tranIds);
                            TranCount = 1;
                            Tokens.EnvChangeBytes(Out, TdsConst.EnvBeginTran, TranBytes(TranId), Array.Empty<byte>());
                        }
                        else TranCount++;
                        break;
                    case TranKind.Commit:
                        if (TranCount == 0)
                        {
                            Error(3902, 16, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.", null);
                            Done(TdsConst.DoneError, 0, 0);
                            return false;
                        }
                        if (TranCount > 1 && !tm) { TranCount--; break; }
                        try { await ExecAsync("COMMIT", ct); }
                        finally
                        {
                            TranCount = 0;
                            Tokens.EnvChangeBytes(Out, TdsConst.EnvCommitTran, Array.Empty<byte>(), TranBytes(TranId));
                            await ReapplyAsync();
                        }
                        break;
                    case TranKind.Rollback:
                        if (TranCount == 0)
                        {
                            Error(3903, 16, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.", null);
                            Done(TdsConst.DoneError, 0, 0);
                            return false;
                        }
                        if (name != null && _savepoints.Contains(name.ToLowerInvariant()))
                        {
                            await ExecAsync("ROLLBACK TO SAVEPOINT " + Quote(name), ct);
                            break;
                        }
                        // Any name that is not a savepoint recorded here rolls the whole
                        // transaction back. SQL Server raises error 6401 when the name matches
                        // neither the outermost transaction's name nor a savepoint.
                        await RollbackAllAsync();
                        break;
                    case TranKind.Save:
                        if (TranCount == 0)
                        {
                            Error(628, 16, "Cannot issue SAVE TRANSACTION when there is no active transaction.", null);
                            Done(TdsConst.DoneError, 0, 0);
                            return false;
                        }
                        await ExecAsync("SAVEPOINT " + Quote(name ?? "tsql_save"), ct);
                        _savepoints.Add((name ?? "tsql_save").ToLowerInvariant());
                        break;
                }
                if (!tm) Done(0, 0, 0);
                return true;
            }
            catch (PostgresException e)
            {
                var m = Map(e);
                Error(m.number, m.cls, m.message, kind.ToString());
                Done(TdsConst.DoneError, 0, 0);
                return false;
            }
        }

        readonly HashSet<string> _savepoints = new HashSet<string>();
        static string Quote(string name) => "\"" + name.ToLowerInvariant().Replace("\"", "\"\"") + "\"";

        /// <summary>Rolls the whole transaction back and tells the client it is over.</summary>
        public async Task RollbackAllAsync()
        {
            if (TranCount == 0) return;
            try { if (Pg.FullState == System.Data.ConnectionState.Open) await ExecAsync("ROLLBACK", CancellationToken.None); }
            finally
            {
                TranCount = 0;
                _savepoints.Clear();
                Tokens.EnvChangeBytes(Out, TdsConst.EnvRollbackTran, Array.Empty<byte>(), TranBytes(TranId));
                await ReapplyAsync();
            }
        }

        /// <summary>SET inside a transaction ends with it on PostgreSQL; SQL Server keeps it.</summary>
        async Task ReapplyAsync()
        {
            _savepoints.Clear();
            if (LockTimeoutMs != -1 && Pg.FullState == System.Data.ConnectionState.Open)
                await ExecAsync("SET lock_timeout = " + PgLockTimeout(LockTimeoutMs), CancellationToken.None);
        }

        /// <summary>
        /// PostgreSQL's lock_timeout 0 means no limit. So SQL Server's -1 (wait forever) becomes 0,
        /// and SQL Server's 0 (do not wait) becomes 1, which still waits up to one millisecond;
        /// 5000 stays 5000.
        /// </summary>
        static int PgLockTimeout(int ms) => ms < 0 ? 0 : ms == 0 ? 1 : ms;

        async Task<bool> SetAsync(SetAct s, CancellationToken ct)
        {
            // Only LOCK_TIMEOUT, NOCOUNT and XACT_ABORT take effect here. Any other option is
            // answered with a plain DONE and changes nothing, where SQL Server applies it
            // (ANSI_NULLS, DATEFORMAT and the like).
            switch (s.Option)
            {
                case "LOCK_TIMEOUT":
                    if (!int.TryParse(s.Value.Replace(" ", ""), NumberStyles.Integer, CultureInfo.InvariantCulture, out int ms))
                    {
                        Error(102, 15, "Incorrect syntax near 'LOCK_TIMEOUT'.", null);
                        Done(TdsConst.DoneError, 0, 0);
                        return false;
                    }
                    LockTimeoutMs = ms;
                    await ExecAsync("SET lock_timeout = " + PgLockTimeout(ms), ct);
                    break;
                case "NOCOUNT": NoCount = s.Value.Trim() == "ON"; break;
                case "XACT_ABORT": XactAbort = s.Value.Trim() == "ON"; break;
            }
            Done(0, 0, 0);
            return true;
        }

        async Task<bool> UseAsync(string db, CancellationToken ct)
        {
            if (!string.Equals(db, Database, StringComparison.OrdinalIgnoreCase))
            {
                if (InTran)
                {
                    Error(226, 16, "USE statement not allowed within multi-statement transaction.", null);
                    Done(TdsConst.DoneError, 0, 0);
                    return false;
                }
                try { DbOid = 0; await Pg.ChangeDatabaseAsync(db.ToLowerInvariant(), ct); }
                catch (PostgresException)
                {
                    Error(911, 16, "Database '" + db + "' does not exist. Make sure that the name is entered correctly.", null);
                    Done(TdsConst.DoneError, 0, 0);
                    return false;
                }
                string old = Database;
                Database = db;
                Tokens.EnvChange(Out, TdsConst.EnvDatabase, db, old ?? "");
            }
            Done(0, 0, 0);
            return true;
        }

        /// <summary>sp_reset_connection: what a connection taken again from the client's pool starts from.</summary>
        public async Task ResetAsync()
        {
            if (InTran) await RollbackAllAsync();
            NoCount = false; XactAbort = false; LockTimeoutMs = -1;
            if (Pg.FullState == System.Data.ConnectionState.Open)
                await ExecAsync("RESET ALL; DISCARD TEMP", CancellationToken.None);
        }
    }
}
