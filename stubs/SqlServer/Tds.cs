// Stand-in for Microsoft SQL Server: TDS 7.4 packets, tokens and the wire form of data types.
using System.Buffers.Binary;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn;

/// <summary>A column of a result set as sent in COLMETADATA.</summary>
public sealed class Col
{
    public string Name; public SqlType Type; public bool Nullable = true, Identity, Key, Hidden;
    public string BaseTable, BaseColumn;
}

/// <summary>A value received in an RPC parameter.</summary>
public sealed class RpcParam
{
    public string Name; public bool Output, DefaultValue; public SqlType Type; public object Value;
}

public static class Tds
{
    public const byte Collation0 = 0x09, Collation1 = 0x04, Collation2 = 0xD0, Collation3 = 0x00, Collation4 = 0x34;
    /// <summary>
    /// Every string column, return value and parameter type is tagged with this one fixed
    /// collation. SQL Server sends the collation of each column or expression.
    /// </summary>
    public static readonly byte[] CollationBytes = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    public static Encoding Ansi;

    public const ushort DONE_FINAL = 0, DONE_MORE = 1, DONE_ERROR = 2, DONE_INXACT = 4, DONE_COUNT = 0x10, DONE_ATTN = 0x20;
    public const ushort CMD_SELECT = 0xC1, CMD_INSERT = 0xC3, CMD_DELETE = 0xC4, CMD_UPDATE = 0xC5, CMD_EXEC = 0xE0;

    /// <summary>Reads one whole message: type, status of the first packet, payload. Null at end of stream.</summary>
    public static (byte type, byte status, byte[] data)? ReadMessage(Stream s)
    {
        var ms = new MemoryStream(); byte type = 0, firstStatus = 0; bool first = true;
        var hdr = new byte[8];
        while (true)
        {
            if (!ReadExact(s, hdr, 8)) return null;
            int len = BinaryPrimitives.ReadUInt16BigEndian(hdr.AsSpan(2));
            if (first) { type = hdr[0]; firstStatus = hdr[1]; first = false; }
            var body = new byte[Math.Max(0, len - 8)];
            if (!ReadExact(s, body, body.Length)) return null;
            ms.Write(body);
            if ((hdr[1] & 0x01) != 0) break;
        }
        return (type, firstStatus, ms.ToArray());
    }

    static bool ReadExact(Stream s, byte[] b, int n)
    {
        int o = 0;
        while (o < n) { int r = s.Read(b, o, n - o); if (r <= 0) return false; o += r; }
        return true;
    }

    public static void WriteMessage(Stream s, byte type, byte[] data, int packetSize)
    {
        int max = Math.Max(512, packetSize) - 8, off = 0; byte id = 1;
        do
        {
            int n = Math.Min(max, data.Length - off);
            var pk = new byte[n + 8];
            pk[0] = type; pk[1] = (byte)(off + n >= data.Length ? 1 : 0);
            BinaryPrimitives.WriteUInt16BigEndian(pk.AsSpan(2), (ushort)(n + 8));
            // Bytes 4 and 5 of each packet header stay zero here. SQL Server fills them with the
            // session's SPID.
            pk[6] = id++;
            Buffer.BlockCopy(data, off, pk, 8, n);
            s.Write(pk, 0, pk.Length);
            off += n;
        } while (off < data.Length);
        s.Flush();
    }
}

/// <summary>Builds a response message out of tokens.</summary>
public sealed class TokenWriter
{
    public readonly MemoryStream M = new();
    public void B(byte v) => M.WriteByte(v);
    public void U16(int v) { Span<byte> b = stackalloc byte[2]; BinaryPrimitives.WriteUInt16LittleEndian(b, (ushort)v); M.Write(b); }
    public void I32(int v) { Span<byte> b = stackalloc byte[4]; BinaryPrimitives.WriteInt32LittleEndian(b, v); M.Write(b); }
    public void U32(uint v) { Span<byte> b = stackalloc byte[4]; BinaryPrimitives.WriteUInt32LittleEndian(b, v); M.Write(b); }
    public void I64(long v) { Span<byte> b = stackalloc byte[8]; BinaryPrimitives.WriteInt64LittleEndian(b, v); M.Write(b); }
    public void Bytes(byte[] b) => M.Write(b, 0, b.Length);
    public void BVar(string s) { s ??= ""; if (s.Length > 255) s = s.Substring(0, 255); B((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void USVar(string s) { s ??= ""; U16(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public long Length => M.Length;
    public byte[] ToArray() => M.ToArray();
    public void Clear() => M.SetLength(0);

    // ---- tokens ----
    public void EnvChange(byte type, string nv, string ov)
    {
        var a = Encoding.Unicode.GetBytes(nv ?? ""); var b = Encoding.Unicode.GetBytes(ov ?? "");
        B(0xE3); U16(1 + 1 + a.Length + 1 + b.Length); B(type);
        B((byte)(nv ?? "").Length); Bytes(a); B((byte)(ov ?? "").Length); Bytes(b);
    }
    public void EnvChangeBin(byte type, byte[] nv, byte[] ov)
    {
        nv ??= Array.Empty<byte>(); ov ??= Array.Empty<byte>();
        B(0xE3); U16(1 + 1 + nv.Length + 1 + ov.Length); B(type);
        B((byte)nv.Length); Bytes(nv); B((byte)ov.Length); Bytes(ov);
    }
    public void LoginAck(string prog, byte major, byte minor, ushort build)
    {
        var p = Encoding.Unicode.GetBytes(prog);
        B(0xAD); U16(1 + 4 + 1 + p.Length + 4);
        B(1); B(0x74); B(0x00); B(0x00); B(0x04);
        B((byte)prog.Length); Bytes(p);
        B(major); B(minor); B((byte)(build >> 8)); B((byte)(build & 0xFF));
    }
    public void Done(byte token, ushort status, ushort curCmd, long count)
    { B(token); U16(status); U16(curCmd); I64(count); }
    public void Message(bool error, int number, byte state, byte cls, string msg, string server, string proc, int line)
    {
        msg ??= ""; if (msg.Length > 4000) msg = msg.Substring(0, 4000);
        int len = 4 + 1 + 1 + 2 + msg.Length * 2 + 1 + Math.Min(255, (server ?? "").Length) * 2 + 1 + Math.Min(255, (proc ?? "").Length) * 2 + 4;
        B(error ? (byte)0xAA : (byte)0xAB); U16(len); I32(number); B(state); B(cls); USVar(msg); BVar(server); BVar(proc); I32(line);
    }
    public void ReturnStatus(int v) { B(0x79); I32(v); }

    public void ColMetadata(IList<Col> cols)
    {
        B(0x81); U16(cols.Count);
        foreach (var c in cols)
        {
            U32(0);
            int flags = (c.Nullable ? 1 : 0) | (c.BaseTable != null && !c.Identity ? 0x08 : 0) | (c.Identity ? 0x10 : 0)
;
            U16(flags);
            if (Fixed(c) is byte fx) B(fx); else TypeInfo(c.Type);
            BVar(c.Name);
        }
    }

    /// <summary>TABNAME and COLINFO tokens (browse mode, for CommandBehavior.KeyInfo).</summary>
    public void BrowseInfo(IList<Col> cols)
    {
        var tables = cols.Where(c => c.BaseTable != null).Select(c => c.BaseTable).Distinct(StringComparer.OrdinalIgnoreCase).ToList();
        var tn = new TokenWriter();
        foreach (var t in tables) { tn.B(2); tn.USVar("dbo"); tn.USVar(t); }
        B(0xA4); U16((int)tn.Length); Bytes(tn.ToArray());
        var ci = new TokenWriter();
        for (int i = 0; i < cols.Count; i++)
        {
            var c = cols[i];
            int ti = c.BaseTable == null ? 0 : tables.FindIndex(t => t.Equals(c.BaseTable, StringComparison.OrdinalIgnoreCase)) + 1;
            bool diff = c.BaseColumn != null && !c.BaseColumn.Equals(c.Name, StringComparison.Ordinal);
            ci.B((byte)(i + 1)); ci.B((byte)ti);
            ci.B((byte)((ti == 0 ? 0x04 : 0) | (c.Key ? 0x08 : 0) | (c.Hidden ? 0x10 : 0) | (diff ? 0x20 : 0)));
            if (diff) ci.BVar(c.BaseColumn);
        }
        B(0xA5); U16((int)ci.Length); Bytes(ci.ToArray());
    }

    /// <summary>Fixed-length type code for a NOT NULL column (as SQL Server sends them), else null.</summary>
    public static byte? Fixed(Col c) => c.Nullable ? null : c.Type.Kind switch
    {
        TK.Int => 0x38, TK.BigInt => 0x7F, TK.SmallInt => 0x34, TK.TinyInt => 0x30, TK.Bit => 0x32, TK.Float => 0x3E, TK.Real => 0x3B,
        TK.DateTime or TK.SmallDateTime or TK.Date or TK.DateTime2 => 0x3D, _ => null
    };

    public void Row(IList<Col> cols, object[] netValues)
    {
        B(0xD1);
        for (int i = 0; i < cols.Count; i++)
        {
            if (Fixed(cols[i]) != null)
            {
                // same bytes as the nullable form without the length prefix
                var t = new TokenWriter(); t.Value(cols[i].Type, netValues[i]);
                var b = t.ToArray(); M.Write(b, 1, b.Length - 1);
            }
            else Value(cols[i].Type, netValues[i]);
        }
    }

    public void ReturnValue(int ordinal, string name, SqlType t, object netValue)
    {
        B(0xAC); U16(ordinal); BVar(name.StartsWith("@") ? name : "@" + name); B(1); U32(0); U16(1);
        TypeInfo(t); Value(t, netValue);
    }

    // ---- data types on the wire ----
    static bool IsMax(SqlType t) => t.IsString ? (t.Length < 0 || t.Length > 4000) : t.IsBinary && (t.Length < 0 || t.Length > 8000);

    static byte DecLen(byte prec) => prec <= 9 ? (byte)5 : prec <= 19 ? (byte)9 : prec <= 28 ? (byte)13 : (byte)17;

    public void TypeInfo(SqlType t)
    {
        switch (t.Kind)
        {
            case TK.Int: B(0x26); B(4); break;
            case TK.BigInt: B(0x26); B(8); break;
            case TK.SmallInt: B(0x26); B(2); break;
            case TK.TinyInt: B(0x26); B(1); break;
            case TK.Bit: B(0x68); B(1); break;
            case TK.Float: B(0x6D); B(8); break;
            case TK.Real: B(0x6D); B(4); break;
            // Money goes out as DECIMALN (0x6A) here. SQL Server describes money and smallmoney as
            // MONEYN (0x6E), with a scaled integer as the value.
            case TK.Decimal: case TK.Money:
                { byte p = Math.Max((byte)1, t.Precision == 0 ? (byte)18 : t.Precision); B(0x6A); B(DecLen(p)); B(p); B(t.Scale); break; }
            // Date and datetime2 go out as 8-byte datetime, so they lose any fraction finer than
            // 1/300 second. SQL Server sends them as DATEN (0x28) and DATETIME2N (0x2A), and sends
            // smalldatetime in its 4-byte form.
            case TK.DateTime: case TK.SmallDateTime: case TK.Date: case TK.DateTime2: B(0x6F); B(8); break;
            case TK.Guid: B(0x24); B(16); break;
            // Binary and image are both described as BIGVARBINARY (0xA5). SQL Server sends binary
            // as BIGBINARY (0xAD) and image as IMAGE (0x22).
            case TK.Binary: case TK.VarBinary: case TK.Image:
                B(0xA5); U16(IsMax(t) ? 0xFFFF : Math.Max(1, t.Length)); break;
            // Every other kind, including varchar, char, text, ntext and time, is described as
            // NVARCHAR (0xE7), or as nvarchar(max) when long, and its value is sent as UTF-16. SQL
            // Server uses BIGVARCHR (0xA7), BIGCHAR, TEXT, NTEXT or TIMEN for those types.
            default:
                B(0xE7); U16(IsMax(t) ? 0xFFFF : Math.Max(1, t.Length) * 2); Bytes(Tds.CollationBytes); break;
        }
    }

    public void Value(SqlType t, object v)
    {
        switch (t.Kind)
        {
            case TK.Int: if (v == null) B(0); else { B(4); I32(Convert.ToInt32(v)); } break;
            case TK.BigInt: if (v == null) B(0); else { B(8); I64(Convert.ToInt64(v)); } break;
            case TK.SmallInt: if (v == null) B(0); else { B(2); U16((ushort)Convert.ToInt16(v)); } break;
            case TK.TinyInt: if (v == null) B(0); else { B(1); B(Convert.ToByte(v)); } break;
            case TK.Bit: if (v == null) B(0); else { B(1); B((bool)v ? (byte)1 : (byte)0); } break;
            case TK.Float: if (v == null) B(0); else { B(8); I64(BitConverter.DoubleToInt64Bits(Convert.ToDouble(v))); } break;
            case TK.Real: if (v == null) B(0); else { B(4); I32(BitConverter.SingleToInt32Bits(Convert.ToSingle(v))); } break;
            case TK.Decimal: case TK.Money:
                {
                    if (v == null) { B(0); break; }
                    byte p = t.Precision == 0 ? (byte)18 : t.Precision; int n = DecLen(p) - 1;
                    decimal d = Math.Round(Convert.ToDecimal(v), t.Scale, MidpointRounding.AwayFromZero);
                    var big = new BigInteger(Math.Abs(d) * (decimal)Math.Pow(10, t.Scale));
                    var mag = big.ToByteArray(isUnsigned: true, isBigEndian: false);
                    if (mag.Length > n) throw new TsqlError(8115, $"Arithmetic overflow error converting numeric to data type numeric.");
                    B((byte)(n + 1)); B(d < 0 ? (byte)0 : (byte)1);
                    Bytes(mag); for (int i = mag.Length; i < n; i++) B(0);
                    break;
                }
            case TK.DateTime: case TK.SmallDateTime: case TK.Date: case TK.DateTime2:
                {
                    if (v == null) { B(0); break; }
                    var d = (DateTime)v; var b = new DateTime(1900, 1, 1);
                    int days = (int)Math.Floor((d.Date - b).TotalDays);
                    long ticks = (long)Math.Round(d.TimeOfDay.Ticks / (TimeSpan.TicksPerMillisecond * 10.0 / 3.0));
                    if (ticks >= 25920000) { days++; ticks = 0; }
                    B(8); I32(days); U32((uint)ticks); break;
                }
            case TK.Guid: if (v == null) B(0); else { B(16); Bytes(((Guid)v).ToByteArray()); } break;
            case TK.Binary: case TK.VarBinary: case TK.Image:
                {
                    var b = (byte[])v;
                    if (IsMax(t)) Plp(b);
                    else if (b == null) U16(0xFFFF);
                    else { U16(b.Length); Bytes(b); }
                    break;
                }
            default:
                {
                    var b = v == null ? null : Encoding.Unicode.GetBytes(v as string ?? Conv.Text(v));
                    if (IsMax(t)) Plp(b);
                    else if (b == null) U16(0xFFFF);
                    else { U16(b.Length); Bytes(b); }
                    break;
                }
        }
    }

    void Plp(byte[] b)
    {
        if (b == null) { I64(-1); return; }
        I64(b.Length);
        if (b.Length > 0) { I32(b.Length); Bytes(b); }
        I32(0);
    }
}

/// <summary>Reads fields of a request payload.</summary>
public sealed class PayloadReader
{
    public readonly byte[] D; public int P;
    public PayloadReader(byte[] d, int p = 0) { D = d; P = p; }
    public bool More => P < D.Length;
    public byte B() => D[P++];
    public ushort U16() { var v = BinaryPrimitives.ReadUInt16LittleEndian(D.AsSpan(P)); P += 2; return v; }
    public int I32() { var v = BinaryPrimitives.ReadInt32LittleEndian(D.AsSpan(P)); P += 4; return v; }
    public uint U32() { var v = BinaryPrimitives.ReadUInt32LittleEndian(D.AsSpan(P)); P += 4; return v; }
    public long I64() { var v = BinaryPrimitives.ReadInt64LittleEndian(D.AsSpan(P)); P += 8; return v; }
    public byte[] Bytes(int n) { var b = D.AsSpan(P, n).ToArray(); P += n; return b; }
    public string Uni(int chars) { var s = Encoding.Unicode.GetString(D, P, chars * 2); P += chars * 2; return s; }
    public string BVar() => Uni(B());
    public string USVar() => Uni(U16());

    /// <summary>Skips ALL_HEADERS; returns the transaction descriptor found there.</summary>
    public long AllHeaders()
    {
        int start = P; int total = I32(); long desc = 0;
        while (P < start + total)
        {
            int hl = I32(); ushort ht = U16();
            if (ht == 2) { desc = I64(); P = P - 8 + (hl - 6); }
            else P += hl - 6;
        }
        P = start + total;
        return desc;
    }

    /// <summary>Reads TYPE_INFO and value of one RPC parameter.</summary>
    public (SqlType, object) TypedValue()
    {
        byte tt = B();
        switch (tt)
        {
            case 0x30: return (new SqlType(TK.TinyInt), (long)B());
            case 0x32: return (SqlType.Bit, B() != 0);
            case 0x34: return (new SqlType(TK.SmallInt), (long)(short)U16());
            case 0x38: return (SqlType.Int, (long)I32());
            case 0x7F: return (SqlType.BigInt, I64());
            case 0x3B: return (new SqlType(TK.Real), (double)BitConverter.Int32BitsToSingle(I32()));
            case 0x3E: return (SqlType.Float, BitConverter.Int64BitsToDouble(I64()));
            case 0x3D: return (SqlType.DateTime, DateTimeValue(8));
            case 0x3A: return (new SqlType(TK.SmallDateTime), DateTimeValue(4));
            case 0x3C: return (new SqlType(TK.Money, 0, 19, 4), MoneyValue(8));
            case 0x7A: return (new SqlType(TK.Money, 0, 10, 4), MoneyValue(4));
            case 0x26: { B(); int n = B(); return n switch { 0 => (SqlType.Int, null), 1 => (new SqlType(TK.TinyInt), (long)B()), 2 => (new SqlType(TK.SmallInt), (long)(short)U16()), 4 => (SqlType.Int, (long)I32()), _ => (SqlType.BigInt, I64()) }; }
            case 0x68: { B(); int n = B(); return (SqlType.Bit, n == 0 ? null : B() != 0); }
            case 0x6D: { int ml = B(); int n = B(); return (ml == 4 ? new SqlType(TK.Real) : SqlType.Float, n == 0 ? null : n == 4 ? (double)BitConverter.Int32BitsToSingle(I32()) : BitConverter.Int64BitsToDouble(I64())); }
            case 0x6E: { B(); int n = B(); return (new SqlType(TK.Money, 0, 19, 4), n == 0 ? null : MoneyValue(n)); }
            case 0x6F: { int ml = B(); int n = B(); return (ml == 4 ? new SqlType(TK.SmallDateTime) : SqlType.DateTime, n == 0 ? null : DateTimeValue(n)); }
            case 0x24: { B(); int n = B(); return (SqlType.Guid, n == 0 ? null : new Guid(Bytes(16))); }
            case 0x6A: case 0x6C:
                {
                    B(); byte prec = B(), scale = B(); int n = B();
                    var t = new SqlType(TK.Decimal, 0, prec, scale);
                    if (n == 0) return (t, null);
                    bool pos = B() == 1; var mag = new BigInteger(Bytes(n - 1), isUnsigned: true, isBigEndian: false);
                    decimal d = (decimal)mag / (decimal)Math.Pow(10, scale);
                    return (t, pos ? d : -d);
                }
            case 0x28: { int n = B(); return (new SqlType(TK.Date), n == 0 ? null : new DateTime(1, 1, 1).AddDays(Int24())); }
            case 0x29: case 0x2A: case 0x2B:
                {
                    byte scale = B(); int n = B();
                    var t = tt == 0x29 ? new SqlType(TK.Time) : new SqlType(TK.DateTime2);
                    if (n == 0) return (t, null);
                    int tl = n - (tt == 0x29 ? 0 : 3) - (tt == 0x2B ? 2 : 0);
                    long tv = 0; var tb = Bytes(tl); for (int i = tl - 1; i >= 0; i--) tv = (tv << 8) | tb[i];
                    var ts = TimeSpan.FromTicks(tv * (long)Math.Pow(10, 7 - scale));
                    if (tt == 0x29) return (t, new DateTime(1900, 1, 1) + ts);
                    var d = new DateTime(1, 1, 1).AddDays(Int24()) + ts;
                    // The wire value of a datetimeoffset is in UTC, so adding the offset gives
                    // local time, and the offset is then dropped as the type becomes datetime2.
                    // SQL Server keeps the offset as part of the value.
                    if (tt == 0x2B) { short off = (short)U16(); d = d.AddMinutes(off); }
                    return (t, d);
                }
            case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                {
                    int ml = U16(); Bytes(5);
                    bool uni = tt is 0xE7 or 0xEF;
                    var t = new SqlType(tt switch { 0xA7 => TK.VarChar, 0xAF => TK.Char, 0xE7 => TK.NVarChar, _ => TK.NChar }, ml == 0xFFFF ? -1 : uni ? ml / 2 : ml);
                    byte[] b = ml == 0xFFFF ? PlpValue() : ShortLenValue();
                    return (t, b == null ? null : uni ? Encoding.Unicode.GetString(b) : Tds.Ansi.GetString(b));
                }
            case 0xA5: case 0xAD:
                {
                    int ml = U16();
                    var t = new SqlType(tt == 0xA5 ? TK.VarBinary : TK.Binary, ml == 0xFFFF ? -1 : ml);
                    return (t, ml == 0xFFFF ? PlpValue() : ShortLenValue());
                }
            case 0x23: case 0x63: case 0x22:
                {
                    I32(); if (tt != 0x22) Bytes(5);
                    int n = I32();
                    var t = new SqlType(tt == 0x23 ? TK.Text : tt == 0x63 ? TK.NText : TK.Image, -1);
                    if (n == -1) return (t, null);
                    var b = Bytes(n);
                    return (t, tt == 0x22 ? b : tt == 0x63 ? Encoding.Unicode.GetString(b) : Tds.Ansi.GetString(b));
                }
        }
        // Type codes not handled above, such as xml, sql_variant, CLR user-defined types and
        // table-valued parameters, raise error 8009 here. SQL Server accepts these as RPC
        // parameters.
        throw new TsqlError(8009, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x{tt:X2} is not supported.");
    }

    int Int24() { int v = D[P] | D[P + 1] << 8 | D[P + 2] << 16; P += 3; return v; }
    byte[] ShortLenValue() { int n = U16(); return n == 0xFFFF ? null : Bytes(n); }
    byte[] PlpValue()
    {
        ulong total = (ulong)I64();
        if (total == 0xFFFFFFFFFFFFFFFF) return null;
        var ms = new MemoryStream();
        while (true) { int n = I32(); if (n == 0) break; ms.Write(D, P, n); P += n; }
        return ms.ToArray();
    }
    DateTime DateTimeValue(int n)
    {
        var b = new DateTime(1900, 1, 1);
        if (n == 4) { int days = U16(); int mins = U16(); return b.AddDays(days).AddMinutes(mins); }
        int d = I32(); uint ticks = U32();
        return b.AddDays(d).AddTicks((long)Math.Round(ticks * (TimeSpan.TicksPerMillisecond * 10.0 / 3.0)));
    }
    decimal MoneyValue(int n)
    {
        long v = n == 4 ? I32() : ((long)I32() << 32) | U32();
        return v / 10000m;
    }
}
