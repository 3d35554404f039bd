// Stand-in for SQL Server (stubs/SqlServer): the TDS 7.4 wire format that the SqlClient of Mono 6.8 speaks.
// Only what that client sends and reads here: pre-login (no encryption), LOGIN7, SQL batch and RPC requests
// with the parameter types SqlParameter infers, and the tokens COLMETADATA, ROW, RETURNSTATUS, ERROR,
// ENVCHANGE, LOGINACK and DONE/DONEPROC/DONEINPROC.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;

namespace SqlServerStandIn
{
    /// <summary>Packet types of the TDS header.</summary>
    public static class PacketType
    {
        public const byte SqlBatch = 0x01;
        public const byte Rpc = 0x03;
        public const byte Reply = 0x04;
        public const byte Attention = 0x06;
        public const byte TransactionManager = 0x0E;
        public const byte Login7 = 0x10;
        public const byte PreLogin = 0x12;
    }

    /// <summary>Reads whole messages (one or more packets up to the end-of-message bit) from the client.</summary>
    public sealed class TdsReader
    {
        readonly Stream stream;

        public TdsReader(Stream stream) { this.stream = stream; }

        /// <summary>Returns false at end of stream.</summary>
        public bool ReadMessage(out byte type, out byte[] payload)
        {
            type = 0;
            payload = null;
            var body = new MemoryStream();
            var header = new byte[8];
            while (true)
            {
                if (!ReadExactly(header, 8)) return false;
                type = header[0];
                int length = (header[2] << 8) | header[3];
                var data = new byte[length - 8];
                if (!ReadExactly(data, data.Length)) return false;
                body.Write(data, 0, data.Length);
                if ((header[1] & 0x01) != 0) break;
            }
            payload = body.ToArray();
            return true;
        }

        bool ReadExactly(byte[] buffer, int count)
        {
            int read = 0;
            while (read < count)
            {
                int n = stream.Read(buffer, read, count - read);
                if (n <= 0) return false;
                read += n;
            }
            return true;
        }
    }

    /// <summary>Collects a reply and sends it in packets of the negotiated size.</summary>
    public sealed class TdsWriter
    {
        readonly Stream stream;
        readonly MemoryStream buffer = new MemoryStream();
        public int PacketSize = 4096;

        public TdsWriter(Stream stream) { this.stream = stream; }

        public long Mark { get { return buffer.Length; } }
        public void Rewind(long mark) { buffer.SetLength(mark); buffer.Position = mark; }

        public void Byte(byte b) { buffer.WriteByte(b); }
        public void Bytes(byte[] b) { buffer.Write(b, 0, b.Length); }
        public void UShort(int v) { Byte((byte)v); Byte((byte)(v >> 8)); }
        public void Int(int v) { Bytes(BitConverter.GetBytes(v)); }
        public void Long(long v) { Bytes(BitConverter.GetBytes(v)); }
        public void BVarChar(string s) { s = s ?? ""; Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { s = s ?? ""; UShort(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

        /// <summary>Sends what was collected as one message of the given type.</summary>
        public void Flush(byte type)
        {
            byte[] data = buffer.ToArray();
            buffer.SetLength(0);
            int max = PacketSize - 8;
            int offset = 0;
            byte packetId = 1;
            do
            {
                int n = Math.Min(max, data.Length - offset);
                bool last = offset + n >= data.Length;
                // The SPID bytes of every reply header are always 0, whereas SQL Server puts the
                // session's process id there.
                var header = new byte[] { type, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 0, packetId++, 0 };
                stream.Write(header, 0, 8);
                stream.Write(data, offset, n);
                offset += n;
            } while (offset < data.Length);
            stream.Flush();
        }

        // ---- tokens ----

        public void EnvChange(byte kind, string newValue, string oldValue)
        {
            var body = new TdsWriter(null);
            body.Byte(kind); body.BVarChar(newValue); body.BVarChar(oldValue);
            Token(0xE3, body);
        }

        /// <summary>The collation that string columns and parameters carry (LCID 1033, case-insensitive).</summary>
        public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

        public void EnvChangeCollation()
        {
            var body = new TdsWriter(null);
            body.Byte(7); body.Byte((byte)Collation.Length); body.Bytes(Collation); body.Byte(0);
            Token(0xE3, body);
        }

        public void LoginAck(string progName)
        {
            var body = new TdsWriter(null);
            body.Byte(1);
            body.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 });
            body.BVarChar(progName);
            body.Bytes(new byte[] { 11, 0, 0, 0 });
            Token(0xAD, body);
        }

        public void Error(int number, byte state, byte severity, string message, string procName)
        {
            var body = new TdsWriter(null);
            body.Int(number); body.Byte(state); body.Byte(severity);
            body.UsVarChar(message); body.BVarChar("127.0.0.1"); body.BVarChar(procName ?? ""); body.Int(1);
            Token(0xAA, body);
        }

        public void ReturnStatus(int value) { Byte(0x79); Int(value); }

        public const int DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttention = 0x20;

        /// <summary>token 0xFD DONE, 0xFE DONEPROC, 0xFF DONEINPROC.</summary>
        public void Done(byte token, int status, long rowCount)
        {
            // The current-command field is always 0, whereas SQL Server reports there the kind of
            // statement that finished.
            Byte(token); UShort(status); UShort(0); Long(rowCount);
        }

        void Token(byte token, TdsWriter body)
        {
            byte[] b = body.buffer.ToArray();
            Byte(token); UShort(b.Length); Bytes(b);
        }

        // ---- result sets ----

        public void ColumnMetadata(IList<Column> columns)
        {
            Byte(0x81);
            UShort(columns.Count);
            foreach (var c in columns)
            {
                Int(0);          // user type
                // Every column is marked nullable with user type 0, whatever its definition. SQL
                // Server sends each column's real nullability and its other flags.
                UShort(0x0001);  // nullable
                switch (c.Type)
                {
                    case ColumnType.Int: Byte(0x26); Byte(4); break;
                    case ColumnType.BigInt: Byte(0x26); Byte(8); break;
                    case ColumnType.Bit: Byte(0x68); Byte(1); break;
                    case ColumnType.Float: Byte(0x6D); Byte(8); break;
                    case ColumnType.DateTime: Byte(0x6F); Byte(8); break;
                    // Binary columns are always described as varbinary(max), and Column.Declared
                    // is never read. SQL Server describes the column as it was declared.
                    case ColumnType.Binary: Byte(0xA5); UShort(0xFFFF); break;
                    // A non-max string column is always given a length of 8000 bytes, not its
                    // declared length as SQL Server would report.
                    case ColumnType.NVarChar: Byte(0xE7); UShort(c.Max ? 0xFFFF : 8000); Bytes(Collation); break;
                }
                BVarChar(c.Name);
            }
        }

        public void Row(IList<Column> columns, object[] values)
        {
            Byte(0xD1);
            for (int i = 0; i < columns.Count; i++)
            {
                object v = values[i];
                bool isNull = v == null || v is DBNull;
                switch (columns[i].Type)
                {
                    case ColumnType.Int:
                        if (isNull) Byte(0); else { Byte(4); Int(Convert.ToInt32(v, CultureInfo.InvariantCulture)); }
                        break;
                    case ColumnType.BigInt:
                        if (isNull) Byte(0); else { Byte(8); Long(Convert.ToInt64(v, CultureInfo.InvariantCulture)); }
                        break;
                    case ColumnType.Bit:
                        if (isNull) Byte(0); else { Byte(1); Byte((byte)(Convert.ToBoolean(v, CultureInfo.InvariantCulture) ? 1 : 0)); }
                        break;
                    case ColumnType.Float:
                        if (isNull) Byte(0); else { Byte(8); Bytes(BitConverter.GetBytes(Convert.ToDouble(v, CultureInfo.InvariantCulture))); }
                        break;
                    case ColumnType.DateTime:
                        if (isNull) Byte(0); else { Byte(8); WriteDateTime((DateTime)v); }
                        break;
                    case ColumnType.Binary:
                        if (isNull) Long(-1); else Plp((byte[])v);
                        break;
                    case ColumnType.NVarChar:
                        byte[] text = isNull ? null : Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture));
                        if (columns[i].Max) { if (isNull) Long(-1); else Plp(text); }
                        else if (isNull) UShort(0xFFFF);
                        else { UShort(text.Length); Bytes(text); }
                        break;
                }
            }
        }

        void Plp(byte[] data)
        {
            Long(data.Length);
            if (data.Length > 0) { Int(data.Length); Bytes(data); }
            Int(0);
        }

        static readonly DateTime Epoch = new DateTime(1900, 1, 1);

        void WriteDateTime(DateTime d)
        {
            TimeSpan span = d - Epoch;
            int days = (int)Math.Floor(span.TotalDays);
            var time = d.TimeOfDay;
            Int(days);
            Int((int)Math.Round(time.TotalMilliseconds * 300 / 1000));
        }
    }

    public enum ColumnType { Int, BigInt, Bit, Float, DateTime, NVarChar, Binary }

    public sealed class Column
    {
        public string Name, Declared;
        public ColumnType Type;
        public bool Max;
    }

    /// <summary>A parsed LOGIN7 record: only the names the stand-in uses.</summary>
    public sealed class Login
    {
        public string UserName, Database, AppName;
        public int PacketSize;

        public static Login Parse(byte[] p)
        {
            var login = new Login();
            // Only the packet size and the user, application and database names are read. The TDS
            // version, option flags and password are not read here, unlike SQL Server, which
            // checks the version and authenticates the login.
            login.PacketSize = BitConverter.ToInt32(p, 8);
            login.UserName = Field(p, 40);
            login.AppName = Field(p, 48);
            login.Database = Field(p, 68);
            return login;
        }

        static string Field(byte[] p, int at)
        {
            int offset = BitConverter.ToUInt16(p, at);
            int length = BitConverter.ToUInt16(p, at + 2);
            return Encoding.Unicode.GetString(p, offset, length * 2);
        }
    }

    /// <summary>One RPC request: a procedure name (or the id of a system procedure) and its parameters.</summary>
    public sealed class RpcRequest
    {
        public string ProcName;
        public int ProcId;
        public readonly List<KeyValuePair<string, object>> Parameters = new List<KeyValuePair<string, object>>();

        public const int SpExecuteSql = 10;

        public static RpcRequest Parse(byte[] p)
        {
            var r = new Reader(p);
            r.SkipAllHeaders();
            var rpc = new RpcRequest();
            int nameLength = r.UShort();
            if (nameLength == 0xFFFF) rpc.ProcId = r.UShort();
            else rpc.ProcName = r.Unicode(nameLength);
            // The option flags are read and ignored, so no option set on a call changes how it
            // runs. SQL Server acts on them.
            r.UShort(); // option flags
            while (!r.End)
            {
                byte b = r.Peek();
                // Any later RPCs in the same request are dropped. SQL Server would run each of
                // them in turn.
                if (b == 0x80 || b == 0xFF || b == 0xFE) break; // next RPC of a batch: not sent by the code
                string name = r.Unicode(r.Byte());
                r.Byte(); // status flags (output parameters are not used)
                rpc.Parameters.Add(new KeyValuePair<string, object>(name, r.TypedValue()));
            }
            return rpc;
        }
    }

    /// <summary>The text of a SQL batch request.</summary>
    public static class SqlBatch
    {
        public static string Parse(byte[] p)
        {
            var r = new Reader(p);
            r.SkipAllHeaders();
            return r.Unicode((p.Length - r.Position) / 2);
        }
    }

    /// <summary>Little-endian reader over a request body, with the TYPE_INFO and value forms of RPC parameters.</summary>
    sealed class Reader
    {
        readonly byte[] p;
        public int Position;

        public Reader(byte[] p) { this.p = p; }

        public bool End { get { return Position >= p.Length; } }
        public byte Peek() { return p[Position]; }
        public byte Byte() { return p[Position++]; }
        public int UShort() { int v = BitConverter.ToUInt16(p, Position); Position += 2; return v; }
        public int Int() { int v = BitConverter.ToInt32(p, Position); Position += 4; return v; }
        public long Long() { long v = BitConverter.ToInt64(p, Position); Position += 8; return v; }
        public byte[] Bytes(int n) { var b = new byte[n]; Buffer.BlockCopy(p, Position, b, 0, n); Position += n; return b; }
        public string Unicode(int chars) { string s = Encoding.Unicode.GetString(p, Position, chars * 2); Position += chars * 2; return s; }

        /// <summary>TDS 7.2+ requests start with ALL_HEADERS (total length included).</summary>
        public void SkipAllHeaders()
        {
            int total = BitConverter.ToInt32(p, Position);
            // The headers are skipped without being read, so a transaction descriptor in them has
            // no effect. A first value outside 4 to the payload length skips nothing, where SQL
            // Server would reject the request.
            if (total >= 4 && total <= p.Length) Position += total;
        }

        public object TypedValue()
        {
            byte type = Byte();
            switch (type)
            {
                case 0x30: return (int)Byte();                 // INT1
                case 0x32: return Byte() != 0;                 // BIT
                case 0x34: return (int)(short)UShort();        // INT2
                case 0x38: return Int();                       // INT4
                case 0x7F: return Long();                      // INT8
                case 0x3E: return BitConverter.Int64BitsToDouble(Long()); // FLT8
                case 0x3D: return DateTimeValue(8);            // DATETIME
                case 0x26:                                     // INTN
                case 0x68:                                     // BITN
                case 0x6D:                                     // FLTN
                case 0x6F:                                     // DATETIMN
                case 0x6E:                                     // MONEYN
                case 0x24:                                     // GUID
                    {
                        Byte();
                        int len = Byte();
                        if (len == 0) return DBNull.Value;
                        return FixedValue(type, len);
                    }
                case 0x6A:                                     // DECIMALN
                case 0x6C:                                     // NUMERICN
                    {
                        Byte(); Byte(); int scale = Byte();
                        int len = Byte();
                        if (len == 0) return DBNull.Value;
                        bool positive = Byte() == 1;
                        byte[] mag = Bytes(len - 1);
                        var value = new System.Numerics.BigInteger(Concat(mag, new byte[] { 0 }));
                        decimal d = (decimal)value;
                        for (int i = 0; i < scale; i++) d /= 10;
                        return positive ? d : -d;
                    }
                case 0x28:                                     // DATEN
                    {
                        int len = Byte();
                        if (len == 0) return DBNull.Value;
                        byte[] b = Bytes(3);
                        return new DateTime(1, 1, 1).AddDays(b[0] | (b[1] << 8) | (b[2] << 16));
                    }
                case 0x2A:                                     // DATETIME2N
                    {
                        int scale = Byte();
                        int len = Byte();
                        if (len == 0) return DBNull.Value;
                        byte[] t = Bytes(len - 3);
                        byte[] d = Bytes(3);
                        long ticks = 0;
                        for (int i = t.Length - 1; i >= 0; i--) ticks = (ticks << 8) | t[i];
                        for (int i = scale; i < 7; i++) ticks *= 10;
                        return new DateTime(1, 1, 1).AddDays(d[0] | (d[1] << 8) | (d[2] << 16)).AddTicks(ticks);
                    }
                case 0xA5: case 0xAD:                          // BIGVARBIN, BIGBINARY
                    {
                        int max = UShort();
                        return max == 0xFFFF ? Plp() : ShortLenBytes();
                    }
                case 0xA7: case 0xAF:                          // BIGVARCHR, BIGCHAR
                    {
                        int max = UShort(); Bytes(5);
                        object b = max == 0xFFFF ? Plp() : ShortLenBytes();
                        // Text is always decoded with code page 1252, and the five collation bytes
                        // skipped above are ignored. SQL Server uses the code page of the
                        // parameter's collation.
                        return b is byte[] ? (object)Encoding.GetEncoding(1252).GetString((byte[])b) : b;
                    }
                case 0xE7: case 0xEF:                          // NVARCHAR, NCHAR
                    {
                        int max = UShort(); Bytes(5);
                        object b = max == 0xFFFF ? Plp() : ShortLenBytes();
                        return b is byte[] ? (object)Encoding.Unicode.GetString((byte[])b) : b;
                    }
                default:
                    // Any type not listed above is refused here, such as time, datetimeoffset, xml
                    // or table-valued parameters, all of which SQL Server accepts.
                    throw new NotSupportedException(string.Format("Parameter type 0x{0:X2} is not supported by the stand-in.", type));
            }
        }

        object FixedValue(byte type, int len)
        {
            switch (type)
            {
                case 0x26:
                    if (len == 1) return (int)Byte();
                    if (len == 2) return (int)(short)UShort();
                    if (len == 4) return Int();
                    return Long();
                case 0x68: return Byte() != 0;
                case 0x6D: return len == 4 ? (double)BitConverter.ToSingle(Bytes(4), 0) : BitConverter.Int64BitsToDouble(Long());
                case 0x6F: return DateTimeValue(len);
                case 0x6E:
                    if (len == 4) return Int() / 10000m;
                    { long hi = (uint)Int(); long lo = (uint)Int(); return ((hi << 32) | lo) / 10000m; }
                default: return new Guid(Bytes(len));
            }
        }

        DateTime DateTimeValue(int len)
        {
            var epoch = new DateTime(1900, 1, 1);
            if (len == 4) { int days = UShort(); int minutes = UShort(); return epoch.AddDays(days).AddMinutes(minutes); }
            int d = Int(); long ticks = (uint)Int();
            return epoch.AddDays(d).AddMilliseconds(Math.Round(ticks * 1000.0 / 300));
        }

        object ShortLenBytes()
        {
            int len = UShort();
            if (len == 0xFFFF) return DBNull.Value;
            return Bytes(len);
        }

        object Plp()
        {
            long total = Long();
            if (total == -1) return DBNull.Value;
            var ms = new MemoryStream();
            while (true)
            {
                int chunk = Int();
                if (chunk == 0) break;
                ms.Write(p, Position, chunk);
                Position += chunk;
            }
            return ms.ToArray();
        }

        static byte[] Concat(byte[] a, byte[] b)
        {
            var r = new byte[a.Length + b.Length];
            Buffer.BlockCopy(a, 0, r, 0, a.Length);
            Buffer.BlockCopy(b, 0, r, a.Length, b.Length);
            return r;
        }
    }
}
