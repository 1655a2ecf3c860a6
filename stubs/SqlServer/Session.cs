// Stands in for Microsoft SQL Server (which can't be had here): one client connection — PRELOGIN
// without encryption, LOGIN7, then SQL batches, RPC (sp_executesql), transaction manager
// requests and attentions, each answered in TDS.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using System.Threading;
using System.Threading.Channels;
using System.Threading.Tasks;
using Npgsql;
using NpgsqlTypes;

namespace SqlServerStandin
{
    sealed class Session
    {
        static int s_spids = 50;

        readonly TcpClient _client;
        readonly Config _cfg;
        readonly TdsStream _tds;
        readonly Executor _x = new Executor();
        readonly int _spid;
        readonly Channel<(byte type, byte status, byte[] data)> _inbox = Channel.CreateUnbounded<(byte, byte, byte[])>();
        CancellationTokenSource _current;
        readonly object _lock = new object();

        public Session(TcpClient client, Config cfg)
        {
            _client = client;
            _cfg = cfg;
            _spid = Interlocked.Increment(ref s_spids);
            _tds = new TdsStream(client.GetStream(), (ushort)_spid);
            _x.Spid = _spid;
            _x.Log = Program.Log;
        }

        public async Task RunAsync()
        {
            try
            {
                if (!await LoginAsync()) return;
                var reader = ReadLoopAsync();
                await ProcessLoopAsync();
                await reader;
            }
            catch (Exception e) when (e is IOException || e is SocketException || e is ObjectDisposedException || e is OperationCanceledException)
            {
            }
            catch (Exception e)
            {
                Program.Log("spid " + _spid + ": " + e);
            }
            finally
            {
                try { _client.Close(); } catch { }
                try { if (_x.Pg != null) await _x.Pg.DisposeAsync(); } catch { }
            }
        }

        // ---------------------------------------------------------------- login

        async Task<bool> LoginAsync()
        {
            var msg = await _tds.ReadMessageAsync(CancellationToken.None);
            if (msg == null) return false;
            if (msg.Value.type == TdsConst.PktPrelogin)
            {
                await SendPreloginReplyAsync();
                msg = await _tds.ReadMessageAsync(CancellationToken.None);
                if (msg == null) return false;
            }
            if (msg.Value.type != TdsConst.PktLogin7)
            {
                Program.Log("spid " + _spid + ": expected LOGIN7, got packet type " + msg.Value.type);
                return false;
            }
            var r = new TdsReader(msg.Value.data);
            var d = msg.Value.data;
            int packetSize = BitConverter.ToInt32(d, 8);
            string Field(int offAt) { int off = BitConverter.ToUInt16(d, offAt), len = BitConverter.ToUInt16(d, offAt + 2); return len == 0 ? "" : r.Ucs2At(off, len); }
            string user = Field(40);
            string password;
            {
                int off = BitConverter.ToUInt16(d, 44), len = BitConverter.ToUInt16(d, 46);
                var pb = new byte[len * 2];
                for (int i = 0; i < pb.Length; i++)
                {
                    byte x = (byte)(d[off + i] ^ 0xA5);
                    pb[i] = (byte)((x << 4) | (x >> 4));
                }
                password = Encoding.Unicode.GetString(pb);
            }
            string app = Field(48);
            string database = Field(68);
            if (database == "") database = _cfg.Database;

            var b = _x.Out;
            b.Clear();
            if ((_cfg.User != null && !string.Equals(user, _cfg.User, StringComparison.OrdinalIgnoreCase)) || (_cfg.Password != null && password != _cfg.Password))
            {
                Tokens.Message(b, true, 18456, 1, 14, "Login failed for user '" + user + "'.", "STANDIN", 1);
                Tokens.Done(b, TdsConst.TokDone, TdsConst.DoneError, 0, 0);
                await _tds.SendAsync(TdsConst.PktReply, b.Array_, b.Length, CancellationToken.None);
                return false;
            }
            try
            {
                _x.Pg = await Program.OpenPgAsync(_cfg, database, _spid);
            }
            catch (Exception e)
            {
                Program.Log("spid " + _spid + ": cannot open database " + database + ": " + e.Message);
                Tokens.Message(b, true, 4060, 1, 11, "Cannot open database \"" + database + "\" requested by the login. The login failed.", "STANDIN", 1);
                Tokens.Done(b, TdsConst.TokDone, TdsConst.DoneError, 0, 0);
                await _tds.SendAsync(TdsConst.PktReply, b.Array_, b.Length, CancellationToken.None);
                return false;
            }
            _x.Database = database;
            if (packetSize < 512 || packetSize > 32767) packetSize = 8000;
            Tokens.EnvChange(b, TdsConst.EnvDatabase, database, "master");
            Tokens.Message(b, false, 5701, 2, 0, "Changed database context to '" + database + "'.", "STANDIN", 1);
            Tokens.EnvChangeBytes(b, TdsConst.EnvCollation, TdsConst.Collation, Array.Empty<byte>());
            Tokens.EnvChange(b, TdsConst.EnvLanguage, "us_english", "");
            Tokens.Message(b, false, 5703, 1, 0, "Changed language setting to us_english.", "STANDIN", 1);
            Tokens.LoginAck(b);
            Tokens.EnvChange(b, TdsConst.EnvPacketSize, packetSize.ToString(CultureInfo.InvariantCulture), "4096");
            Tokens.Done(b, TdsConst.TokDone, 0, 0, 0);
            await _tds.SendAsync(TdsConst.PktReply, b.Array_, b.Length, CancellationToken.None);
            _tds.PacketSize = packetSize;
            Program.Trace("spid " + _spid + ": login " + user + " to " + database + (app != "" ? " (" + app + ")" : ""));
            return true;
        }

        async Task SendPreloginReplyAsync()
        {
            // VERSION 15.0.2000, ENCRYPTION = NOT_SUP, INSTOPT, MARS off.
            var opts = new List<(byte token, byte[] data)>
            {
                (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }),
                (1, new byte[] { 2 }),
                (2, new byte[] { 0 }),
                (4, new byte[] { 0 }),
            };
            // The reply marks encryption as not supported, so the login and every later packet go
            // unencrypted, and a client that requires encryption cannot connect. SQL Server also
            // offers TLS in its PRELOGIN reply. MARS is likewise reported as off, where SQL Server
            // supports it.
            var b = new TdsBuffer();
            int offset = opts.Count * 5 + 1;
            foreach (var o in opts)
            {
                b.Byte(o.token).Byte((byte)(offset >> 8)).Byte((byte)offset).Byte((byte)(o.data.Length >> 8)).Byte((byte)o.data.Length);
                offset += o.data.Length;
            }
            b.Byte(0xFF);
            foreach (var o in opts) b.Bytes(o.data);
            await _tds.SendAsync(TdsConst.PktReply, b.Array_, b.Length, CancellationToken.None);
        }

        // ---------------------------------------------------------------- requests

        async Task ReadLoopAsync()
        {
            try
            {
                while (true)
                {
                    var msg = await _tds.ReadMessageAsync(CancellationToken.None);
                    if (msg == null) break;
                    if (msg.Value.type == TdsConst.PktAttention)
                    {
                        lock (_lock) _current?.Cancel();
                    }
                    await _inbox.Writer.WriteAsync(msg.Value);
                }
            }
            catch (Exception e) when (e is IOException || e is SocketException || e is ObjectDisposedException || e is InvalidDataException)
            {
            }
            finally
            {
                lock (_lock) _current?.Cancel();
                _inbox.Writer.TryComplete();
            }
        }

        async Task ProcessLoopAsync()
        {
            await foreach (var msg in _inbox.Reader.ReadAllAsync())
            {
                if (msg.type == TdsConst.PktAttention)
                {
                    var a = new TdsBuffer();
                    Tokens.Done(a, TdsConst.TokDone, TdsConst.DoneAttn, 0, 0);
                    await _tds.SendAsync(TdsConst.PktReply, a.Array_, a.Length, CancellationToken.None);
                    continue;
                }
                var cts = new CancellationTokenSource();
                lock (_lock) _current = cts;
                bool cancelled = false;
                try
                {
                    if ((msg.status & (TdsConst.StatusResetConn | TdsConst.StatusResetConnSkipTran)) != 0)
                    {
                        try { await _x.ResetAsync(); }
                        catch (NpgsqlException) { try { await _x.Pg.DisposeAsync(); } catch { } _x.Pg = null; _x.TranCount = 0; }
                    }
                    for (int attempt = 0; ; attempt++)
                    {
                        _x.Out.Clear();
                        _x.Executed = 0;
                        bool inTran = _x.InTran;
                        try
                        {
                            await EnsurePgAsync();
                            await HandleAsync(msg.type, msg.data, cts.Token);
                            break;
                        }
                        catch (NpgsqlException e) when (_x.ConnectionLost(e) && !cts.IsCancellationRequested)
                        {
                            // The PostgreSQL connection broke (a reset dropped the database, or the server went away).
                            Program.Log("spid " + _spid + ": PostgreSQL connection lost: " + e.Message);
                            try { await _x.Pg.DisposeAsync(); } catch { }
                            _x.Pg = null;
                            if (attempt == 0 && !inTran && _x.Executed == 0) continue; // nothing ran: run it on a new connection
                            _x.Out.Clear();
                            if (_x.InTran) { _x.TranCount = 0; Tokens.EnvChangeBytes(_x.Out, TdsConst.EnvRollbackTran, Array.Empty<byte>(), BitConverter.GetBytes(_x.TranId)); }
                            Tokens.Message(_x.Out, true, 10054, 1, 16, "The connection to the database was lost: " + e.Message, "STANDIN", 1);
                            Tokens.Done(_x.Out, TdsConst.TokDone, TdsConst.DoneError, 0, 0);
                            break;
                        }
                    }
                }
                catch (OperationCanceledException)
                {
                    cancelled = true;
                }
                catch (Exception e) when (!(e is IOException || e is SocketException))
                {
                    Program.Log("spid " + _spid + ": " + e);
                    _x.Out.Clear();
                    Tokens.Message(_x.Out, true, 50000, 1, 16, "The SQL Server stand-in failed: " + e.Message, "STANDIN", 1);
                    Tokens.Done(_x.Out, msg.type == TdsConst.PktRpc ? TdsConst.TokDoneProc : TdsConst.TokDone, TdsConst.DoneError, 0, 0);
                }
                finally
                {
                    lock (_lock) _current = null;
                }
                if (cancelled || cts.IsCancellationRequested)
                {
                    // An attention came: its DONE (ATTN) follows when the attention message is taken from the inbox.
                    continue;
                }
                await _tds.SendAsync(TdsConst.PktReply, _x.Out.Array_, _x.Out.Length, CancellationToken.None);
            }
        }

        async Task HandleAsync(byte type, byte[] data, CancellationToken ct)
        {
            switch (type)
            {
                case TdsConst.PktSqlBatch:
                    {
                        var r = new TdsReader(data);
                        r.AllHeaders();
                        string sql = r.Ucs2(r.Left / 2);
                        Program.Trace("spid " + _spid + " batch: " + sql);
                        await _x.RunAsync(sql, null, false, ct);
                        break;
                    }
                case TdsConst.PktRpc:
                    await RpcAsync(data, ct);
                    break;
                case TdsConst.PktTransMgr:
                    await TransMgrAsync(data, ct);
                    break;
                default:
                    Tokens.Message(_x.Out, true, 50000, 1, 16, "The SQL Server stand-in does not take TDS packet type " + type + ".", "STANDIN", 1);
                    Tokens.Done(_x.Out, TdsConst.TokDone, TdsConst.DoneError, 0, 0);
                    break;
            }
        }

        /// <summary>Opens the PostgreSQL connection again when it broke outside a transaction.</summary>
        async Task EnsurePgAsync()
        {
            if (_x.Pg != null && _x.Pg.FullState == System.Data.ConnectionState.Open) return;
            try { if (_x.Pg != null) await _x.Pg.DisposeAsync(); } catch { }
            _x.TranCount = 0;
            _x.DbOid = 0;
            _x.Pg = await Program.OpenPgAsync(_cfg, _x.Database, _spid);
            if (_x.LockTimeoutMs != -1)
            {
                await using var cmd = new NpgsqlCommand("SET lock_timeout = " + (_x.LockTimeoutMs == 0 ? 1 : _x.LockTimeoutMs), _x.Pg);
                await cmd.ExecuteNonQueryAsync();
            }
        }

        // ---------------------------------------------------------------- transaction manager

        async Task TransMgrAsync(byte[] data, CancellationToken ct)
        {
            var r = new TdsReader(data);
            r.AllHeaders();
            ushort type = r.UShort();
            _x.StartTm();
            switch (type)
            {
                case 5: // TM_BEGIN_XACT: isolation level, name
                    {
                        // The requested isolation level is read but never passed on. SQL Server
                        // starts the transaction at the level given in TM_BEGIN_XACT.
                        byte iso = r.Left > 0 ? r.Byte() : (byte)0;
                        string name = r.Left > 0 ? r.BVarChar() : "";
                        await _x.TranAsync(TranKind.Begin, name == "" ? null : name, ct, tm: true);
                        break;
                    }
                case 7: // TM_COMMIT_XACT: name, flags (1 = begin a new one)
                case 8: // TM_ROLLBACK_XACT
                    {
                        string name = r.Left > 0 ? r.BVarChar() : "";
                        byte flags = r.Left > 0 ? r.Byte() : (byte)0;
                        bool ok = await _x.TranAsync(type == 7 ? TranKind.Commit : TranKind.Rollback, name == "" ? null : name, ct, tm: true);
                        if (ok && (flags & 1) != 0)
                        {
                            // The isolation level for the chained transaction is skipped the same
                            // way. SQL Server applies it to the new transaction.
                            if (r.Left > 0) r.Byte();
                            await _x.TranAsync(TranKind.Begin, null, ct, tm: true);
                        }
                        break;
                    }
                case 9: // TM_SAVE_XACT
                    {
                        string name = r.Left > 0 ? r.BVarChar() : "";
                        await _x.TranAsync(TranKind.Save, name, ct, tm: true);
                        break;
                    }
                // Only begin, commit, rollback and save are handled. SQL Server also serves the
                // distributed-transaction requests, such as getting the DTC address, propagating
                // and promoting, through this packet type.
                default:
                    Tokens.Message(_x.Out, true, 8501, 1, 16, "Distributed transactions are not supported by the SQL Server stand-in.", "STANDIN", 1);
                    Tokens.Done(_x.Out, TdsConst.TokDone, TdsConst.DoneError, 0, 0);
                    return;
            }
            Tokens.Done(_x.Out, TdsConst.TokDone, 0, 0, 0);
        }

        // ---------------------------------------------------------------- RPC

        async Task RpcAsync(byte[] data, CancellationToken ct)
        {
            var r = new TdsReader(data);
            r.AllHeaders();
            ushort nameLen = r.UShort();
            string proc;
            int procId = 0;
            if (nameLen == 0xFFFF) { procId = r.UShort(); proc = "#" + procId; }
            else proc = r.Ucs2(nameLen);
            r.UShort(); // option flags
            var values = new List<(string name, object value, byte type)>();
            while (r.Left > 0)
            {
                byte peek = r.Raw[r.Pos];
                if (peek == 0xFF || peek == 0x80 || peek == 0xFE) break; // a further RPC in the same batch: not taken
                string pname = r.BVarChar();
                // The status byte that marks output parameters is dropped, so every parameter goes
                // to PostgreSQL as an input. SQL Server returns the values of output parameters in
                // RETURNVALUE tokens.
                r.Byte(); // status flags
                var (v, t) = ReadParamValue(r);
                values.Add((pname, v, t));
            }
            bool executeSql = procId == 10 || string.Equals(proc, "sp_executesql", StringComparison.OrdinalIgnoreCase)
                || string.Equals(proc, "sys.sp_executesql", StringComparison.OrdinalIgnoreCase);
            // Any other procedure is refused with error 2812, including the numbered system ones
            // such as sp_prepare and sp_execute. SQL Server runs them.
            if (!executeSql || values.Count == 0)
            {
                Tokens.Message(_x.Out, true, 2812, 1, 16, "Could not find stored procedure '" + proc + "'. (The SQL Server stand-in runs sp_executesql only.)", "STANDIN", 1);
                Tokens.Done(_x.Out, TdsConst.TokDoneProc, TdsConst.DoneError, 0, 0);
                return;
            }
            string sql = values[0].value as string ?? "";
            var ps = new List<NpgsqlParameter>();
            // The declaration string in the second value is never parsed, so each value keeps the
            // TDS type it arrived with. SQL Server converts the values to the types declared
            // there.
            for (int i = 2; i < values.Count; i++) ps.Add(ToNpgsql(values[i].name, values[i].value, values[i].type));
            Program.Trace("spid " + _spid + " rpc: " + sql + (ps.Count > 0 ? "  [" + string.Join(", ", ps.ConvertAll(p => p.ParameterName + "=" + p.Value)) + "]" : ""));
            await _x.RunAsync(sql, ps, true, ct);
        }

        static NpgsqlParameter ToNpgsql(string name, object v, byte type)
        {
            name = name.TrimStart('@');
            var p = new NpgsqlParameter { ParameterName = name };
            object val = v ?? DBNull.Value;
            switch (type)
            {
                case TdsConst.NVarChar: case TdsConst.NChar: case TdsConst.BigVarChar: case TdsConst.BigChar:
                case TdsConst.Text: case TdsConst.NText: case TdsConst.Xml: case TdsConst.Null:
                    // Untyped, as a literal would be: PostgreSQL takes the type from where it stands.
                    p.NpgsqlDbType = NpgsqlDbType.Unknown; break;
                case TdsConst.BitN: case TdsConst.Bit:
                    p.NpgsqlDbType = NpgsqlDbType.Smallint;
                    if (v is bool b) val = (short)(b ? 1 : 0);
                    break;
                case TdsConst.Int1: case TdsConst.Int2: p.NpgsqlDbType = NpgsqlDbType.Smallint; if (v != null) val = Convert.ToInt16(v); break;
                case TdsConst.Int4: p.NpgsqlDbType = NpgsqlDbType.Integer; break;
                case TdsConst.Int8: p.NpgsqlDbType = NpgsqlDbType.Bigint; break;
                case TdsConst.IntN:
                    p.NpgsqlDbType = v is long ? NpgsqlDbType.Bigint : v is short || v is byte ? NpgsqlDbType.Smallint : NpgsqlDbType.Integer;
                    if (v is byte by) val = (short)by;
                    break;
                case TdsConst.DecimalN: case TdsConst.NumericN: case TdsConst.MoneyN: case TdsConst.Money: case TdsConst.Money4:
                    p.NpgsqlDbType = NpgsqlDbType.Numeric; break;
                case TdsConst.FltN: case TdsConst.Flt8: case TdsConst.Flt4:
                    p.NpgsqlDbType = v is float ? NpgsqlDbType.Real : NpgsqlDbType.Double; break;
                case TdsConst.DateTimeN: case TdsConst.DateTime: case TdsConst.DateTim4: case TdsConst.DateTime2N:
                    p.NpgsqlDbType = NpgsqlDbType.Timestamp; break;
                case TdsConst.DateN: p.NpgsqlDbType = NpgsqlDbType.Date; break;
                case TdsConst.TimeN: p.NpgsqlDbType = NpgsqlDbType.Time; break;
                case TdsConst.DateTimeOffsetN: p.NpgsqlDbType = NpgsqlDbType.TimestampTz; break;
                case TdsConst.Guid: p.NpgsqlDbType = NpgsqlDbType.Uuid; break;
                case TdsConst.BigVarBinary: case TdsConst.BigBinary: case TdsConst.Image: p.NpgsqlDbType = NpgsqlDbType.Bytea; break;
                default: p.NpgsqlDbType = NpgsqlDbType.Unknown; if (v != null) val = Tokens.Text(v); break;
            }
            p.Value = val;
            return p;
        }

        static readonly DateTime Base1900 = new DateTime(1900, 1, 1);

        /// <summary>A parameter's TYPE_INFO and value: the value as .NET has it, and the type code.</summary>
        static (object value, byte type) ReadParamValue(TdsReader r)
        {
            byte t = r.Byte();
            switch (t)
            {
                case TdsConst.Null: return (null, t);
                case TdsConst.Int1: return (r.Byte(), t);
                case TdsConst.Bit: return (r.Byte() != 0, t);
                case TdsConst.Int2: return ((short)r.UShort(), t);
                case TdsConst.Int4: return (r.Int(), t);
                case TdsConst.Int8: return (r.Long(), t);
                case TdsConst.Flt4: return (BitConverter.Int32BitsToSingle(r.Int()), t);
                case TdsConst.Flt8: return (BitConverter.Int64BitsToDouble(r.Long()), t);
                case TdsConst.Money: { long hi = r.Int(); long lo = r.UInt(); return ((decimal)((hi << 32) | lo) / 10000m, t); }
                case TdsConst.Money4: return ((decimal)r.Int() / 10000m, t);
                case TdsConst.DateTime: { int days = r.Int(); uint ticks = r.UInt(); return (Base1900.AddDays(days).AddTicks((long)Math.Round(ticks * 100000m / 3m)), t); }
                case TdsConst.DateTim4: { int days = r.UShort(); int mins = r.UShort(); return (Base1900.AddDays(days).AddMinutes(mins), t); }
                case TdsConst.IntN:
                case TdsConst.BitN:
                case TdsConst.FltN:
                case TdsConst.MoneyN:
                case TdsConst.DateTimeN:
                case TdsConst.Guid:
                    {
                        r.Byte(); // max length
                        int len = r.Byte();
                        if (len == 0) return (null, t);
                        var vb = r.Bytes(len);
                        switch (t)
                        {
                            case TdsConst.IntN:
                                return (len switch { 1 => (object)vb[0], 2 => BitConverter.ToInt16(vb, 0), 4 => BitConverter.ToInt32(vb, 0), _ => BitConverter.ToInt64(vb, 0) }, t);
                            case TdsConst.BitN: return (vb[0] != 0, t);
                            case TdsConst.FltN: return (len == 4 ? (object)BitConverter.ToSingle(vb, 0) : BitConverter.ToDouble(vb, 0), t);
                            case TdsConst.MoneyN:
                                if (len == 4) return ((decimal)BitConverter.ToInt32(vb, 0) / 10000m, t);
                                return ((decimal)(((long)BitConverter.ToInt32(vb, 0) << 32) | BitConverter.ToUInt32(vb, 4)) / 10000m, t);
                            case TdsConst.DateTimeN:
                                if (len == 4) return (Base1900.AddDays(BitConverter.ToUInt16(vb, 0)).AddMinutes(BitConverter.ToUInt16(vb, 2)), t);
                                return (Base1900.AddDays(BitConverter.ToInt32(vb, 0)).AddTicks((long)Math.Round(BitConverter.ToUInt32(vb, 4) * 100000m / 3m)), t);
                            default: return (new Guid(vb), t);
                        }
                    }
                case TdsConst.DecimalN:
                case TdsConst.NumericN:
                    {
                        r.Byte(); byte prec = r.Byte(); byte scale = r.Byte();
                        int len = r.Byte();
                        if (len == 0) return (null, t);
                        byte sign = r.Byte();
                        var mag = new BigInteger(r.Bytes(len - 1), isUnsigned: true, isBigEndian: false);
                        decimal d = (decimal)mag;
                        for (int i = 0; i < scale; i++) d /= 10m;
                        return (sign == 0 ? -d : d, t);
                    }
                case TdsConst.DateN:
                    {
                        int len = r.Byte();
                        if (len == 0) return (null, t);
                        var vb = r.Bytes(3);
                        int days = vb[0] | (vb[1] << 8) | (vb[2] << 16);
                        return (DateTime.MinValue.AddDays(days), t);
                    }
                case TdsConst.TimeN:
                case TdsConst.DateTime2N:
                case TdsConst.DateTimeOffsetN:
                    {
                        byte scale = r.Byte();
                        int len = r.Byte();
                        if (len == 0) return (null, t);
                        var vb = r.Bytes(len);
                        int tlen = t == TdsConst.TimeN ? len : t == TdsConst.DateTime2N ? len - 3 : len - 5;
                        long units = 0;
                        for (int i = tlen - 1; i >= 0; i--) units = (units << 8) | vb[i];
                        long ticks = units;
                        for (int i = scale; i < 7; i++) ticks *= 10;
                        if (t == TdsConst.TimeN) return (new TimeSpan(ticks), t);
                        int days = vb[tlen] | (vb[tlen + 1] << 8) | (vb[tlen + 2] << 16);
                        var dt = DateTime.MinValue.AddDays(days).AddTicks(ticks);
                        if (t == TdsConst.DateTime2N) return (dt, t);
                        return (DateTime.SpecifyKind(dt, DateTimeKind.Utc), t);
                    }
                case TdsConst.NVarChar:
                case TdsConst.NChar:
                case TdsConst.BigVarChar:
                case TdsConst.BigChar:
                    {
                        int max = r.UShort();
                        var coll = r.Bytes(5);
                        byte[] raw = max == 0xFFFF ? ReadPlp(r) : ReadUShortLen(r);
                        if (raw == null) return (null, t);
                        bool unicode = t == TdsConst.NVarChar || t == TdsConst.NChar;
                        return (unicode ? Encoding.Unicode.GetString(raw) : CodePage(coll).GetString(raw), t);
                    }
                case TdsConst.BigVarBinary:
                case TdsConst.BigBinary:
                    {
                        int max = r.UShort();
                        return (max == 0xFFFF ? ReadPlp(r) : ReadUShortLen(r), t);
                    }
                case TdsConst.Text:
                case TdsConst.NText:
                case TdsConst.Image:
                    {
                        r.Int();
                        byte[] coll = t == TdsConst.Image ? null : r.Bytes(5);
                        int len = r.Int();
                        if (len < 0) return (null, t);
                        var raw = r.Bytes(len);
                        if (t == TdsConst.Image) return (raw, t);
                        return (t == TdsConst.NText ? Encoding.Unicode.GetString(raw) : CodePage(coll).GetString(raw), t);
                    }
                case TdsConst.Xml:
                    {
                        byte schema = r.Byte();
                        if (schema != 0) { r.BVarChar(); r.BVarChar(); r.UsVarChar(); }
                        var raw = ReadPlp(r);
                        return (raw == null ? null : Encoding.Unicode.GetString(raw), t);
                    }
                // Any type not listed, such as sql_variant, user-defined types or table-valued
                // parameters, ends the request with an error reply. SQL Server accepts them.
                default:
                    throw new InvalidDataException("The SQL Server stand-in does not take parameters of TDS type 0x" + t.ToString("X2"));
            }
        }

        static byte[] ReadUShortLen(TdsReader r)
        {
            int len = r.UShort();
            return len == 0xFFFF ? null : r.Bytes(len);
        }

        static byte[] ReadPlp(TdsReader r)
        {
            ulong total = r.ULong();
            if (total == 0xFFFFFFFFFFFFFFFF) return null;
            var ms = new MemoryStream();
            while (true)
            {
                uint chunk = r.UInt();
                if (chunk == 0) break;
                var part = r.Bytes((int)chunk);
                ms.Write(part, 0, part.Length);
            }
            return ms.ToArray();
        }

        static Encoding CodePage(byte[] coll)
        {
            // Only the locale ID is used, and only four locales get their own code page; every
            // other locale decodes as 1252. SQL Server takes the code page from the whole
            // collation, so a Cyrillic collation, for example, reads as 1251 there.
            int lcid = coll == null ? 0x409 : coll[0] | (coll[1] << 8) | ((coll[2] & 0x0F) << 16);
            int cp = lcid switch { 0x411 => 932, 0x804 => 936, 0x404 => 950, 0x412 => 949, _ => 1252 };
            try { return Encoding.GetEncoding(cp); } catch { return Encoding.Latin1; }
        }
    }
}
