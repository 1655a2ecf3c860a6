// Stands in for Microsoft SQL Server (which can't be had here): the TDS wire format (packets,
// tokens, value encodings) that System.Data.SqlClient reads and writes.
using System;
using System.Buffers.Binary;
using System.Collections.Generic;
using System.IO;
using System.Numerics;
using System.Text;
using System.Threading;
using System.Threading.Tasks;

namespace SqlServerStandin
{
    static class TdsConst
    {
        public const byte PktSqlBatch = 1, PktRpc = 3, PktReply = 4, PktAttention = 6, PktBulk = 7, PktTransMgr = 14, PktLogin7 = 16, PktPrelogin = 18;
        public const byte StatusEom = 0x01, StatusIgnore = 0x02, StatusResetConn = 0x08, StatusResetConnSkipTran = 0x10;

        public const byte TokColMetadata = 0x81, TokError = 0xAA, TokInfo = 0xAB, TokLoginAck = 0xAD, TokRow = 0xD1,
            TokEnvChange = 0xE3, TokDone = 0xFD, TokDoneProc = 0xFE, TokDoneInProc = 0xFF, TokReturnStatus = 0x79;

        public const ushort DoneFinal = 0x00, DoneMore = 0x01, DoneError = 0x02, DoneInXact = 0x04, DoneCount = 0x10, DoneAttn = 0x20;
        public const ushort CmdSelect = 0xC1, CmdInsert = 0xC3, CmdDelete = 0xC4, CmdUpdate = 0xC5;

        public const byte EnvDatabase = 1, EnvLanguage = 2, EnvPacketSize = 4, EnvCollation = 7, EnvBeginTran = 8, EnvCommitTran = 9,
            EnvRollbackTran = 10, EnvResetAck = 18;

        // TYPE_INFO codes
        public const byte IntN = 0x26, BitN = 0x68, DecimalN = 0x6A, NumericN = 0x6C, FltN = 0x6D, MoneyN = 0x6E, DateTimeN = 0x6F,
            DateN = 0x28, TimeN = 0x29, DateTime2N = 0x2A, DateTimeOffsetN = 0x2B, Guid = 0x24,
            NVarChar = 0xE7, NChar = 0xEF, BigVarChar = 0xA7, BigChar = 0xAF, BigVarBinary = 0xA5, BigBinary = 0xAD,
            Text = 0x23, NText = 0x63, Image = 0x22, Xml = 0xF1, Variant = 0x62,
            Int1 = 0x30, Bit = 0x32, Int2 = 0x34, Int4 = 0x38, DateTim4 = 0x3A, Flt4 = 0x3B, Money = 0x3C, DateTime = 0x3D, Flt8 = 0x3E,
            Money4 = 0x7A, Int8 = 0x7F, Null = 0x1F;

        /// <summary>Japanese_CI_AS: LCID 0x411, ignore case, width and kana type; sort id 0.</summary>
        public static readonly byte[] Collation = { 0x11, 0x04, 0xD0, 0x00, 0x00 };
    }

    /// <summary>A growing buffer of little-endian TDS data.</summary>
    sealed class TdsBuffer
    {
        byte[] _b = new byte[4096];
        public int Length;

        void Room(int n)
        {
            if (Length + n <= _b.Length) return;
            int size = _b.Length * 2;
            while (size < Length + n) size *= 2;
            Array.Resize(ref _b, size);
        }
        public byte[] Array_ => _b;
        public void Clear() => Length = 0;
        public TdsBuffer Byte(byte v) { Room(1); _b[Length++] = v; return this; }
        public TdsBuffer UShort(int v) { Room(2); BinaryPrimitives.WriteUInt16LittleEndian(_b.AsSpan(Length), (ushort)v); Length += 2; return this; }
        public TdsBuffer Int(int v) { Room(4); BinaryPrimitives.WriteInt32LittleEndian(_b.AsSpan(Length), v); Length += 4; return this; }
        public TdsBuffer UInt(uint v) { Room(4); BinaryPrimitives.WriteUInt32LittleEndian(_b.AsSpan(Length), v); Length += 4; return this; }
        public TdsBuffer Long(long v) { Room(8); BinaryPrimitives.WriteInt64LittleEndian(_b.AsSpan(Length), v); Length += 8; return this; }
        public TdsBuffer ULong(ulong v) { Room(8); BinaryPrimitives.WriteUInt64LittleEndian(_b.AsSpan(Length), v); Length += 8; return this; }
        public TdsBuffer Bytes(byte[] v) { return Bytes(v, 0, v.Length); }
        public TdsBuffer Bytes(byte[] v, int off, int n) { Room(n); Buffer.BlockCopy(v, off, _b, Length, n); Length += n; return this; }
        public TdsBuffer Ucs2(string s) { int n = s.Length * 2; Room(n); Encoding.Unicode.GetBytes(s, 0, s.Length, _b, Length); Length += n; return this; }
        public TdsBuffer BVarChar(string s) { if (s.Length > 255) s = s.Substring(0, 255); Byte((byte)s.Length); return Ucs2(s); }
        public TdsBuffer USVarChar(string s) { if (s.Length > 65535) s = s.Substring(0, 65535); UShort(s.Length); return Ucs2(s); }
        public void PatchUShort(int at, int v) => BinaryPrimitives.WriteUInt16LittleEndian(_b.AsSpan(at), (ushort)v);
        public ushort ReadUShortAt(int at) => BinaryPrimitives.ReadUInt16LittleEndian(_b.AsSpan(at));
        public byte[] ToArray() { var r = new byte[Length]; Buffer.BlockCopy(_b, 0, r, 0, Length); return r; }
    }

    /// <summary>Reads a client message's payload.</summary>
    sealed class TdsReader
    {
        readonly byte[] _b;
        public int Pos;
        public TdsReader(byte[] b, int pos = 0) { _b = b; Pos = pos; }
        public int Left => _b.Length - Pos;
        void Need(int n) { if (Pos + n > _b.Length) throw new InvalidDataException("TDS message ends too early"); }
        public byte Byte() { Need(1); return _b[Pos++]; }
        public ushort UShort() { Need(2); var v = BinaryPrimitives.ReadUInt16LittleEndian(_b.AsSpan(Pos)); Pos += 2; return v; }
        public int Int() { Need(4); var v = BinaryPrimitives.ReadInt32LittleEndian(_b.AsSpan(Pos)); Pos += 4; return v; }
        public uint UInt() { Need(4); var v = BinaryPrimitives.ReadUInt32LittleEndian(_b.AsSpan(Pos)); Pos += 4; return v; }
        public long Long() { Need(8); var v = BinaryPrimitives.ReadInt64LittleEndian(_b.AsSpan(Pos)); Pos += 8; return v; }
        public ulong ULong() { Need(8); var v = BinaryPrimitives.ReadUInt64LittleEndian(_b.AsSpan(Pos)); Pos += 8; return v; }
        public byte[] Bytes(int n) { Need(n); var r = new byte[n]; Buffer.BlockCopy(_b, Pos, r, 0, n); Pos += n; return r; }
        public string Ucs2(int chars) { Need(chars * 2); var s = Encoding.Unicode.GetString(_b, Pos, chars * 2); Pos += chars * 2; return s; }
        public string BVarChar() => Ucs2(Byte());
        public string UsVarChar() => Ucs2(UShort());
        public string Ucs2At(int offset, int chars) => Encoding.Unicode.GetString(_b, offset, chars * 2);
        public byte[] Raw => _b;

        /// <summary>Skips ALL_HEADERS (TDS 7.2+) and gives the transaction descriptor it names (0 if none).</summary>
        public long AllHeaders()
        {
            if (Left < 4) return 0;
            int start = Pos;
            int total = Int();
            long tran = 0;
            int p = start + 4;
            while (p + 6 <= start + total)
            {
                int hlen = BinaryPrimitives.ReadInt32LittleEndian(_b.AsSpan(p));
                ushort htype = BinaryPrimitives.ReadUInt16LittleEndian(_b.AsSpan(p + 4));
                if (htype == 2 && hlen >= 18) tran = BinaryPrimitives.ReadInt64LittleEndian(_b.AsSpan(p + 6));
                if (hlen <= 0) break;
                p += hlen;
            }
            Pos = start + total;
            return tran;
        }
    }

    /// <summary>Packets over a stream: reads whole messages, writes replies in packets.</summary>
    sealed class TdsStream
    {
        readonly Stream _s;
        public int PacketSize = 4096;
        public ushort Spid;
        byte _packetId;
        readonly byte[] _hdr = new byte[8];

        public TdsStream(Stream s, ushort spid) { _s = s; Spid = spid; }

        /// <summary>The next message: its type, the status of its first packet, its payload; null at end of stream.</summary>
        public async Task<(byte type, byte status, byte[] data)?> ReadMessageAsync(CancellationToken ct)
        {
            var ms = new MemoryStream();
            byte type = 0, firstStatus = 0;
            bool first = true;
            while (true)
            {
                if (!await ReadExactAsync(_hdr, 8, ct)) return null;
                byte t = _hdr[0], st = _hdr[1];
                int len = (_hdr[2] << 8) | _hdr[3];
                if (len < 8) throw new InvalidDataException("bad TDS packet length " + len);
                var body = new byte[len - 8];
                if (!await ReadExactAsync(body, body.Length, ct)) return null;
                if (first) { type = t; firstStatus = st; first = false; }
                if (t == TdsConst.PktAttention) return (t, st, Array.Empty<byte>());
                ms.Write(body, 0, body.Length);
                if ((st & TdsConst.StatusEom) != 0)
                {
                    if ((st & TdsConst.StatusIgnore) != 0) { ms.SetLength(0); first = true; continue; }
                    return (type, firstStatus, ms.ToArray());
                }
            }
        }

        async Task<bool> ReadExactAsync(byte[] buf, int n, CancellationToken ct)
        {
            int got = 0;
            while (got < n)
            {
                int r = await _s.ReadAsync(buf.AsMemory(got, n - got), ct);
                if (r == 0) return false;
                got += r;
            }
            return true;
        }

        public async Task SendAsync(byte type, byte[] data, int length, CancellationToken ct)
        {
            int max = PacketSize - 8;
            int off = 0;
            var pkt = new byte[Math.Min(PacketSize, length + 8)];
            do
            {
                int n = Math.Min(max, length - off);
                bool last = off + n >= length;
                int plen = n + 8;
                if (pkt.Length < plen) pkt = new byte[plen];
                pkt[0] = type;
                pkt[1] = last ? TdsConst.StatusEom : (byte)0;
                pkt[2] = (byte)(plen >> 8); pkt[3] = (byte)plen;
                pkt[4] = (byte)(Spid >> 8); pkt[5] = (byte)Spid;
                pkt[6] = ++_packetId; pkt[7] = 0;
                Buffer.BlockCopy(data, off, pkt, 8, n);
                await _s.WriteAsync(pkt.AsMemory(0, plen), ct);
                off += n;
            } while (off < length);
            await _s.FlushAsync(ct);
        }
    }

    enum ColType { Int, Bit, Decimal, Float, DateTime, Date, Time, NVarChar, VarBinary, Guid }

    /// <summary>A result column as the client sees it.</summary>
    sealed class OutCol
    {
        public string Name;
        public ColType Type;
        public int Size;          // Int: 1/2/4/8; Float: 4/8; NVarChar/VarBinary: max bytes, -1 for (max)
        public byte Precision, Scale;
        public bool Fixed;        // NChar
    }

    static class Tokens
    {
        public static void EnvChange(TdsBuffer b, byte type, string newValue, string oldValue)
        {
            b.Byte(TdsConst.TokEnvChange).UShort(1 + 1 + newValue.Length * 2 + 1 + oldValue.Length * 2);
            b.Byte(type).BVarChar(newValue).BVarChar(oldValue);
        }

        public static void EnvChangeBytes(TdsBuffer b, byte type, byte[] newValue, byte[] oldValue)
        {
            b.Byte(TdsConst.TokEnvChange).UShort(1 + 1 + newValue.Length + 1 + oldValue.Length);
            b.Byte(type).Byte((byte)newValue.Length).Bytes(newValue).Byte((byte)oldValue.Length).Bytes(oldValue);
        }

        public static void Message(TdsBuffer b, bool error, int number, byte state, byte cls, string msg, string server, int line)
        {
            if (msg.Length > 4000) msg = msg.Substring(0, 4000);
            b.Byte(error ? TdsConst.TokError : TdsConst.TokInfo);
            b.UShort(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + server.Length * 2 + 1 + 0 + 4);
            // The procedure-name field is always written empty, whereas SQL Server fills it with
            // the name of the stored procedure or trigger that raised the message.
            b.Int(number).Byte(state).Byte(cls).USVarChar(msg).BVarChar(server).BVarChar("").Int(line);
        }

        public static void LoginAck(TdsBuffer b)
        {
            const string prog = "Microsoft SQL Server";
            // The reported TDS version (7.4) and server version (15.0.2000) are fixed. SQL Server
            // instead answers with the TDS version it agrees on from the client's LOGIN7 request
            // and with its own build number.
            b.Byte(TdsConst.TokLoginAck).UShort(1 + 4 + 1 + prog.Length * 2 + 4);
            b.Byte(1);                              // SQL_TSQL
            b.Byte(0x74).Byte(0x00).Byte(0x00).Byte(0x04); // TDS 7.4
            b.BVarChar(prog);
            b.Byte(15).Byte(0).Byte(0x07).Byte(0xD0);      // 15.0.2000
        }

        /// <summary>DONE/DONEPROC/DONEINPROC; gives where its status word sits.</summary>
        public static int Done(TdsBuffer b, byte token, ushort status, ushort curCmd, long count)
        {
            b.Byte(token);
            int at = b.Length;
            b.UShort(status).UShort(curCmd).Long(count);
            return at;
        }

        public static void ColMetadata(TdsBuffer b, IList<OutCol> cols)
        {
            b.Byte(TdsConst.TokColMetadata).UShort(cols.Count);
            foreach (var c in cols)
            {
                b.UInt(0);            // user type
                // Every column is flagged nullable with updatability unknown and user type 0,
                // whereas SQL Server sets these from each column's definition, so a NOT NULL
                // column still arrives here as nullable.
                b.UShort(0x0001 | 0x0008); // nullable, updatable unknown
                switch (c.Type)
                {
                    case ColType.Int: b.Byte(TdsConst.IntN).Byte((byte)c.Size); break;
                    case ColType.Bit: b.Byte(TdsConst.BitN).Byte(1); break;
                    case ColType.Decimal: b.Byte(TdsConst.DecimalN).Byte(DecimalBytes(c.Precision)).Byte(c.Precision).Byte(c.Scale); break;
                    case ColType.Float: b.Byte(TdsConst.FltN).Byte((byte)c.Size); break;
                    case ColType.DateTime: b.Byte(TdsConst.DateTimeN).Byte(8); break;
                    case ColType.Date: b.Byte(TdsConst.DateN); break;
                    // Time columns are always described with scale 7, which matches the 5 value
                    // bytes that Value writes, whereas SQL Server sends each column's declared
                    // scale.
                    case ColType.Time: b.Byte(TdsConst.TimeN).Byte(7); break;
                    case ColType.Guid: b.Byte(TdsConst.Guid).Byte(16); break;
                    case ColType.NVarChar:
                        // Every character column carries the one collation in TdsConst.Collation,
                        // whereas SQL Server sends the collation of each column.
                        b.Byte(c.Fixed && c.Size > 0 ? TdsConst.NChar : TdsConst.NVarChar).UShort(c.Size < 0 ? 0xFFFF : c.Size).Bytes(TdsConst.Collation);
                        break;
                    case ColType.VarBinary: b.Byte(TdsConst.BigVarBinary).UShort(c.Size < 0 ? 0xFFFF : c.Size); break;
                }
                b.BVarChar(c.Name ?? "");
            }
        }

        public static byte DecimalBytes(byte precision) => (byte)(precision <= 9 ? 5 : precision <= 19 ? 9 : precision <= 28 ? 13 : 17);

        static readonly DateTime Base1900 = new DateTime(1900, 1, 1);

        public static void Value(TdsBuffer b, OutCol c, object v)
        {
            bool isNull = v == null || v is DBNull;
            switch (c.Type)
            {
                case ColType.Int:
                    if (isNull) { b.Byte(0); break; }
                    b.Byte((byte)c.Size);
                    long l = Convert.ToInt64(v);
                    switch (c.Size)
                    {
                        case 1: b.Byte((byte)l); break;
                        case 2: b.UShort((ushort)(short)l); break;
                        case 4: b.Int((int)l); break;
                        default: b.Long(l); break;
                    }
                    break;
                case ColType.Bit:
                    if (isNull) { b.Byte(0); break; }
                    b.Byte(1).Byte(v is bool bo ? (byte)(bo ? 1 : 0) : (byte)(Convert.ToInt64(v) != 0 ? 1 : 0));
                    break;
                case ColType.Decimal:
                    if (isNull) { b.Byte(0); break; }
                    WriteDecimal(b, Convert.ToDecimal(v), c.Precision, c.Scale);
                    break;
                case ColType.Float:
                    if (isNull) { b.Byte(0); break; }
                    if (c.Size == 4) { b.Byte(4); b.Int(BitConverter.SingleToInt32Bits(Convert.ToSingle(v))); }
                    else { b.Byte(8); b.Long(BitConverter.DoubleToInt64Bits(Convert.ToDouble(v))); }
                    break;
                case ColType.DateTime:
                    {
                        if (isNull) { b.Byte(0); break; }
                        var dt = ToDateTime(v);
                        int days = (int)Math.Floor((dt.Date - Base1900).TotalDays);
                        long ms = (long)Math.Round((dt - dt.Date).Ticks / 10000.0 * 0.3, MidpointRounding.AwayFromZero);
                        if (ms >= 25920000) { ms = 0; days++; }
                        b.Byte(8).Int(days).UInt((uint)ms);
                        break;
                    }
                case ColType.Date:
                    {
                        if (isNull) { b.Byte(0); break; }
                        var dt = ToDateTime(v);
                        int days = (int)(dt.Date.Ticks / TimeSpan.TicksPerDay);
                        b.Byte(3).Byte((byte)days).Byte((byte)(days >> 8)).Byte((byte)(days >> 16));
                        break;
                    }
                case ColType.Time:
                    {
                        if (isNull) { b.Byte(0); break; }
                        long ticks = v is TimeSpan ts ? ts.Ticks : v is TimeOnly to ? to.Ticks : ToDateTime(v).TimeOfDay.Ticks;
                        b.Byte(5).Byte((byte)ticks).Byte((byte)(ticks >> 8)).Byte((byte)(ticks >> 16)).Byte((byte)(ticks >> 24)).Byte((byte)(ticks >> 32));
                        break;
                    }
                case ColType.Guid:
                    if (isNull) { b.Byte(0); break; }
                    b.Byte(16).Bytes(((Guid)v).ToByteArray());
                    break;
                case ColType.NVarChar:
                    {
                        string s = isNull ? null : Text(v);
                        if (c.Size < 0)
                        {
                            if (s == null) { b.ULong(0xFFFFFFFFFFFFFFFF); break; }
                            b.ULong((ulong)(s.Length * 2));
                            if (s.Length > 0) { b.UInt((uint)(s.Length * 2)); b.Ucs2(s); }
                            b.UInt(0);
                        }
                        else
                        {
                            if (s == null) { b.UShort(0xFFFF); break; }
                            if (s.Length * 2 > c.Size) s = s.Substring(0, c.Size / 2);
                            b.UShort(s.Length * 2).Ucs2(s);
                        }
                        break;
                    }
                case ColType.VarBinary:
                    {
                        var bytes = isNull ? null : (byte[])v;
                        if (c.Size < 0)
                        {
                            if (bytes == null) { b.ULong(0xFFFFFFFFFFFFFFFF); break; }
                            b.ULong((ulong)bytes.Length);
                            if (bytes.Length > 0) { b.UInt((uint)bytes.Length); b.Bytes(bytes); }
                            b.UInt(0);
                        }
                        else
                        {
                            if (bytes == null) { b.UShort(0xFFFF); break; }
                            b.UShort(bytes.Length).Bytes(bytes);
                        }
                        break;
                    }
            }
        }

        public static DateTime ToDateTime(object v)
        {
            switch (v)
            {
                case DateTime d: return d.Kind == DateTimeKind.Utc ? d.ToLocalTime() : d;
                case DateTimeOffset o: return o.LocalDateTime;
                case DateOnly d: return d.ToDateTime(TimeOnly.MinValue);
                default: return Convert.ToDateTime(v, System.Globalization.CultureInfo.InvariantCulture);
            }
        }

        public static string Text(object v)
        {
            switch (v)
            {
                case string s: return s;
                case char ch: return ch.ToString();
                case IFormattable f: return f.ToString(null, System.Globalization.CultureInfo.InvariantCulture);
                default: return v.ToString();
            }
        }

        public static void WriteDecimal(TdsBuffer b, decimal d, byte precision, byte scale)
        {
            d = Math.Round(d, Math.Min((int)scale, 28), MidpointRounding.AwayFromZero);
            int[] bits = decimal.GetBits(d);
            bool neg = (bits[3] & unchecked((int)0x80000000)) != 0;
            int sc = (bits[3] >> 16) & 0xFF;
            var mag = new BigInteger((uint)bits[0]) | (new BigInteger((uint)bits[1]) << 32) | (new BigInteger((uint)bits[2]) << 64);
            if (sc < scale) mag *= BigInteger.Pow(10, scale - sc);
            else if (sc > scale) mag /= BigInteger.Pow(10, sc - scale);
            int len = DecimalBytes(precision);
            b.Byte((byte)len).Byte((byte)(neg && !mag.IsZero ? 0 : 1));
            var raw = mag.ToByteArray(isUnsigned: true, isBigEndian: false);
            for (int i = 0; i < len - 1; i++) b.Byte(i < raw.Length ? raw[i] : (byte)0);
        }
    }
}
