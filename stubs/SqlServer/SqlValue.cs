// Stand-in for Microsoft SQL Server: T-SQL data types, value conversions and the SQL functions registered in SQLite.
using System.Globalization;
using System.Numerics;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

/// <summary>
/// Maps T-SQL type declarations onto SqlType, whether given as text or as ScriptDom references;
/// text is parsed by a regex and cached per exact string. It converts values between .NET values,
/// those types and the SQLite storage forms long, double, string and byte[]. The same converters
/// back a table of T-SQL functions, which Register adds to a SQLite connection under tsql_ names,
/// marking getdate, getutcdate, newid and rand as non-deterministic. A TsqlError raised inside one
/// of those functions reaches SQLite as a SqliteException whose message starts with TSQLERR, the
/// error number and a bar.
/// </summary>
public enum TK { Int, BigInt, SmallInt, TinyInt, Bit, Float, Real, Decimal, Money, Char, VarChar, NChar, NVarChar, Text, NText, DateTime, SmallDateTime, Date, Time, DateTime2, Guid, Binary, VarBinary, Image, Variant }

/// <summary>A T-SQL data type: kind, length (-1 = max), precision and scale.</summary>
public sealed class SqlType
{
    public TK Kind; public int Length; public byte Precision, Scale;
    public SqlType(TK k, int len = 0, byte p = 0, byte s = 0) { Kind = k; Length = len; Precision = p; Scale = s; }

    public bool IsString => Kind is TK.Char or TK.VarChar or TK.NChar or TK.NVarChar or TK.Text or TK.NText;
    public bool IsBinary => Kind is TK.Binary or TK.VarBinary or TK.Image;
    public bool IsInteger => Kind is TK.Int or TK.BigInt or TK.SmallInt or TK.TinyInt;
    public bool IsDate => Kind is TK.DateTime or TK.SmallDateTime or TK.Date or TK.DateTime2 or TK.Time;
    public bool IsNumeric => IsInteger || Kind is TK.Bit or TK.Float or TK.Real or TK.Decimal or TK.Money;

    /// <summary>The type as declared in SQLite (max lengths as -1, which SQLite accepts).</summary>
    public string Decl => ToString().Replace("(max)", "(-1)");

    public override string ToString()
    {
        string n = Kind switch { TK.Guid => "uniqueidentifier", TK.Variant => "sql_variant", _ => Kind.ToString().ToLowerInvariant() };
        if (Kind is TK.Char or TK.VarChar or TK.NChar or TK.NVarChar or TK.Binary or TK.VarBinary)
            return n + "(" + (Length < 0 ? "max" : Length.ToString()) + ")";
        if (Kind == TK.Decimal) return n + "(" + Precision + "," + Scale + ")";
        return n;
    }

    public static readonly SqlType Int = new(TK.Int), BigInt = new(TK.BigInt), Bit = new(TK.Bit), Float = new(TK.Float),
        DateTime = new(TK.DateTime), Guid = new(TK.Guid), NVarCharMax = new(TK.NVarChar, -1), SysName = new(TK.NVarChar, 128),
        Numeric38 = new(TK.Decimal, 0, 38, 0), VarBinaryMax = new(TK.VarBinary, -1);

    static readonly Dictionary<string, SqlType> cache = new(StringComparer.OrdinalIgnoreCase);
    static readonly Regex rx = new(@"^\s*(?:\[?dbo\]?\.)?\[?([a-z_0-9 ]+?)\]?\s*(?:\(\s*(max|-1|\d+)\s*(?:,\s*(\d+)\s*)?\))?\s*$", RegexOptions.IgnoreCase);

    /// <summary>Parses a declared type such as "varchar(50)"; null when it is not a T-SQL type.</summary>
    public static SqlType Parse(string decl)
    {
        if (string.IsNullOrWhiteSpace(decl)) return null;
        lock (cache) if (cache.TryGetValue(decl, out var c)) return c;
        var m = rx.Match(decl);
        SqlType t = null;
        if (m.Success)
        {
            string a = m.Groups[2].Value, b = m.Groups[3].Value;
            int len = a == "" ? 0 : a.Equals("max", StringComparison.OrdinalIgnoreCase) ? -1 : int.Parse(a, CultureInfo.InvariantCulture);
            t = FromName(m.Groups[1].Value.Trim(), a == "" ? (int?)null : len, b == "" ? (int?)null : int.Parse(b));
        }
        lock (cache) cache[decl] = t;
        return t;
    }

    public static SqlType FromName(string name, int? p1, int? p2)
    {
        switch (name.ToLowerInvariant())
        {
            case "int": case "integer": return Int;
            case "bigint": return BigInt;
            case "smallint": return new(TK.SmallInt);
            case "tinyint": return new(TK.TinyInt);
            case "bit": return Bit;
            case "float": return p1 is > 0 and <= 24 ? new(TK.Real) : Float;
            case "real": return new(TK.Real);
            case "double precision": return Float;
            case "decimal": case "numeric": case "dec":
                return new(TK.Decimal, 0, (byte)(p1 ?? 18), (byte)(p2 ?? 0));
            case "money": return new(TK.Money, 0, 19, 4);
            case "smallmoney": return new(TK.Money, 0, 10, 4);
            case "char": case "character": return new(TK.Char, p1 ?? 1);
            case "varchar": case "character varying": return new(TK.VarChar, p1 ?? 1);
            case "nchar": case "national character": return new(TK.NChar, p1 ?? 1);
            case "nvarchar": case "sysname": case "national character varying": return new(TK.NVarChar, name.Equals("sysname", StringComparison.OrdinalIgnoreCase) ? 128 : p1 ?? 1);
            case "text": return new(TK.Text, -1);
            // xml is read as ntext here, unlike SQL Server, where xml is a type of its own that
            // only accepts well-formed XML.
            case "ntext": case "xml": return new(TK.NText, -1);
            case "datetime": return DateTime;
            case "smalldatetime": return new(TK.SmallDateTime);
            case "date": return new(TK.Date);
            case "time": return new(TK.Time);
            // datetimeoffset is read as datetime2 here, and TryDate keeps only the clock time of a
            // DateTimeOffset, so the offset is dropped; SQL Server stores the offset with the
            // value.
            case "datetime2": case "datetimeoffset": return new(TK.DateTime2);
            case "uniqueidentifier": return Guid;
            case "binary": return new(TK.Binary, p1 ?? 1);
            case "varbinary": return new(TK.VarBinary, p1 ?? 1);
            case "image": return new(TK.Image, -1);
            case "timestamp": case "rowversion": return new(TK.Binary, 8);
            case "sql_variant": return new(TK.Variant);
        }
        return null;
    }

    /// <summary>The type named by a ScriptDom data type reference.</summary>
    public static SqlType FromRef(DataTypeReference r, bool castDefaultLength = false)
    {
        if (r == null) return null;
        string name = r.Name.BaseIdentifier.Value;
        int? p1 = null, p2 = null;
        if (r is ParameterizedDataTypeReference pr && pr.Parameters.Count > 0)
        {
            p1 = pr.Parameters[0].LiteralType == LiteralType.Max || pr.Parameters[0].Value.Equals("max", StringComparison.OrdinalIgnoreCase) ? -1 : int.Parse(pr.Parameters[0].Value);
            if (pr.Parameters.Count > 1) p2 = int.Parse(pr.Parameters[1].Value);
        }
        // CAST(x AS varchar) without a length means 30 characters.
        if (p1 == null && castDefaultLength && name.ToLowerInvariant() is "varchar" or "nvarchar" or "char" or "nchar" or "varbinary" or "binary") p1 = 30;
        return FromName(name, p1, p2) ?? throw new TsqlError(2715, $"Column, parameter, or variable: cannot find data type {name}.");
    }
}

/// <summary>An error reported to the client as an ERROR token.</summary>
public sealed class TsqlError : Exception
{
    public int Number; public byte Class; public byte State;
    public TsqlError(int number, string msg, byte cls = 16, byte state = 1) : base(msg) { Number = number; Class = cls; State = state; }
}

/// <summary>Conversions between stored (SQLite) values, .NET values and T-SQL types.</summary>
public static class Conv
{
    public static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    public const string DateFmt = "yyyy-MM-dd HH:mm:ss.fff";
    static readonly string[] dateFormats = {
        "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss",
        "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm:ss.FFF", "M/d/yyyy", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt", "M/d/yyyy h:mm tt", "M/d/yyyy H:mm",
        "MMM d yyyy h:mmtt", "MMM d yyyy h:mm tt", "MMM d yyyy", "d MMM yyyy", "HH:mm:ss", "HH:mm:ss.FFFFFFF", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "M-d-yyyy" };

    public static bool TryDate(object v, out DateTime d)
    {
        d = default;
        switch (v)
        {
            case DateTime dt: d = dt; return true;
            case DateTimeOffset dto: d = dto.DateTime; return true;
            case long l: d = new DateTime(1900, 1, 1).AddDays(l); return true;
            case double x: d = new DateTime(1900, 1, 1).AddDays(x); return true;
            case string s:
                s = Regex.Replace(s.Trim(), @"\s+", " ");
                if (s.Length == 0) { d = new DateTime(1900, 1, 1); return true; }
                if (DateTime.TryParseExact(s, dateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, out d)) return true;
                if (DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, out d)) return true;
                return false;
        }
        return false;
    }

    public static string DateText(DateTime d) => d.ToString(DateFmt, Inv);

    static bool TryNum(string s, out double d) => double.TryParse(s.Trim(), NumberStyles.Float, Inv, out d);

    static long ToLong(object v, SqlType t)
    {
        switch (v)
        {
            case long l: return l;
            case double d: return (long)Math.Truncate(d);
            case decimal m: return (long)Math.Truncate(m);
            case bool b: return b ? 1 : 0;
            case int i: return i;
            case string s:
                s = s.Trim();
                if (s.Length == 0) return 0;
                if (long.TryParse(s, NumberStyles.Integer, Inv, out var r)) return r;
                // A string with a fraction, such as '1.5', is truncated to 1 here, unlike SQL
                // Server, where converting that varchar to an integer type fails with a conversion
                // error.
                if (TryNum(s, out var dd)) return (long)Math.Truncate(dd);
                throw new TsqlError(245, $"Conversion failed when converting the varchar value '{s}' to data type {t}.");
            case byte[] b2: { long r2 = 0; foreach (var x in b2) r2 = (r2 << 8) | x; return r2; }
        }
        return Convert.ToInt64(v, Inv);
    }

    static double ToDouble(object v, SqlType t)
    {
        switch (v)
        {
            case long l: return l;
            case double d: return d;
            case decimal m: return (double)m;
            case bool b: return b ? 1 : 0;
            case string s:
                if (s.Trim().Length == 0) return 0;
                if (TryNum(s.Replace("$", ""), out var r)) return r;
                throw new TsqlError(8114, $"Error converting data type varchar to {t}.");
        }
        return Convert.ToDouble(v, Inv);
    }

    public static string Text(object v)
    {
        switch (v)
        {
            case null: return null;
            case string s: return s;
            case long l: return l.ToString(Inv);
            case double d: return d == Math.Floor(d) && Math.Abs(d) < 1e15 ? d.ToString("0", Inv) : d.ToString("0.###############", Inv);
            case decimal m: return m.ToString(Inv);
            case bool b: return b ? "1" : "0";
            case DateTime dt: return DateText(dt);
            case Guid g: return g.ToString("D").ToUpperInvariant();
            case byte[] b2: return Encoding.Latin1.GetString(b2);
        }
        return Convert.ToString(v, Inv);
    }

    /// <summary>Converts any value to the SQLite storage form of type t (long, double, string, byte[] or null).</summary>
    public static object ToStore(object v, SqlType t, bool truncate = true, int style = -1)
    {
        if (v == null || v is DBNull) return null;
        if (t == null) return Store(v);
        switch (t.Kind)
        {
            case TK.Int: case TK.BigInt: case TK.SmallInt: case TK.TinyInt:
                {
                    long l = ToLong(v, t);
                    // Only int is range-checked here, so smallint and tinyint values out of range
                    // pass through, and the casts in ToNet wrap them; SQL Server raises an
                    // arithmetic overflow for these types.
                    if (t.Kind == TK.Int && (l > int.MaxValue || l < int.MinValue)) throw new TsqlError(8115, "Arithmetic overflow error converting expression to data type int.");
                    return l;
                }
            case TK.Bit:
                if (v is string bs)
                {
                    bs = bs.Trim();
                    if (bs.Equals("true", StringComparison.OrdinalIgnoreCase)) return 1L;
                    if (bs.Equals("false", StringComparison.OrdinalIgnoreCase) || bs.Length == 0) return 0L;
                    if (TryNum(bs, out var bd)) return bd != 0 ? 1L : 0L;
                    throw new TsqlError(245, $"Conversion failed when converting the varchar value '{bs}' to data type bit.");
                }
                return ToDouble(v, t) != 0 ? 1L : 0L;
            case TK.Float: case TK.Real:
                return ToDouble(v, t);
            case TK.Decimal: case TK.Money:
                {
                    double d = ToDouble(v, t);
                    // decimal and money are held as a double rounded to the scale, so digits
                    // beyond about fifteen are lost and the precision is never checked. SQL Server
                    // keeps both types exact and raises an overflow when a value has more digits
                    // than the precision allows.
                    return Math.Round(d, t.Scale, MidpointRounding.AwayFromZero);
                }
            case TK.DateTime: case TK.SmallDateTime: case TK.DateTime2: case TK.Date: case TK.Time:
                {
                    if (!TryDate(v, out var d)) throw new TsqlError(241, "Conversion failed when converting date and/or time from character string.");
                    if (t.Kind == TK.Date) return d.ToString("yyyy-MM-dd", Inv);
                    // time keeps only whole seconds here, while SQL Server's time keeps up to
                    // seven fractional digits.
                    if (t.Kind == TK.Time) return d.ToString("HH:mm:ss", Inv);
                    if (t.Kind == TK.SmallDateTime) d = new DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(d.Second >= 30 ? 1 : 0);
                    // datetime keeps exact milliseconds here, and datetime2 stops at milliseconds.
                    // SQL Server rounds datetime to steps of .000, .003 and .007 seconds and keeps
                    // up to seven fractional digits in datetime2.
                    return DateText(d);
                }
            case TK.Guid:
                {
                    if (v is Guid g) return g.ToString("D").ToUpperInvariant();
                    if (v is byte[] gb && gb.Length == 16) return new Guid(gb).ToString("D").ToUpperInvariant();
                    var s = Text(v).Trim();
                    if (Guid.TryParse(s, out var g2)) return g2.ToString("D").ToUpperInvariant();
                    throw new TsqlError(8169, "Conversion failed when converting from a character string to uniqueidentifier.");
                }
            case TK.Binary: case TK.VarBinary: case TK.Image:
                {
                    byte[] b = v switch { byte[] x => x, string s => Encoding.Latin1.GetBytes(s), Guid g => g.ToByteArray(), long l => BitConverter.GetBytes(l).Reverse().ToArray(), _ => Encoding.Latin1.GetBytes(Text(v)) };
                    if (truncate && t.Length > 0 && b.Length > t.Length) b = b.Take(t.Length).ToArray();
                    return b;
                }
            case TK.Variant: return Store(v);
            default:
                {
                    string s = (style >= 0 && (v is DateTime || (v is string ds && LooksLikeStoredDate(ds)))) ? DateStyle(v, style)
                        : v is double dd && style >= 0 ? dd.ToString(style == 1 ? "#,0.00" : "0.######", Inv) : Text(v);
                    if (truncate && t.Length > 0 && s.Length > t.Length) s = s.Substring(0, t.Length);
                    if ((t.Kind == TK.Char || t.Kind == TK.NChar) && s.Length < t.Length) s = s.PadRight(t.Length);
                    return s;
                }
        }
    }

    public static bool LooksLikeStoredDate(string s) => s.Length >= 10 && s.Length <= 23 && s[4] == '-' && s[7] == '-' && char.IsDigit(s[0]) && TryDate(s, out _);

    static string DateStyle(object v, int style)
    {
        TryDate(v, out var d);
        return (style % 100) switch
        {
            0 => d.ToString("MMM d yyyy h:mmtt", Inv).Replace(" ", "  ").Replace("  ", " "),
            1 => d.ToString(style >= 100 ? "MM/dd/yyyy" : "MM/dd/yy", Inv),
            2 => d.ToString(style >= 100 ? "yyyy.MM.dd" : "yy.MM.dd", Inv),
            3 => d.ToString(style >= 100 ? "dd/MM/yyyy" : "dd/MM/yy", Inv),
            4 => d.ToString(style >= 100 ? "dd.MM.yyyy" : "dd.MM.yy", Inv),
            5 => d.ToString(style >= 100 ? "dd-MM-yyyy" : "dd-MM-yy", Inv),
            8 => d.ToString("HH:mm:ss", Inv),
            10 => d.ToString(style >= 100 ? "MM-dd-yyyy" : "MM-dd-yy", Inv),
            12 => d.ToString(style >= 100 ? "yyyyMMdd" : "yyMMdd", Inv),
            20 => d.ToString("yyyy-MM-dd HH:mm:ss", Inv),
            21 => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv),
            23 => d.ToString("yyyy-MM-dd", Inv),
            26 => d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv),
            _ => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv),
        };
    }

    /// <summary>Storage form of a .NET value with no declared type.</summary>
    public static object Store(object v) => v switch
    {
        null or DBNull => null,
        string or long or double or byte[] => v,
        bool b => b ? 1L : 0L,
        int or short or byte or sbyte or ushort or uint => Convert.ToInt64(v, Inv),
        ulong u => (long)u,
        float f => (double)f,
        decimal m => m == Math.Truncate(m) && Math.Abs(m) < long.MaxValue ? (object)(long)m : (double)m,
        DateTime d => DateText(d),
        Guid g => g.ToString("D").ToUpperInvariant(),
        char c => c.ToString(),
        _ => Convert.ToString(v, Inv)
    };

    /// <summary>Value of a stored value as the .NET type the wire carries for t.</summary>
    public static object ToNet(object v, SqlType t)
    {
        if (v == null || v is DBNull) return null;
        switch (t.Kind)
        {
            case TK.Int: return (int)ToLong(v, t);
            case TK.BigInt: return ToLong(v, t);
            case TK.SmallInt: return (short)ToLong(v, t);
            case TK.TinyInt: return (byte)ToLong(v, t);
            case TK.Bit: return (long)ToStore(v, t) != 0;
            case TK.Float: return ToDouble(v, t);
            case TK.Real: return (float)ToDouble(v, t);
            case TK.Decimal: case TK.Money:
                if (v is string ms && decimal.TryParse(ms, NumberStyles.Float, Inv, out var dm)) return Math.Round(dm, t.Scale);
                return Math.Round((decimal)ToDouble(v, t), t.Scale);
            case TK.DateTime: case TK.SmallDateTime: case TK.Date: case TK.DateTime2:
                if (!TryDate(v, out var d)) throw new TsqlError(241, "Conversion failed when converting date and/or time from character string.");
                return d;
            case TK.Guid: return Guid.Parse((string)ToStore(v, t));
            case TK.Binary: case TK.VarBinary: case TK.Image: return (byte[])ToStore(v, t, false);
            default: return v is string s ? s : Text(v);
        }
    }

    /// <summary>Infers a T-SQL type from the values of an untyped result column.</summary>
    public static SqlType Infer(IEnumerable<object> vals)
    {
        bool any = false, anyReal = false, anyText = false, anyBlob = false; long min = 0, max = 0; int maxLen = 1;
        foreach (var v in vals)
        {
            switch (v)
            {
                case null: continue;
                case long l: min = Math.Min(min, l); max = Math.Max(max, l); break;
                case double: anyReal = true; break;
                case byte[] b: anyBlob = true; maxLen = Math.Max(maxLen, b.Length); break;
                default: anyText = true; maxLen = Math.Max(maxLen, Text(v).Length); break;
            }
            any = true;
        }
        if (!any) return SqlType.Int;
        if (anyBlob && !anyText) return maxLen > 8000 ? SqlType.VarBinaryMax : new SqlType(TK.VarBinary, 8000);
        if (anyText || anyBlob) return maxLen > 4000 ? SqlType.NVarCharMax : new SqlType(TK.NVarChar, Math.Max(maxLen, 1));
        if (anyReal) return SqlType.Float;
        return min < int.MinValue || max > int.MaxValue ? SqlType.BigInt : SqlType.Int;
    }

    // ---------------- SQL functions registered in every SQLite connection ----------------

    static bool IsNum(object v) => v is long or double;

    static object Num(object v)
    {
        if (v is string s) { s = s.Trim(); if (long.TryParse(s, NumberStyles.Integer, Inv, out var l)) return l; if (TryNum(s, out var d)) return d; throw new TsqlError(245, $"Conversion failed when converting the varchar value '{s}' to data type int."); }
        return v;
    }

    static object Arith(object a, object b, char op)
    {
        if (a is DBNull || b is DBNull || a == null || b == null) return null;
        if (op == '+' && a is string sa && b is string sb) return sa + sb;
        if ((a is string da && !IsNum(Num2(da)) && TryDate(da, out var d1)) && IsNum(b))
            return DateText(op == '+' ? d1.AddDays(Convert.ToDouble(b, Inv)) : d1.AddDays(-Convert.ToDouble(b, Inv)));
        if (op == '-' && a is string x1 && b is string x2 && LooksLikeStoredDate(x1) && LooksLikeStoredDate(x2) && TryDate(x1, out var e1) && TryDate(x2, out var e2))
            return (e1 - e2).TotalDays;
        a = Num(a); b = Num(b);
        // Integer sums are taken as 64-bit values, so int plus int beyond the int range gives a
        // larger value here, where SQL Server raises an arithmetic overflow.
        if (a is long la && b is long lb) return op == '+' ? la + lb : la - lb;
        double xa = Convert.ToDouble(a, Inv), xb = Convert.ToDouble(b, Inv);
        return op == '+' ? xa + xb : xa - xb;
    }
    static object DivMod(object a, object b, bool mod)
    {
        if (a == null || b == null) return null;
        a = Num(a); b = Num(b);
        if (a is long la && b is long lb)
        {
            if (lb == 0) throw new TsqlError(8134, "Divide by zero error encountered.");
            return mod ? la % lb : la / lb;
        }
        double xa = Convert.ToDouble(a, Inv), xb = Convert.ToDouble(b, Inv);
        if (xb == 0) throw new TsqlError(8134, "Divide by zero error encountered.");
        return mod ? Math.IEEERemainder(xa, xb) is var r && Math.Sign(r) != Math.Sign(xa) && r != 0 ? r + Math.Abs(xb) * Math.Sign(xa) : xa % xb : xa / xb;
    }

    static object Num2(string s) { try { return Num(s); } catch (TsqlError) { return s; } }

    static DateTime D(object v) => TryDate(v, out var d) ? d : throw new TsqlError(241, "Conversion failed when converting date and/or time from character string.");

    static string Part(object p) => (Text(p) ?? "").Trim().ToLowerInvariant() switch
    {
        "yy" or "yyyy" or "year" => "year", "qq" or "q" or "quarter" => "quarter", "mm" or "m" or "month" => "month",
        "dy" or "y" or "dayofyear" => "dayofyear", "dd" or "d" or "day" => "day", "wk" or "ww" or "week" => "week",
        "dw" or "w" or "weekday" => "weekday", "hh" or "hour" => "hour", "mi" or "n" or "minute" => "minute",
        "ss" or "s" or "second" => "second", "ms" or "millisecond" => "millisecond", var x => x
    };

    /// <summary>
    /// week and weekday always count Sunday as the first day here; SQL Server follows SET
    /// DATEFIRST, whose us_english default of 7 gives the same numbering.
    /// </summary>
    static object DatePart(string p, DateTime d) => p switch
    {
        "year" => (long)d.Year, "quarter" => (long)((d.Month - 1) / 3 + 1), "month" => (long)d.Month, "dayofyear" => (long)d.DayOfYear,
        "day" => (long)d.Day, "week" => (long)((d.DayOfYear + (int)new DateTime(d.Year, 1, 1).DayOfWeek - 1) / 7 + 1),
        "weekday" => (long)d.DayOfWeek + 1, "hour" => (long)d.Hour, "minute" => (long)d.Minute, "second" => (long)d.Second,
        "millisecond" => (long)d.Millisecond, _ => throw new TsqlError(155, $"'{p}' is not a recognized datepart option.")
    };

    static long DateDiff(string p, DateTime a, DateTime b) => p switch
    {
        "year" => b.Year - a.Year, "quarter" => (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3,
        "month" => (b.Year - a.Year) * 12 + b.Month - a.Month, "day" or "dayofyear" or "weekday" => (long)(b.Date - a.Date).TotalDays,
        "week" => (long)Math.Floor(((b.Date.AddDays(-(int)b.DayOfWeek)) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7),
        "hour" => (long)(new DateTime(b.Year, b.Month, b.Day, b.Hour, 0, 0) - new DateTime(a.Year, a.Month, a.Day, a.Hour, 0, 0)).TotalHours,
        "minute" => (long)(b.AddSeconds(-b.Second).AddMilliseconds(-b.Millisecond) - a.AddSeconds(-a.Second).AddMilliseconds(-a.Millisecond)).TotalMinutes,
        "second" => (long)(b.AddMilliseconds(-b.Millisecond) - a.AddMilliseconds(-a.Millisecond)).TotalSeconds,
        "millisecond" => (long)(b - a).TotalMilliseconds, _ => throw new TsqlError(155, $"'{p}' is not a recognized datepart option.")
    };

    static DateTime DateAdd(string p, double n, DateTime d) => p switch
    {
        "year" => d.AddYears((int)n), "quarter" => d.AddMonths((int)n * 3), "month" => d.AddMonths((int)n),
        "day" or "dayofyear" or "weekday" => d.AddDays((int)n), "week" => d.AddDays((int)n * 7), "hour" => d.AddHours((int)n),
        "minute" => d.AddMinutes((int)n), "second" => d.AddSeconds((int)n), "millisecond" => d.AddMilliseconds((int)n),
        _ => throw new TsqlError(155, $"'{p}' is not a recognized datepart option.")
    };

    static object A(object[] a, int i) => i < a.Length && a[i] is not DBNull ? a[i] : null;

    /// <summary>T-SQL functions without an SQLite counterpart, by lower-case name (called as tsql_name).</summary>
    public static readonly Dictionary<string, Func<object[], object>> Functions = new()
    {
        ["add"] = a => Arith(A(a, 0), A(a, 1), '+'),
        ["sub"] = a => Arith(A(a, 0), A(a, 1), '-'),
        ["div"] = a => DivMod(A(a, 0), A(a, 1), false),
        ["mod"] = a => DivMod(A(a, 0), A(a, 1), true),
        ["getdate"] = a => DateText(System.DateTime.Now),
        ["getutcdate"] = a => DateText(System.DateTime.UtcNow),
        ["newid"] = a => System.Guid.NewGuid().ToString("D").ToUpperInvariant(),
        ["len"] = a => A(a, 0) is { } v ? (long)Text(v).TrimEnd(' ').Length : null,
        ["datalength"] = a => A(a, 0) switch { null => null, byte[] b => (long)b.Length, string s => (long)Encoding.UTF8.GetByteCount(s), long => 8L, double => 8L, var o => (long)Text(o).Length },
        ["cv"] = a => ToStore(A(a, 1), SqlType.Parse((string)a[0]), false),
        ["convert"] = a => ToStore(A(a, 1), SqlType.Parse((string)a[0]), true, A(a, 2) is { } st ? (int)ToLong(st, SqlType.Int) : -1),
        ["charindex"] = a =>
        {
            if (A(a, 0) == null || A(a, 1) == null) return null;
            int start = A(a, 2) is { } s0 ? Math.Max(1, (int)ToLong(s0, SqlType.Int)) : 1;
            string hay = Text(a[1]);
            if (start > hay.Length) return 0L;
            // The search here is always case-insensitive, while SQL Server's comparison follows
            // the collation of the inputs.
            return (long)(hay.IndexOf(Text(a[0]), start - 1, StringComparison.OrdinalIgnoreCase) + 1);
        },
        ["patindex"] = a =>
        {
            if (A(a, 0) == null || A(a, 1) == null) return null;
            // Stripping the anchors lets the pattern match anywhere, so 'abc' in 'xabc' gives 2
            // here; in SQL Server a pattern without surrounding % must match the whole string, so
            // the result there is 0.
            var m = Regex.Match(Text(a[1]), LikeRegex(Text(a[0]), null).TrimStart('^').TrimEnd('$'), RegexOptions.IgnoreCase | RegexOptions.Singleline);
            return m.Success ? (long)m.Index + 1 : 0L;
        },
        ["like"] = a => A(a, 0) == null || A(a, 1) == null ? null : Regex.IsMatch(Text(a[0]), LikeRegex(Text(a[1]), A(a, 2) is { } e ? Text(e) : null), RegexOptions.IgnoreCase | RegexOptions.Singleline) ? 1L : 0L,
        ["left"] = a => A(a, 0) == null || A(a, 1) == null ? null : Text(a[0]) is var s && (int)ToLong(a[1], SqlType.Int) is var n ? (n >= s.Length ? s : s.Substring(0, Math.Max(0, n))) : null,
        ["right"] = a => A(a, 0) == null || A(a, 1) == null ? null : Text(a[0]) is var s && (int)ToLong(a[1], SqlType.Int) is var n ? (n >= s.Length ? s : s.Substring(s.Length - Math.Max(0, n))) : null,
        ["substring"] = a =>
        {
            if (A(a, 0) == null || A(a, 1) == null || A(a, 2) == null) return null;
            string s = Text(a[0]); long st = ToLong(a[1], SqlType.Int), ln = ToLong(a[2], SqlType.Int);
            long from = Math.Max(st, 1), to = Math.Min(st + ln, s.Length + 1);
            // A negative length gives an empty string here, while SQL Server raises an error for a
            // negative length in SUBSTRING.
            return to <= from ? "" : s.Substring((int)from - 1, (int)(to - from));
        },
        ["replicate"] = a => A(a, 0) == null || A(a, 1) == null ? null : string.Concat(Enumerable.Repeat(Text(a[0]), (int)Math.Max(0, ToLong(a[1], SqlType.Int)))),
        ["space"] = a => A(a, 0) == null ? null : new string(' ', (int)Math.Max(0, ToLong(a[0], SqlType.Int))),
        ["reverse"] = a => A(a, 0) == null ? null : new string(Text(a[0]).Reverse().ToArray()),
        ["stuff"] = a =>
        {
            if (A(a, 0) == null) return null;
            string s = Text(a[0]); int st = (int)ToLong(a[1], SqlType.Int), ln = (int)ToLong(a[2], SqlType.Int);
            // A negative length is not checked here; SQL Server's STUFF returns NULL when the
            // length is negative.
            if (st < 1 || st > s.Length) return null;
            return s.Substring(0, st - 1) + (Text(A(a, 3)) ?? "") + (st - 1 + ln < s.Length ? s.Substring(st - 1 + ln) : "");
        },
        ["str"] = a => A(a, 0) == null ? null : ToDouble(a[0], SqlType.Float).ToString("F" + (A(a, 2) is { } dec ? ToLong(dec, SqlType.Int) : 0), Inv).PadLeft(A(a, 1) is { } w ? (int)ToLong(w, SqlType.Int) : 10),
        ["char"] = a => A(a, 0) == null ? null : ((char)ToLong(a[0], SqlType.Int)).ToString(),
        ["nchar"] = a => A(a, 0) == null ? null : ((char)ToLong(a[0], SqlType.Int)).ToString(),
        ["ascii"] = a => A(a, 0) is { } v && Text(v).Length > 0 ? (long)Text(v)[0] : null,
        ["unicode"] = a => A(a, 0) is { } v && Text(v).Length > 0 ? (long)Text(v)[0] : null,
        ["quotename"] = a => A(a, 0) == null ? null : "[" + Text(a[0]).Replace("]", "]]") + "]",
        ["floor"] = a => A(a, 0) is { } v ? (Num(v) is long l ? l : Math.Floor(ToDouble(v, SqlType.Float))) : null,
        ["ceiling"] = a => A(a, 0) is { } v ? (Num(v) is long l ? l : Math.Ceiling(ToDouble(v, SqlType.Float))) : null,
        ["power"] = a => A(a, 0) is { } v && A(a, 1) is { } p ? (Num(v) is long l && Num(p) is long e && e >= 0 ? (long)Math.Pow(l, e) : Math.Pow(ToDouble(v, SqlType.Float), ToDouble(p, SqlType.Float))) : null,
        ["sqrt"] = a => A(a, 0) is { } v ? Math.Sqrt(ToDouble(v, SqlType.Float)) : null,
        ["sign"] = a => A(a, 0) is { } v ? (long)Math.Sign(ToDouble(v, SqlType.Float)) : null,
        ["rand"] = a => Random.Shared.NextDouble(),
        ["pi"] = a => Math.PI,
        ["log"] = a => A(a, 0) is { } v ? Math.Log(ToDouble(v, SqlType.Float)) : null,
        ["exp"] = a => A(a, 0) is { } v ? Math.Exp(ToDouble(v, SqlType.Float)) : null,
        ["isnumeric"] = a => A(a, 0) is { } v && (IsNum(v) || (v is string s && s.Trim().Length > 0 && TryNum(s.Replace("$", "").Replace(",", ""), out _))) ? 1L : 0L,
        ["isdate"] = a => A(a, 0) is string s && s.Trim().Length > 0 && TryDate(s, out _) ? 1L : 0L,
        ["dateadd"] = a => A(a, 1) == null || A(a, 2) == null ? null : DateText(DateAdd(Part(a[0]), ToDouble(a[1], SqlType.Float), D(a[2]))),
        ["datediff"] = a => A(a, 1) == null || A(a, 2) == null ? null : DateDiff(Part(a[0]), D(a[1]), D(a[2])),
        ["datepart"] = a => A(a, 1) == null ? null : DatePart(Part(a[0]), D(a[1])),
        ["datename"] = a => A(a, 1) == null ? null : Part(a[0]) switch
        {
            "month" => D(a[1]).ToString("MMMM", Inv), "weekday" => D(a[1]).DayOfWeek.ToString(), var p => Text(DatePart(p, D(a[1])))
        },
        ["eomonth"] = a => A(a, 0) == null ? null : D(a[0]) is var d ? new DateTime(d.Year, d.Month, DateTime.DaysInMonth(d.Year, d.Month)).ToString("yyyy-MM-dd", Inv) : null,
        ["format"] = a => A(a, 0) == null ? null : a[0] is string s && LooksLikeStoredDate(s) ? D(s).ToString(Text(A(a, 1)), Inv) : ToDouble(a[0], SqlType.Float).ToString(Text(A(a, 1)), Inv),
        ["concat"] = a => string.Concat(a.Select(x => x is DBNull ? "" : Text(x))),
        ["typeinfo"] = a => TypeInfo(Text(A(a, 0)), Text(A(a, 1))),
        ["basename"] = a => A(a, 0) == null ? null : BaseName(Text(a[0])),
    };

    /// <summary>Last part of a possibly qualified, bracketed object name.</summary>
    public static string BaseName(string n)
    {
        var parts = SplitName(n);
        return parts.Count == 0 ? n : parts[^1];
    }

    public static List<string> SplitName(string n)
    {
        var r = new List<string>(); var sb = new StringBuilder(); int i = 0;
        n = n.Trim();
        while (i < n.Length)
        {
            char c = n[i];
            if (c == '[') { int j = i + 1; while (j < n.Length) { if (n[j] == ']') { if (j + 1 < n.Length && n[j + 1] == ']') { sb.Append(']'); j += 2; continue; } break; } sb.Append(n[j++]); } i = j + 1; }
            else if (c == '"') { int j = i + 1; while (j < n.Length && n[j] != '"') sb.Append(n[j++]); i = j + 1; }
            else if (c == '.') { r.Add(sb.ToString()); sb.Clear(); i++; }
            else { sb.Append(c); i++; }
        }
        r.Add(sb.ToString().Trim());
        return r;
    }

    /// <summary>Catalog facts of a declared type: id (system_type_id), len (max_length), prec, scale, name, charlen.</summary>
    public static object TypeInfo(string decl, string what)
    {
        var t = SqlType.Parse(decl ?? "") ?? SqlType.NVarCharMax;
        (long id, long len, long prec, long scale) = t.Kind switch
        {
            TK.Int => (56L, 4L, 10L, 0L), TK.BigInt => (127, 8, 19, 0), TK.SmallInt => (52, 2, 5, 0), TK.TinyInt => (48, 1, 3, 0),
            TK.Bit => (104, 1, 1, 0), TK.Float => (62, 8, 53, 0), TK.Real => (59, 4, 24, 0), TK.Decimal => (106, t.Precision <= 9 ? 5 : t.Precision <= 19 ? 9 : t.Precision <= 28 ? 13 : 17, t.Precision, t.Scale),
            TK.Money => (60, 8, 19, 4), TK.Char => (175, t.Length, 0, 0), TK.VarChar => (167, t.Length, 0, 0), TK.NChar => (239, t.Length * 2, 0, 0),
            TK.NVarChar => (231, t.Length < 0 ? -1 : t.Length * 2, 0, 0), TK.Text => (35, 16, 0, 0), TK.NText => (99, 16, 0, 0), TK.DateTime => (61, 8, 23, 3),
            TK.SmallDateTime => (58, 4, 16, 0), TK.Date => (40, 3, 10, 0), TK.Time => (41, 5, 16, 7), TK.DateTime2 => (42, 8, 27, 7), TK.Guid => (36, 16, 0, 0),
            TK.Binary => (173, t.Length, 0, 0), TK.VarBinary => (165, t.Length, 0, 0), TK.Image => (34, 16, 0, 0), _ => (98, 8016, 0, 0)
        };
        return what switch
        {
            "id" => id, "len" => len, "prec" => prec, "scale" => scale,
            "name" => t.ToString() is var s && s.IndexOf('(') is var p && p > 0 ? s.Substring(0, p) : t.ToString(),
            "charlen" => t.IsString ? (t.Length < 0 ? -1L : t.Kind is TK.Text or TK.NText ? 2147483647L : (long)t.Length) : null,
            "full" => t.ToString(),
            _ => null
        };
    }

    /// <summary>LIKE pattern (with [..] classes) as a regular expression.</summary>
    public static string LikeRegex(string p, string esc)
    {
        var sb = new StringBuilder("^");
        for (int i = 0; i < p.Length; i++)
        {
            char c = p[i];
            if (esc != null && esc.Length > 0 && c == esc[0] && i + 1 < p.Length) { sb.Append(Regex.Escape(p[++i].ToString())); continue; }
            if (c == '%') sb.Append(".*");
            else if (c == '_') sb.Append('.');
            else if (c == '[')
            {
                int j = p.IndexOf(']', i + 1);
                if (j < 0) { sb.Append("\\["); continue; }
                string cls = p.Substring(i + 1, j - i - 1);
                sb.Append('[').Append(cls.StartsWith("^") ? "^" + cls.Substring(1).Replace("\\", "\\\\") : cls.Replace("\\", "\\\\")).Append(']');
                i = j;
            }
            else sb.Append(Regex.Escape(c.ToString()));
        }
        return sb.Append('$').ToString();
    }

    /// <summary>Registers the tsql_* functions in one SQLite connection.</summary>
    public static void Register(SqliteConnection c, Func<string, object[], object> extra)
    {
        foreach (var kv in Functions)
        {
            var f = kv.Value;
            bool det = kv.Key is not ("getdate" or "getutcdate" or "newid" or "rand");
            c.CreateFunction("tsql_" + kv.Key, (object[] args) => Wrap(f, args), isDeterministic: det);
        }
        if (extra != null)
            c.CreateFunction("tsql_x", (object[] args) => extra(Text(args[0]), args.Skip(1).ToArray()), isDeterministic: false);
    }

    static object Wrap(Func<object[], object> f, object[] args)
    {
        try { return f(args); }
        catch (TsqlError e) { throw new SqliteException("TSQLERR" + e.Number + "|" + e.Message, 1); }
        catch (Exception e) when (e is FormatException or InvalidCastException or OverflowException or ArgumentException)
        { throw new SqliteException("TSQLERR8114|" + e.Message, 1); }
    }
}
