// Stand-in for SQL Server (for the program's tests and start): TDS packets, tokens and values
// as the program's System.Data.SqlClient sends and reads them.
using System.Buffers.Binary;
using System.Data;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

/// <summary>A SQL Server column/parameter type as it goes over the wire.</summary>
public sealed class SqlType
{
    public string Name = "nvarchar";  // int, bigint, smallint, tinyint, bit, decimal, numeric, money, smallmoney, float, real,
                                      // datetime, smalldatetime, date, datetime2, time, nvarchar, varchar, nchar, char, ntext, text,
                                      // varbinary, binary, image, uniqueidentifier
    public int Length = -1;            // chars for strings, bytes for binary; -1 = max
    public byte Precision = 18, Scale = 0;

    public SqlType() { }
    public SqlType(string name, int length = -1, int precision = 18, int scale = 0)
    { Name = name; Length = length; Precision = (byte)precision; Scale = (byte)scale; }

    public static SqlType Int => new("int");
    public static SqlType BigInt => new("bigint");
    public static SqlType NVarChar(int len = 4000) => new("nvarchar", len);
    public static SqlType Decimal(int p, int s) => new("decimal", -1, p, s);
    public static SqlType DateTime => new("datetime");
    public static SqlType Bit => new("bit");
    public static SqlType Float => new("float");

    public bool IsString => Name is "nvarchar" or "varchar" or "nchar" or "char" or "ntext" or "text" or "sysname";
    public bool IsUnicode => Name is "nvarchar" or "nchar" or "ntext" or "sysname";
    public bool IsBinary => Name is "varbinary" or "binary" or "image" or "timestamp" or "rowversion";
    public bool IsInteger => Name is "int" or "bigint" or "smallint" or "tinyint";
    public bool IsExactNumeric => IsInteger || Name is "decimal" or "numeric" or "money" or "smallmoney";
    public bool IsNumeric => IsExactNumeric || Name is "float" or "real" || Name == "bit";
    public bool IsDate => Name is "datetime" or "smalldatetime" or "date" or "datetime2" or "time" or "datetimeoffset";
    public SqlType Clone() => (SqlType)MemberwiseClone();
    public SqlType With(int l) { var c = Clone(); c.Length = l; return c; }

    public override string ToString() => Name switch
    {
        "decimal" or "numeric" => $"{Name}({Precision},{Scale})",
        "nvarchar" or "varchar" or "nchar" or "char" or "varbinary" or "binary" => $"{Name}({(Length < 0 ? "max" : Length.ToString())})",
        _ => Name
    };

    /// <summary>The PostgreSQL type a column of this SQL Server type is kept as.</summary>
    public string PgType => Name switch
    {
        "int" => "integer",
        "bigint" => "bigint",
        "smallint" or "tinyint" or "bit" => "smallint",
        "decimal" or "numeric" => $"numeric({Math.Max((int)Precision, 1)},{Scale})",
        "money" => "numeric(19,4)",
        "smallmoney" => "numeric(10,4)",
        "float" => "double precision",
        "real" => "real",
        "datetime" or "smalldatetime" or "datetime2" => "timestamp(3)",
        "date" => "date",
        "time" => "time",
        "datetimeoffset" => "timestamptz",
        "nvarchar" or "varchar" or "sysname" => Length > 0 ? $"varchar({Length})" : "text",
        "nchar" or "char" => Length > 0 ? $"char({Length})" : "text",
        "ntext" or "text" or "xml" => "text",
        "varbinary" or "binary" or "image" or "timestamp" or "rowversion" => "bytea",
        "uniqueidentifier" => "uuid",
        "sql_variant" => "text",
        _ => "text"
    };

    public static SqlType Parse(string name, int length = -1, int precision = -1, int scale = -1)
    {
        name = name.ToLowerInvariant();
        var t = new SqlType(name, length);
        switch (name)
        {
            case "decimal": case "numeric":
                t.Precision = (byte)(precision < 0 ? 18 : precision); t.Scale = (byte)(scale < 0 ? 0 : scale); break;
            case "nvarchar": case "varchar": case "varbinary": case "nchar": case "char": case "binary":
                // Any string or binary type declared without a length gets 1 if it is fixed-length
                // and 30 if it is variable, whatever the context. SQL Server instead uses 1 in
                // declarations and 30 in CAST and CONVERT for both kinds.
                if (length == 0) t.Length = (name is "nchar" or "char" or "binary") ? 1 : 30; // declared without length
                break;
            case "sysname": t.Name = "nvarchar"; t.Length = 128; break;
            case "integer": t.Name = "int"; break;
            case "dec": t.Name = "decimal"; t.Precision = (byte)(precision < 0 ? 18 : precision); t.Scale = (byte)(scale < 0 ? 0 : scale); break;
            case "double precision": t.Name = "float"; break;
            case "character varying": t.Name = "varchar"; break;
            case "national character varying": t.Name = "nvarchar"; break;
            case "rowversion": case "timestamp": t.Name = "varbinary"; t.Length = 8; break;
        }
        return t;
    }

    /// <summary>A SQL Server type for a PostgreSQL type name (for results the catalog can't type).</summary>
    public static SqlType FromPg(string pg)
    {
        switch (pg)
        {
            case "integer": case "int4": return Int;
            case "bigint": case "int8": return BigInt;
            case "smallint": case "int2": return new SqlType("smallint");
            case "boolean": case "bool": return Bit;
            case "numeric": return new SqlType("decimal", -1, 38, -1 & 0xFF) { Scale = 255 }; // scale decided from the values
            case "double precision": case "float8": return Float;
            case "real": case "float4": return new SqlType("real");
            case "timestamp without time zone": case "timestamp": case "timestamp with time zone": case "timestamptz": return DateTime;
            case "date": return new SqlType("date");
            case "time without time zone": case "time": return new SqlType("time");
            case "bytea": return new SqlType("varbinary", -1);
            case "uuid": return new SqlType("uniqueidentifier");
            case "interval": return NVarChar();
            default: return new SqlType("nvarchar", -2); // length decided from the values
        }
    }
}

public static class Wire
{
    public static readonly Encoding Ansi;
    static Wire()
    {
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        Ansi = Encoding.GetEncoding(1252);
    }
    // SQL_Latin1_General_CP1_CI_AS
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
}

/// <summary>Reads TDS messages (one or more packets) from the client.</summary>
public sealed class TdsStream
{
    readonly NetworkStream s;
    public int PacketSize = 4096;
    public TdsStream(NetworkStream stream) { s = stream; }

    void ReadExact(byte[] buf, int off, int n)
    {
        while (n > 0)
        {
            int r = s.Read(buf, off, n);
            if (r <= 0) throw new EndOfStreamException();
            off += r; n -= r;
        }
    }

    /// <summary>Reads one whole message; returns its type, or -1 at end of stream.</summary>
    public bool ResetRequested; // the first packet of the last message asked for a session reset

    public int ReadMessage(out byte[] data)
    {
        var ms = new MemoryStream();
        int type = -1;
        bool first = true;
        var hdr = new byte[8];
        while (true)
        {
            try { ReadExact(hdr, 0, 8); }
            catch (Exception) { data = null; return -1; }
            type = hdr[0];
            if (first) { ResetRequested = (hdr[1] & 0x08) != 0; first = false; }
            int len = (hdr[2] << 8) | hdr[3];
            var body = new byte[len - 8];
            ReadExact(body, 0, body.Length);
            ms.Write(body);
            if ((hdr[1] & 0x01) != 0) break;
        }
        data = ms.ToArray();
        return type;
    }

    public bool DataAvailable => s.DataAvailable;

    public void WriteMessage(byte type, byte[] payload)
    {
        int max = Math.Max(512, PacketSize) - 8;
        int off = 0;
        byte id = 1;
        var pkt = new byte[max + 8];
        do
        {
            int n = Math.Min(max, payload.Length - off);
            bool last = off + n >= payload.Length;
            pkt[0] = type; pkt[1] = (byte)(last ? 1 : 0);
            pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8);
            // Bytes 4 and 5 of every packet header carry one fixed SPID for all sessions, and the
            // window byte is 0. SQL Server puts the session's own SPID there.
            pkt[4] = 0; pkt[5] = 0x33; pkt[6] = id++; pkt[7] = 0;
            Buffer.BlockCopy(payload, off, pkt, 8, n);
            s.Write(pkt, 0, n + 8);
            off += n;
        } while (off < payload.Length);
        s.Flush();
    }
}

/// <summary>Little-endian reader over a message body.</summary>
public sealed class TdsReader
{
    public readonly byte[] B; public int P;
    public TdsReader(byte[] b, int p = 0) { B = b; P = p; }
    public bool Eof => P >= B.Length;
    public byte U8() => B[P++];
    public ushort U16() { var v = BinaryPrimitives.ReadUInt16LittleEndian(B.AsSpan(P)); P += 2; return v; }
    public int I32() { var v = BinaryPrimitives.ReadInt32LittleEndian(B.AsSpan(P)); P += 4; return v; }
    public uint U32() { var v = BinaryPrimitives.ReadUInt32LittleEndian(B.AsSpan(P)); P += 4; return v; }
    public long I64() { var v = BinaryPrimitives.ReadInt64LittleEndian(B.AsSpan(P)); P += 8; return v; }
    public ulong U64() { var v = BinaryPrimitives.ReadUInt64LittleEndian(B.AsSpan(P)); P += 8; return v; }
    public byte[] Bytes(int n) { var r = B.AsSpan(P, n).ToArray(); P += n; return r; }
    public string UStr(int chars) { var r = Encoding.Unicode.GetString(B, P, chars * 2); P += chars * 2; return r; }
    public string BVarChar() => UStr(U8());
    public string USVarChar() => UStr(U16());

    /// <summary>Reads a TYPE_INFO (parameters, bulk load metadata).</summary>
    public WireType TypeInfo()
    {
        var t = new WireType { Token = U8() };
        switch (t.Token)
        {
            case 0x30: t.Sql = new SqlType("tinyint"); t.Fixed = 1; break;
            case 0x34: t.Sql = new SqlType("smallint"); t.Fixed = 2; break;
            case 0x38: t.Sql = SqlType.Int; t.Fixed = 4; break;
            case 0x7F: t.Sql = SqlType.BigInt; t.Fixed = 8; break;
            case 0x32: t.Sql = SqlType.Bit; t.Fixed = 1; break;
            case 0x3B: t.Sql = new SqlType("real"); t.Fixed = 4; break;
            case 0x3E: t.Sql = SqlType.Float; t.Fixed = 8; break;
            case 0x3C: t.Sql = new SqlType("money"); t.Fixed = 8; break;
            case 0x7A: t.Sql = new SqlType("smallmoney"); t.Fixed = 4; break;
            case 0x3D: t.Sql = SqlType.DateTime; t.Fixed = 8; break;
            case 0x3A: t.Sql = new SqlType("smalldatetime"); t.Fixed = 4; break;
            case 0x1F: t.Sql = SqlType.NVarChar(); t.Fixed = 0; break;
            case 0x26: t.MaxLen = U8(); t.Sql = new SqlType(t.MaxLen switch { 1 => "tinyint", 2 => "smallint", 8 => "bigint", _ => "int" }); break;
            case 0x68: t.MaxLen = U8(); t.Sql = SqlType.Bit; break;
            case 0x6D: t.MaxLen = U8(); t.Sql = t.MaxLen == 4 ? new SqlType("real") : SqlType.Float; break;
            case 0x6E: t.MaxLen = U8(); t.Sql = new SqlType(t.MaxLen == 4 ? "smallmoney" : "money"); break;
            case 0x6F: t.MaxLen = U8(); t.Sql = t.MaxLen == 4 ? new SqlType("smalldatetime") : SqlType.DateTime; break;
            case 0x24: t.MaxLen = U8(); t.Sql = new SqlType("uniqueidentifier"); break;
            case 0x6A: case 0x6C: case 0x37: case 0x3F:
                t.MaxLen = U8(); var p = U8(); var sc = U8(); t.Sql = SqlType.Decimal(p, sc); break;
            case 0x28: t.Sql = new SqlType("date"); break;
            case 0x29: t.ScaleT = U8(); t.Sql = new SqlType("time"); break;
            case 0x2A: t.ScaleT = U8(); t.Sql = new SqlType("datetime2"); break;
            case 0x2B: t.ScaleT = U8(); t.Sql = new SqlType("datetimeoffset"); break;
            case 0xA7: case 0xAF: case 0xE7: case 0xEF:
            {
                t.MaxLen = U16(); t.Coll = Bytes(5);
                bool uni = t.Token is 0xE7 or 0xEF;
                string n = t.Token switch { 0xA7 => "varchar", 0xAF => "char", 0xE7 => "nvarchar", _ => "nchar" };
                t.Sql = new SqlType(n, t.MaxLen == 0xFFFF ? -1 : (uni ? t.MaxLen / 2 : t.MaxLen));
                break;
            }
            case 0xA5: case 0xAD:
                t.MaxLen = U16(); t.Sql = new SqlType(t.Token == 0xA5 ? "varbinary" : "binary", t.MaxLen == 0xFFFF ? -1 : t.MaxLen); break;
            case 0x23: case 0x63: case 0x22:
                t.MaxLen = (int)U32();
                if (t.Token != 0x22) t.Coll = Bytes(5);
                t.Sql = new SqlType(t.Token switch { 0x23 => "text", 0x63 => "ntext", _ => "image" });
                break;
            case 0xF1: // xml
                if (U8() != 0) { BVarChar(); BVarChar(); USVarChar(); }
                t.Sql = new SqlType("ntext"); t.MaxLen = 0xFFFF; break;
            case 0x62: t.MaxLen = (int)U32(); t.Sql = new SqlType("sql_variant"); break;
            default: throw new NotSupportedException($"TDS type 0x{t.Token:X2}");
        }
        return t;
    }

    byte[] Plp()
    {
        ulong total = U64();
        if (total == 0xFFFFFFFFFFFFFFFF) return null;
        var ms = new MemoryStream();
        while (true)
        {
            int n = (int)U32();
            if (n == 0) break;
            ms.Write(B, P, n); P += n;
        }
        return ms.ToArray();
    }

    /// <summary>Reads a value of the given type; returns DBNull for NULL.</summary>
    public object Value(WireType t, bool bulkTextPtr = false)
    {
        switch (t.Token)
        {
            case 0x1F: return DBNull.Value;
            case 0x30: return U8();
            case 0x34: return (short)U16();
            case 0x38: return I32();
            case 0x7F: return I64();
            case 0x32: return U8() != 0;
            case 0x3B: { var v = BitConverter.Int32BitsToSingle(I32()); return v; }
            case 0x3E: return BitConverter.Int64BitsToDouble(I64());
            case 0x3C: return Money(8);
            case 0x7A: return Money(4);
            case 0x3D: return DateTimeV(8);
            case 0x3A: return DateTimeV(4);
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
            {
                int n = U8();
                if (n == 0) return DBNull.Value;
                switch (t.Token)
                {
                    case 0x26: return n switch { 1 => (object)U8(), 2 => (short)U16(), 4 => I32(), _ => I64() };
                    case 0x68: return U8() != 0;
                    case 0x6D: return n == 4 ? BitConverter.Int32BitsToSingle(I32()) : BitConverter.Int64BitsToDouble(I64());
                    case 0x6E: return Money(n);
                    case 0x6F: return DateTimeV(n);
                    default: return new Guid(Bytes(16));
                }
            }
            case 0x6A: case 0x6C: case 0x37: case 0x3F:
            {
                int n = U8();
                if (n == 0) return DBNull.Value;
                byte sign = U8();
                var mag = new byte[16];
                Buffer.BlockCopy(B, P, mag, 0, n - 1); P += n - 1;
                int lo = BitConverter.ToInt32(mag, 0), mid = BitConverter.ToInt32(mag, 4), hi = BitConverter.ToInt32(mag, 8);
                return new decimal(lo, mid, hi, sign == 0, t.Sql.Scale);
            }
            case 0x28:
            {
                int n = U8(); if (n == 0) return DBNull.Value;
                int days = B[P] | (B[P + 1] << 8) | (B[P + 2] << 16); P += 3;
                return new DateTime(1, 1, 1).AddDays(days);
            }
            case 0x29: case 0x2A: case 0x2B:
            {
                int n = U8(); if (n == 0) return DBNull.Value;
                int tl = t.ScaleT <= 2 ? 3 : t.ScaleT <= 4 ? 4 : 5;
                ulong ticks = 0;
                for (int i = 0; i < tl; i++) ticks |= (ulong)B[P + i] << (8 * i);
                P += tl;
                for (int i = t.ScaleT; i < 7; i++) ticks *= 10;
                if (t.Token == 0x29) return new TimeSpan((long)ticks);
                int days = B[P] | (B[P + 1] << 8) | (B[P + 2] << 16); P += 3;
                var dt = new DateTime(1, 1, 1).AddDays(days).AddTicks((long)ticks);
                if (t.Token == 0x2B) { short off = (short)U16(); return new DateTimeOffset(dt.AddMinutes(off), TimeSpan.FromMinutes(off)); }
                return dt;
            }
            case 0xA7: case 0xAF: case 0xE7: case 0xEF: case 0xA5: case 0xAD:
            {
                byte[] raw;
                if (t.MaxLen == 0xFFFF) raw = Plp();
                else { int n = U16(); if (n == 0xFFFF) return DBNull.Value; raw = Bytes(n); }
                if (raw == null) return DBNull.Value;
                if (t.Token is 0xA5 or 0xAD) return raw;
                return t.Token is 0xE7 or 0xEF ? Encoding.Unicode.GetString(raw) : Wire.Ansi.GetString(raw);
            }
            case 0x23: case 0x63: case 0x22: case 0xF1:
            {
                byte[] raw;
                if (t.Token == 0xF1) raw = Plp();
                else if (bulkTextPtr)
                {
                    int tp = U8(); if (tp == 0) return DBNull.Value;
                    P += tp + 8; raw = Bytes(I32());
                }
                else { int n = I32(); if (n == -1) return DBNull.Value; raw = Bytes(n); }
                if (raw == null) return DBNull.Value;
                if (t.Token == 0x22) return raw;
                return t.Token is 0x63 or 0xF1 ? Encoding.Unicode.GetString(raw) : Wire.Ansi.GetString(raw);
            }
            case 0x62:
            {
                int n = I32(); if (n == 0) return DBNull.Value;
                var end = P + n;
                byte bt = U8(); int propLen = U8();
                var inner = new WireType { Token = bt };
                // base type properties then the value without length prefix: decode the common ones
                object v;
                switch (bt)
                {
                    case 0x38: P += propLen; v = I32(); break;
                    case 0xE7: case 0xA7: P += propLen; v = bt == 0xE7 ? Encoding.Unicode.GetString(B, P, end - P) : Wire.Ansi.GetString(B, P, end - P); break;
                    // A sql_variant whose base type is not int, nvarchar or varchar is read as
                    // DBNull, and its value is skipped. SQL Server keeps the value for every base
                    // type.
                    default: v = DBNull.Value; break;
                }
                P = end; return v;
            }
        }
        throw new NotSupportedException($"TDS value type 0x{t.Token:X2}");
    }

    decimal Money(int n)
    {
        long v = n == 4 ? I32() : ((long)I32() << 32) | U32();
        return v / 10000m;
    }

    DateTime DateTimeV(int n)
    {
        if (n == 4) { int d = U16(); int m = U16(); return new DateTime(1900, 1, 1).AddDays(d).AddMinutes(m); }
        int days = I32(); uint t = U32();
        return new DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(t * 10 / 3.0));
    }
}

public sealed class WireType
{
    public byte Token; public int MaxLen; public byte[] Coll; public byte ScaleT; public int Fixed = -1;
    public SqlType Sql;
}

/// <summary>A result column as sent in COLMETADATA.</summary>
public sealed class ResultColumn
{
    public string Name;
    public SqlType Type;
    public bool Identity;
}

/// <summary>Builds the token stream of a response.</summary>
public sealed class TdsWriter
{
    public readonly MemoryStream Ms = new();
    public void U8(int v) => Ms.WriteByte((byte)v);
    public void U16(int v) { Span<byte> b = stackalloc byte[2]; BinaryPrimitives.WriteUInt16LittleEndian(b, (ushort)v); Ms.Write(b); }
    public void I32(int v) { Span<byte> b = stackalloc byte[4]; BinaryPrimitives.WriteInt32LittleEndian(b, v); Ms.Write(b); }
    public void U32(uint v) { Span<byte> b = stackalloc byte[4]; BinaryPrimitives.WriteUInt32LittleEndian(b, v); Ms.Write(b); }
    public void I64(long v) { Span<byte> b = stackalloc byte[8]; BinaryPrimitives.WriteInt64LittleEndian(b, v); Ms.Write(b); }
    public void Bytes(byte[] b) => Ms.Write(b);
    public void BVarChar(string s) { s ??= ""; U8(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void USVarChar(string s) { s ??= ""; U16(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public long Length => Ms.Length;
    public byte[] ToArray() => Ms.ToArray();

    public void EnvChange(byte type, string newV, string oldV)
    {
        var b = new TdsWriter(); b.U8(type); b.BVarChar(newV); b.BVarChar(oldV);
        var a = b.ToArray(); U8(0xE3); U16(a.Length); Bytes(a);
    }
    public void EnvChangeBytes(byte type, byte[] newV, byte[] oldV)
    {
        var b = new TdsWriter(); b.U8(type);
        b.U8(newV?.Length ?? 0); if (newV != null) b.Bytes(newV);
        b.U8(oldV?.Length ?? 0); if (oldV != null) b.Bytes(oldV);
        var a = b.ToArray(); U8(0xE3); U16(a.Length); Bytes(a);
    }

    public void Message(bool error, int number, byte state, byte cls, string msg, string proc = "", int line = 1)
    {
        var b = new TdsWriter();
        // The server name field of every message is one fixed string, and the line number defaults
        // to 1. SQL Server sends its own instance name and the real line.
        b.I32(number); b.U8(state); b.U8(cls); b.USVarChar(msg); b.BVarChar("ZENBEVEL"); b.BVarChar(proc); b.I32(line);
        var a = b.ToArray(); U8(error ? 0xAA : 0xAB); U16(a.Length); Bytes(a);
    }

    public const int DoneMore = 0x1, DoneError = 0x2, DoneCount = 0x10, DoneAttn = 0x20;
    public void Done(byte token, int status, int curCmd, long rows)
    {
        U8(token); U16(status); U16(curCmd); I64(rows);
    }

    public void LoginAck(uint tdsVersion)
    {
        var b = new TdsWriter();
        b.U8(1);
        b.U8((byte)(tdsVersion >> 24)); b.U8((byte)(tdsVersion >> 16)); b.U8((byte)(tdsVersion >> 8)); b.U8((byte)tdsVersion);
        b.BVarChar("Microsoft SQL Server");
        // The program version in every LOGINACK is a fixed set of bytes with major version 14. SQL
        // Server reports its own build here.
        b.U8(14); b.U8(0); b.U8(0x0C); b.U8(0xA8);
        var a = b.ToArray(); U8(0xAD); U16(a.Length); Bytes(a);
    }

    // ---- type info and values of results ----

    /// <summary>Writes TYPE_INFO for a result column or return value.</summary>
    public void TypeInfo(SqlType t)
    {
        switch (t.Name)
        {
            case "tinyint": U8(0x26); U8(1); break;
            case "smallint": U8(0x26); U8(2); break;
            case "int": U8(0x26); U8(4); break;
            case "bigint": U8(0x26); U8(8); break;
            case "bit": U8(0x68); U8(1); break;
            // The maximum length is always 17 bytes, whatever the precision, and Value below
            // always writes 17 bytes to match. SQL Server sends 5, 9, 13 or 17 bytes depending on
            // precision.
            case "decimal": case "numeric": U8(t.Name == "decimal" ? 0x6A : 0x6C); U8(17); U8(t.Precision); U8(t.Scale); break;
            case "money": U8(0x6E); U8(8); break;
            case "smallmoney": U8(0x6E); U8(4); break;
            case "float": U8(0x6D); U8(8); break;
            case "real": U8(0x6D); U8(4); break;
            // smalldatetime is announced and written as an 8-byte datetime, so clients read it as
            // datetime. SQL Server sends smalldatetime with length 4.
            case "datetime": case "smalldatetime": U8(0x6F); U8(8); break;
            case "date": U8(0x28); break;
            // time and datetime2 are always announced with scale 7, which matches the 5 time bytes
            // Value writes. SQL Server announces the column's declared scale.
            case "time": U8(0x29); U8(7); break;
            case "datetime2": U8(0x2A); U8(7); break;
            case "uniqueidentifier": U8(0x24); U8(16); break;
            // image is sent as varbinary(max) in PLP form, and text and ntext are handled the same
            // way below as varchar(max) and nvarchar(max). SQL Server sends these three as their
            // own types with text pointers.
            case "varbinary": case "binary": case "image":
                U8(0xA5); U16(t.Length > 0 && t.Length <= 8000 && t.Name != "image" ? t.Length : 0xFFFF); break;
            case "varchar": case "char": case "text":
                U8(0xA7); U16(t.Length > 0 && t.Length <= 8000 && t.Name != "text" ? t.Length : 0xFFFF); Bytes(Wire.Collation); break;
            default: // nvarchar, nchar, ntext, others
                U8(0xE7); U16(t.Length > 0 && t.Length <= 4000 && t.Name != "ntext" ? t.Length * 2 : 0xFFFF); Bytes(Wire.Collation); break;
        }
    }

    bool IsPlp(SqlType t) => t.Name switch
    {
        "varbinary" or "binary" or "image" => !(t.Length > 0 && t.Length <= 8000 && t.Name != "image"),
        "varchar" or "char" or "text" => !(t.Length > 0 && t.Length <= 8000 && t.Name != "text"),
        "tinyint" or "smallint" or "int" or "bigint" or "bit" or "decimal" or "numeric" or "money" or "smallmoney" or "float" or "real"
            or "datetime" or "smalldatetime" or "date" or "time" or "datetime2" or "uniqueidentifier" => false,
        _ => !(t.Length > 0 && t.Length <= 4000 && t.Name != "ntext")
    };

    public void ColMetadata(IList<ResultColumn> cols)
    {
        U8(0x81); U16(cols.Count);
        foreach (var c in cols)
        {
            U32(0);
            // Every column is flagged nullable with user type 0, whatever its definition. SQL
            // Server reports each column's actual nullability.
            U16(0x01 | 0x08 | (c.Identity ? 0x10 : 0)); // nullable, updatable
            TypeInfo(c.Type);
            BVarChar(c.Name ?? "");
        }
    }

    public void Row(IList<ResultColumn> cols, object[] vals)
    {
        U8(0xD1);
        for (int i = 0; i < cols.Count; i++) Value(cols[i].Type, vals[i]);
    }

    static readonly DateTime Base1900 = new(1900, 1, 1);

    public void Value(SqlType t, object v)
    {
        bool isNull = v == null || v is DBNull;
        if (IsPlp(t))
        {
            if (isNull) { I64(-1); return; }
            byte[] raw = t.IsBinary ? Conv.ToBytes(v) : (t.Name is "varchar" or "char" or "text" ? Wire.Ansi.GetBytes(Conv.ToStr(v)) : Encoding.Unicode.GetBytes(Conv.ToStr(v)));
            I64(raw.Length);
            if (raw.Length > 0) { U32((uint)raw.Length); Bytes(raw); }
            U32(0);
            return;
        }
        switch (t.Name)
        {
            case "tinyint": if (isNull) U8(0); else { U8(1); U8(Convert.ToByte(Conv.Num(v))); } return;
            case "smallint": if (isNull) U8(0); else { U8(2); U16((ushort)Convert.ToInt16(Conv.Num(v))); } return;
            case "int": if (isNull) U8(0); else { U8(4); I32(Convert.ToInt32(Conv.Num(v))); } return;
            case "bigint": if (isNull) U8(0); else { U8(8); I64(Convert.ToInt64(Conv.Num(v))); } return;
            case "bit": if (isNull) U8(0); else { U8(1); U8(Conv.ToBool(v) ? 1 : 0); } return;
            case "decimal": case "numeric":
            {
                if (isNull) { U8(0); return; }
                decimal d = Convert.ToDecimal(Conv.Num(v));
                d = Math.Round(d, t.Scale, MidpointRounding.AwayFromZero);
                var bits = decimal.GetBits(d);
                int curScale = (bits[3] >> 16) & 0xFF;
                System.Numerics.BigInteger mag = new System.Numerics.BigInteger((uint)bits[0]) | (new System.Numerics.BigInteger((uint)bits[1]) << 32) | (new System.Numerics.BigInteger((uint)bits[2]) << 64);
                for (int i = curScale; i < t.Scale; i++) mag *= 10;
                U8(17); U8(d < 0 ? 0 : 1);
                var mb = mag.ToByteArray(isUnsigned: true, isBigEndian: false);
                var full = new byte[16]; Array.Copy(mb, full, Math.Min(16, mb.Length));
                Bytes(full);
                return;
            }
            case "money": case "smallmoney":
            {
                if (isNull) { U8(0); return; }
                long m = (long)Math.Round(Convert.ToDecimal(Conv.Num(v)) * 10000m, MidpointRounding.AwayFromZero);
                // The casts keep only the low 32 bits, so a smallmoney value outside its range
                // wraps around. For example, 300000 becomes 3000000000 ten-thousandths and is
                // written as a negative int, where SQL Server raises an arithmetic overflow error.
                if (t.Name == "smallmoney") { U8(4); I32((int)m); }
                else { U8(8); I32((int)(m >> 32)); U32((uint)m); }
                return;
            }
            case "float": if (isNull) U8(0); else { U8(8); I64(BitConverter.DoubleToInt64Bits(Convert.ToDouble(Conv.Num(v)))); } return;
            case "real": if (isNull) U8(0); else { U8(4); I32(BitConverter.SingleToInt32Bits(Convert.ToSingle(Conv.Num(v)))); } return;
            case "datetime": case "smalldatetime":
            {
                if (isNull) { U8(0); return; }
                var dt = Conv.ToDate(v);
                int days = (int)Math.Floor((dt.Date - Base1900).TotalDays);
                long ticks300 = (long)Math.Round((dt - dt.Date).Ticks / (TimeSpan.TicksPerSecond / 300.0));
                if (ticks300 >= 300L * 86400) { ticks300 = 0; days++; }
                U8(8); I32(days); U32((uint)ticks300);
                return;
            }
            case "date":
            {
                if (isNull) { U8(0); return; }
                int days = (int)(Conv.ToDate(v).Date - DateTime.MinValue).TotalDays;
                U8(3); U8(days); U8(days >> 8); U8(days >> 16);
                return;
            }
            case "time":
            {
                if (isNull) { U8(0); return; }
                long ticks = v is TimeSpan ts ? ts.Ticks : v is TimeOnly to ? to.Ticks : Conv.ToDate(v).TimeOfDay.Ticks;
                U8(5); for (int i = 0; i < 5; i++) U8((int)(ticks >> (8 * i)));
                return;
            }
            case "datetime2":
            {
                if (isNull) { U8(0); return; }
                var dt = Conv.ToDate(v);
                long ticks = dt.TimeOfDay.Ticks; int days = (int)(dt.Date - DateTime.MinValue).TotalDays;
                U8(8); for (int i = 0; i < 5; i++) U8((int)(ticks >> (8 * i)));
                U8(days); U8(days >> 8); U8(days >> 16);
                return;
            }
            case "uniqueidentifier":
                if (isNull) U8(0); else { U8(16); Bytes(v is Guid g ? g.ToByteArray() : Guid.Parse(Conv.ToStr(v)).ToByteArray()); }
                return;
            case "varbinary": case "binary":
            {
                if (isNull) { U16(0xFFFF); return; }
                var raw = Conv.ToBytes(v); U16(raw.Length); Bytes(raw); return;
            }
            case "varchar": case "char":
            {
                if (isNull) { U16(0xFFFF); return; }
                var raw = Wire.Ansi.GetBytes(Conv.ToStr(v)); U16(raw.Length); Bytes(raw); return;
            }
            default:
            {
                if (isNull) { U16(0xFFFF); return; }
                var raw = Encoding.Unicode.GetBytes(Conv.ToStr(v)); U16(raw.Length); Bytes(raw); return;
            }
        }
    }
}

/// <summary>Value conversions as SQL Server does them between its types.</summary>
public static class Conv
{
    public static object Num(object v) => v switch
    {
        bool b => b ? 1 : 0,
        string s => string.IsNullOrWhiteSpace(s) ? 0m : decimal.Parse(s.Trim(), System.Globalization.CultureInfo.InvariantCulture),
        _ => v
    };
    public static bool ToBool(object v) => v switch
    {
        bool b => b,
        string s => s.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) || (decimal.TryParse(s, out var d) && d != 0),
        _ => Convert.ToDecimal(v) != 0
    };
    public static string ToStr(object v) => v switch
    {
        string s => s,
        DateTime d => d.ToString("MMM d yyyy h:mmtt", System.Globalization.CultureInfo.InvariantCulture),
        bool b => b ? "1" : "0",
        byte[] b => Encoding.Unicode.GetString(b),
        IFormattable f => f.ToString(null, System.Globalization.CultureInfo.InvariantCulture),
        _ => v.ToString()
    };
    public static byte[] ToBytes(object v) => v switch
    {
        byte[] b => b,
        string s => Encoding.Unicode.GetBytes(s),
        Guid g => g.ToByteArray(),
        _ => Encoding.UTF8.GetBytes(v.ToString())
    };
    public static DateTime ToDate(object v) => v switch
    {
        DateTime d => d,
        DateOnly d => d.ToDateTime(TimeOnly.MinValue),
        DateTimeOffset o => o.LocalDateTime,
        string s => TsqlDates.Parse(s) ?? throw new FormatException("Conversion failed when converting date and/or time from character string."),
        _ => Convert.ToDateTime(v)
    };
}
