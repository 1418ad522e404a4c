// SQL Server stand-in: SQL Server data types, their TDS encoding, and the conversions between TDS, CLR and SQLite values.
using System.Globalization;
using System.Numerics;
using System.Text;

namespace SqlServerStub;

/// <summary>
/// Maps SQL Server type declarations to SqlType values and converts CLR and SQLite values to the
/// CLR form of each type with Coerce. ToSqlite and ToDecl store those values and types in SQLite,
/// while WriteTypeInfo and WriteValue write them to a TokenWriter in TDS form. WriteValue first
/// narrows the type with Wire, then coerces the value, then encodes it, so each value sent has
/// passed the same conversions as stored ones. Coerce turns a conversion failure that is not
/// already a SqlError into one carrying SQL Server's error number and message.
/// </summary>
enum SqlKind { Unknown, Int, BigInt, SmallInt, TinyInt, Bit, Float, Real, Decimal, Money, SmallMoney, DateTime, SmallDateTime, Char, VarChar, NChar, NVarChar, Text, NText, Binary, VarBinary, Image, Guid, Xml, Date }

/// <summary>A SQL Server type: kind, length in characters or bytes (-1 for max), precision and scale.</summary>
sealed class SqlType
{
    public readonly SqlKind Kind;
    public readonly int Length, Precision, Scale;
    public SqlType(SqlKind kind, int length = 0, int precision = 0, int scale = 0) { Kind = kind; Length = length; Precision = precision; Scale = scale; }

    public static readonly SqlType Unknown = new(SqlKind.Unknown), Int = new(SqlKind.Int), BigInt = new(SqlKind.BigInt), Bit = new(SqlKind.Bit),
        Float = new(SqlKind.Float), DateTime = new(SqlKind.DateTime), Money = new(SqlKind.Money), Guid = new(SqlKind.Guid),
        VarChar = new(SqlKind.VarChar, 8000), NVarChar = new(SqlKind.NVarChar, 4000), Image = new(SqlKind.Image);

    public bool IsString => Kind is SqlKind.Char or SqlKind.VarChar or SqlKind.NChar or SqlKind.NVarChar or SqlKind.Text or SqlKind.NText or SqlKind.Xml;
    public bool IsUnicode => Kind is SqlKind.NChar or SqlKind.NVarChar or SqlKind.NText or SqlKind.Xml;
    public bool IsInteger => Kind is SqlKind.Int or SqlKind.BigInt or SqlKind.SmallInt or SqlKind.TinyInt or SqlKind.Bit;
    public bool IsNumber => IsInteger || Kind is SqlKind.Float or SqlKind.Real or SqlKind.Decimal or SqlKind.Money or SqlKind.SmallMoney;
    public bool IsDate => Kind is SqlKind.DateTime or SqlKind.SmallDateTime or SqlKind.Date;
    public bool IsBinary => Kind is SqlKind.Binary or SqlKind.VarBinary or SqlKind.Image;
    public bool IsLegacyLob => Kind is SqlKind.Text or SqlKind.NText or SqlKind.Image;
    public bool IsLong => IsLegacyLob || Length == -1;

    /// <summary>
    /// DATETIME2 and TIME map to datetime here, so they keep only 1/300-second precision, unlike
    /// SQL Server, where datetime2 and time hold 100-nanosecond precision. TIMESTAMP and ROWVERSION
    /// map to binary, which Make gives a length of 1 when no length is declared, whereas SQL
    /// Server's rowversion is 8 bytes.
    /// </summary>
    static readonly Dictionary<string, SqlKind> s_names = new(StringComparer.OrdinalIgnoreCase)
    {
        ["INT"] = SqlKind.Int, ["INTEGER"] = SqlKind.Int, ["BIGINT"] = SqlKind.BigInt, ["SMALLINT"] = SqlKind.SmallInt, ["TINYINT"] = SqlKind.TinyInt,
        ["BIT"] = SqlKind.Bit, ["FLOAT"] = SqlKind.Float, ["REAL"] = SqlKind.Real, ["DECIMAL"] = SqlKind.Decimal, ["NUMERIC"] = SqlKind.Decimal,
        ["MONEY"] = SqlKind.Money, ["SMALLMONEY"] = SqlKind.SmallMoney, ["DATETIME"] = SqlKind.DateTime, ["DATETIME2"] = SqlKind.DateTime,
        ["DATE"] = SqlKind.Date, ["TIME"] = SqlKind.DateTime, ["SMALLDATETIME"] = SqlKind.SmallDateTime, ["CHAR"] = SqlKind.Char,
        ["VARCHAR"] = SqlKind.VarChar, ["NCHAR"] = SqlKind.NChar, ["NVARCHAR"] = SqlKind.NVarChar, ["SYSNAME"] = SqlKind.NVarChar,
        ["TEXT"] = SqlKind.Text, ["NTEXT"] = SqlKind.NText, ["BINARY"] = SqlKind.Binary, ["VARBINARY"] = SqlKind.VarBinary,
        ["IMAGE"] = SqlKind.Image, ["UNIQUEIDENTIFIER"] = SqlKind.Guid, ["XML"] = SqlKind.Xml, ["TIMESTAMP"] = SqlKind.Binary, ["ROWVERSION"] = SqlKind.Binary,
    };

    /// <summary>Reads a declared type: "VARCHAR(50)", "DECIMAL FLOAT(18,2)" (the first word is the SQL Server type).</summary>
    public static SqlType Parse(string decl)
    {
        if (string.IsNullOrWhiteSpace(decl)) return Unknown;
        int paren = decl.IndexOf('(');
        string head = (paren >= 0 ? decl[..paren] : decl).Trim();
        string word = head.Split(' ', StringSplitOptions.RemoveEmptyEntries)[0];
        if (!s_names.TryGetValue(word, out var kind)) return Unknown;
        int a = 0, b = 0;
        if (paren >= 0)
        {
            var args = decl[(paren + 1)..decl.IndexOf(')', paren)].Split(',');
            a = args[0].Trim().Equals("MAX", StringComparison.OrdinalIgnoreCase) ? -1 : int.Parse(args[0]);
            if (args.Length > 1) b = int.Parse(args[1]);
        }
        return Make(kind, word, a, b, paren >= 0);
    }

    public static SqlType Make(SqlKind kind, string word, int a, int b, bool hasArgs)
    {
        switch (kind)
        {
            case SqlKind.Decimal: return new SqlType(kind, 0, hasArgs ? a : 18, b);
            case SqlKind.Float: return hasArgs && a <= 24 ? new SqlType(SqlKind.Real) : new SqlType(kind);
            case SqlKind.Char: case SqlKind.VarChar: case SqlKind.NChar: case SqlKind.NVarChar: case SqlKind.Binary: case SqlKind.VarBinary:
                return new SqlType(kind, hasArgs ? a : word.Equals("SYSNAME", StringComparison.OrdinalIgnoreCase) ? 128 : 1);
            default: return new SqlType(kind);
        }
    }

    /// <summary>The type declared to SQLite: it keeps the SQL Server name first and picks the affinity that fits.</summary>
    public string ToDecl()
    {
        string Len(int n) => "(" + n + ")"; // MAX is kept as -1: SQLite takes only numbers there
        return Kind switch
        {
            SqlKind.Int => "INT", SqlKind.BigInt => "BIGINT", SqlKind.SmallInt => "SMALLINT", SqlKind.TinyInt => "TINYINT", SqlKind.Bit => "BIT",
            SqlKind.Float => "FLOAT", SqlKind.Real => "REAL", SqlKind.Decimal => "DECIMAL FLOAT(" + Precision + "," + Scale + ")",
            SqlKind.Money => "MONEY FLOAT", SqlKind.SmallMoney => "SMALLMONEY FLOAT", SqlKind.DateTime => "DATETIME", SqlKind.SmallDateTime => "SMALLDATETIME", SqlKind.Date => "DATE",
            SqlKind.Char => "CHAR" + Len(Length), SqlKind.VarChar => "VARCHAR" + Len(Length), SqlKind.NChar => "NCHAR" + Len(Length),
            SqlKind.NVarChar => "NVARCHAR" + Len(Length), SqlKind.Text => "TEXT", SqlKind.NText => "NTEXT", SqlKind.Binary => "BINARY BLOB" + Len(Length),
            SqlKind.VarBinary => "VARBINARY BLOB" + Len(Length), SqlKind.Image => "IMAGE BLOB", SqlKind.Guid => "UNIQUEIDENTIFIER", SqlKind.Xml => "XML TEXT", _ => "",
        };
    }

    public override string ToString() => ToDecl();
}

/// <summary>An error raised the way SQL Server raises it: number, class and message.</summary>
sealed class SqlError : Exception
{
    public readonly int Number, Class;
    public SqlError(int number, string message, int cls = 16) : base(message) { Number = number; Class = cls; Last = this; }
    /// <summary>The last error raised on this thread: SQLite keeps only the message of an error thrown inside a function.</summary>
    [ThreadStatic] public static SqlError Last;
}

static class Values
{
    public static readonly Encoding Ansi;
    static Values()
    {
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        Ansi = Encoding.GetEncoding(1252);
    }

    static readonly DateTime s_base = new(1900, 1, 1);
    public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";

    /// <summary>A datetime as SQL Server keeps it: rounded to 1/300 of a second.</summary>
    public static DateTime Round(DateTime d)
    {
        var span = d - s_base;
        long days = (long)Math.Floor(span.TotalDays);
        double ms = (span - TimeSpan.FromDays(days)).TotalMilliseconds;
        long ticks300 = (long)Math.Round(ms * 0.3, MidpointRounding.AwayFromZero);
        return s_base.AddDays(days).AddTicks((long)Math.Round(ticks300 / 0.3 * 10000));
    }

    public static string DateText(DateTime d) => Round(d).ToString(DateFormat, CultureInfo.InvariantCulture);

    static readonly string[] s_isoFormats = { DateFormat, "yyyy-MM-dd HH:mm:ss.ff", "yyyy-MM-dd HH:mm:ss.f", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd",
        "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm:ss.fff", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "yyyy.MM.dd", "HH:mm:ss", "HH:mm" };
    static readonly string[] s_dayFirst = { "d/M/yyyy", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm", "d/M/yyyy H:mm:ss.fff", "d-M-yyyy", "d.M.yyyy", "d-M-yyyy H:mm:ss", "d/M/yy", "d-M-yy", "d.M.yy" };
    static readonly string[] s_monthFirst = { "M/d/yyyy", "M/d/yyyy H:mm:ss", "M/d/yyyy H:mm", "M/d/yyyy H:mm:ss.fff", "M/d/yyyy h:mm:ss tt", "M-d-yyyy", "M.d.yyyy", "M-d-yyyy H:mm:ss", "M/d/yy", "M-d-yy", "M.d.yy",
        "MMM d yyyy", "MMM d yyyy h:mmtt", "MMM d yyyy h:mm:ss:ffftt", "MMM  d yyyy h:mmtt", "d MMM yyyy", "MMMM d, yyyy" };

    /// <summary>Reads a date string as SQL Server does under a DATEFORMAT (mdy for us_english, dmy ...).</summary>
    public static bool TryParseDate(string s, bool dayFirst, out DateTime d)
    {
        s = s.Trim();
        var inv = CultureInfo.InvariantCulture;
        if (DateTime.TryParseExact(s, s_isoFormats, inv, DateTimeStyles.AllowWhiteSpaces, out d)) return true;
        if (DateTime.TryParseExact(s, dayFirst ? s_dayFirst : s_monthFirst, inv, DateTimeStyles.AllowWhiteSpaces, out d)) return true;
        if (dayFirst && DateTime.TryParseExact(s, s_monthFirst.Skip(11).ToArray(), inv, DateTimeStyles.AllowWhiteSpaces, out d)) return true;
        return false;
    }

    public static DateTime ToDate(object v, bool dayFirst)
    {
        switch (v)
        {
            case DateTime d: return d;
            case string s:
                if (TryParseDate(s, dayFirst, out var d2)) return d2;
                throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
            case long l: return s_base.AddDays(l);
            case double f: return s_base.AddDays(f);
            case decimal m: return s_base.AddDays((double)m);
            default: throw new SqlError(206, "Operand type clash: " + v.GetType().Name + " is incompatible with datetime");
        }
    }

    static string KindName(SqlType t) => t.Kind.ToString().ToLowerInvariant();

    /// <summary>A SQLite (or CLR) value as the CLR value of a SQL Server type.</summary>
    public static object Coerce(object v, SqlType t, bool dayFirst = false)
    {
        if (v == null || v is DBNull) return null;
        var inv = CultureInfo.InvariantCulture;
        try
        {
            switch (t.Kind)
            {
                case SqlKind.Int: case SqlKind.BigInt: case SqlKind.SmallInt: case SqlKind.TinyInt:
                    return v switch
                    {
                        long l => l, bool b => b ? 1L : 0L, double f => (long)Math.Truncate(f), decimal m => (long)Math.Truncate(m),
                        string s => long.Parse(s.Trim(), NumberStyles.AllowLeadingSign, inv),
                        _ => Convert.ToInt64(v, inv),
                    };
                case SqlKind.Bit:
                    return v switch
                    {
                        bool b => b, long l => l != 0, double f => f != 0, decimal m => m != 0,
                        string s => s.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) || (!s.Trim().Equals("false", StringComparison.OrdinalIgnoreCase) && long.Parse(s.Trim(), inv) != 0),
                        _ => Convert.ToBoolean(v, inv),
                    };
                case SqlKind.Float: case SqlKind.Real:
                    return v switch { string s => double.Parse(s.Trim(), NumberStyles.Float, inv), bool b => b ? 1.0 : 0.0, _ => Convert.ToDouble(v, inv) };
                case SqlKind.Decimal: case SqlKind.Money: case SqlKind.SmallMoney:
                    {
                        decimal m = v switch { string s => decimal.Parse(s.Trim(), NumberStyles.Float, inv), double f => (decimal)f, bool b => b ? 1m : 0m, _ => Convert.ToDecimal(v, inv) };
                        int scale = t.Kind == SqlKind.Decimal ? t.Scale : 4;
                        return Math.Round(m, scale, MidpointRounding.AwayFromZero);
                    }
                case SqlKind.DateTime: case SqlKind.SmallDateTime: return Round(ToDate(v, dayFirst));
                case SqlKind.Date: return ToDate(v, dayFirst).Date;
                case SqlKind.Guid: return v switch { Guid g => g, byte[] b when b.Length == 16 => new Guid(b), _ => System.Guid.Parse(v.ToString()) };
                case SqlKind.Binary: case SqlKind.VarBinary: case SqlKind.Image:
                    return v switch { byte[] b => b, string s => Ansi.GetBytes(s), long l => BitConverter.GetBytes(l).Reverse().ToArray(), Guid g => g.ToByteArray(), _ => throw new InvalidCastException() };
                default:
                    return v switch
                    {
                        string s => s, double f => f.ToString("R", inv), decimal m => m.ToString(inv), DateTime d => d.ToString("MMM d yyyy h:mmtt", inv),
                        bool b => b ? "1" : "0", byte[] b => Ansi.GetString(b), Guid g => g.ToString().ToUpperInvariant(), _ => Convert.ToString(v, inv),
                    };
            }
        }
        catch (Exception e) when (e is not SqlError)
        {
            throw new SqlError(245, "Conversion failed when converting the " + (v is string ? "varchar" : v.GetType().Name.ToLowerInvariant()) + " value '" + v + "' to data type " + KindName(t) + ".");
        }
    }

    /// <summary>A CLR value as SQLite keeps it under a SQL Server type: numbers as INTEGER/REAL, datetimes and guids as text.</summary>
    public static object ToSqlite(object v, SqlType t, bool dayFirst = false)
    {
        if (v == null || v is DBNull) return null;
        if (t.Kind == SqlKind.Unknown) t = TypeOf(v);
        var c = Coerce(v, t, dayFirst);
        return c switch
        {
            bool b => b ? 1L : 0L, decimal m => (double)m, DateTime d => DateText(d), Guid g => g.ToString().ToUpperInvariant(),
            string s when t.Kind is SqlKind.Char or SqlKind.NChar => s.TrimEnd(' '),
            _ => c,
        };
    }

    /// <summary>The SQL Server type of a plain value, for columns and variables whose type nothing declares.</summary>
    public static SqlType TypeOf(object v) => v switch
    {
        long l => l is >= int.MinValue and <= int.MaxValue ? SqlType.Int : SqlType.BigInt,
        int => SqlType.Int, bool => SqlType.Bit, double => SqlType.Float, decimal => new SqlType(SqlKind.Decimal, 0, 38, 10),
        DateTime => SqlType.DateTime, Guid => SqlType.Guid, byte[] => SqlType.Image, string => SqlType.NVarChar, _ => SqlType.Unknown,
    };

    // ---- TDS encoding ----

    public static void WriteTypeInfo(TokenWriter w, SqlType t)
    {
        switch (t.Kind)
        {
            case SqlKind.Int: w.Byte(0x26).Byte(4); break;
            case SqlKind.BigInt: w.Byte(0x26).Byte(8); break;
            case SqlKind.SmallInt: w.Byte(0x26).Byte(2); break;
            case SqlKind.TinyInt: w.Byte(0x26).Byte(1); break;
            case SqlKind.Bit: w.Byte(0x68).Byte(1); break;
            case SqlKind.Float: w.Byte(0x6D).Byte(8); break;
            case SqlKind.Real: w.Byte(0x6D).Byte(4); break;
            case SqlKind.Decimal: w.Byte(0x6A).Byte(DecimalLength(t.Precision)).Byte(t.Precision).Byte(t.Scale); break;
            case SqlKind.Money: w.Byte(0x6E).Byte(8); break;
            case SqlKind.SmallMoney: w.Byte(0x6E).Byte(4); break;
            case SqlKind.DateTime: case SqlKind.Date: w.Byte(0x6F).Byte(8); break;
            case SqlKind.SmallDateTime: w.Byte(0x6F).Byte(4); break;
            case SqlKind.Guid: w.Byte(0x24).Byte(16); break;
            case SqlKind.Char: case SqlKind.VarChar:
                if (t.Length is -1 or > 8000) goto case SqlKind.Text;
                w.Byte(t.Kind == SqlKind.Char ? 0xAF : 0xA7).UShort(Math.Max(1, t.Length)).Raw(TokenWriter.Collation); break;
            case SqlKind.NChar: case SqlKind.NVarChar:
                if (t.Length is -1 or > 4000) goto case SqlKind.NText;
                w.Byte(t.Kind == SqlKind.NChar ? 0xEF : 0xE7).UShort(Math.Max(1, t.Length) * 2).Raw(TokenWriter.Collation); break;
            case SqlKind.Text: w.Byte(0x23).Int(int.MaxValue).Raw(TokenWriter.Collation); break;
            case SqlKind.NText: case SqlKind.Xml: w.Byte(0x63).Int(int.MaxValue - 1).Raw(TokenWriter.Collation); break;
            case SqlKind.Binary: case SqlKind.VarBinary:
                if (t.Length is -1 or > 8000) goto case SqlKind.Image;
                w.Byte(t.Kind == SqlKind.Binary ? 0xAD : 0xA5).UShort(Math.Max(1, t.Length)); break;
            case SqlKind.Image: w.Byte(0x22).Int(int.MaxValue); break;
            default: throw new InvalidOperationException("type " + t.Kind + " has no TDS form");
        }
    }

    static int DecimalLength(int precision) => precision <= 9 ? 5 : precision <= 19 ? 9 : precision <= 28 ? 13 : 17;

    /// <summary>The type actually sent: long strings and blobs go as text/ntext/image.</summary>
    public static SqlType Wire(SqlType t) => t.Kind switch
    {
        SqlKind.Char or SqlKind.VarChar when t.Length is -1 or > 8000 => new SqlType(SqlKind.Text),
        SqlKind.NChar or SqlKind.NVarChar when t.Length is -1 or > 4000 => new SqlType(SqlKind.NText),
        SqlKind.Xml => new SqlType(SqlKind.NText),
        SqlKind.Date => SqlType.DateTime, // SqlClient reads date and datetime alike, as a DateTime // SqlClient reads ntext and xml alike, as a string
        SqlKind.Binary or SqlKind.VarBinary when t.Length is -1 or > 8000 => SqlType.Image,
        _ => t,
    };

    public static void WriteValue(TokenWriter w, SqlType t, object v)
    {
        // Wire sends varchar(max), nvarchar(max) and varbinary(max) as text, ntext and image, xml
        // as ntext, and date as an 8-byte datetime, unlike SQL Server, which sends each of these
        // with its own TDS type.
        t = Wire(t);
        v = Coerce(v, t);
        switch (t.Kind)
        {
            case SqlKind.Int: case SqlKind.BigInt: case SqlKind.SmallInt: case SqlKind.TinyInt:
                {
                    if (v == null) { w.Byte(0); break; }
                    long l = (long)v;
                    // Only int is range-checked: a smallint or tinyint value out of range wraps in
                    // the casts below, unlike SQL Server, which raises an arithmetic overflow
                    // error.
                    if (t.Kind == SqlKind.Int) { if (l is < int.MinValue or > int.MaxValue) throw new SqlError(8115, "Arithmetic overflow error converting expression to data type int."); w.Byte(4).Int((int)l); }
                    else if (t.Kind == SqlKind.BigInt) w.Byte(8).Long(l);
                    else if (t.Kind == SqlKind.SmallInt) w.Byte(2).UShort((short)l);
                    else w.Byte(1).Byte((byte)l);
                    break;
                }
            case SqlKind.Bit: if (v == null) w.Byte(0); else w.Byte(1).Byte((bool)v ? 1 : 0); break;
            case SqlKind.Float: if (v == null) w.Byte(0); else w.Byte(8).Raw(BitConverter.GetBytes((double)v)); break;
            case SqlKind.Real: if (v == null) w.Byte(0); else w.Byte(4).Raw(BitConverter.GetBytes((float)(double)v)); break;
            case SqlKind.Money: case SqlKind.SmallMoney:
                {
                    if (v == null) { w.Byte(0); break; }
                    long units = (long)Math.Round((decimal)v * 10000m);
                    if (t.Kind == SqlKind.SmallMoney) w.Byte(4).Int((int)units);
                    else w.Byte(8).Int((int)(units >> 32)).Int((int)units);
                    break;
                }
            case SqlKind.Decimal:
                {
                    if (v == null) { w.Byte(0); break; }
                    decimal m = (decimal)v;
                    var big = new BigInteger(Math.Round(Math.Abs(m) * (decimal)Math.Pow(10, t.Scale)));
                    int len = DecimalLength(t.Precision);
                    var mag = big.ToByteArray(isUnsigned: true);
                    if (mag.Length > len - 1) throw new SqlError(8115, "Arithmetic overflow error converting numeric to data type numeric.");
                    var buf = new byte[len - 1];
                    Buffer.BlockCopy(mag, 0, buf, 0, mag.Length);
                    w.Byte(len).Byte(m < 0 ? 0 : 1).Raw(buf);
                    break;
                }
            case SqlKind.DateTime: case SqlKind.SmallDateTime:
                {
                    if (v == null) { w.Byte(0); break; }
                    var d = (DateTime)v;
                    int days = (int)Math.Floor((d - s_base).TotalDays);
                    var rest = d - s_base.AddDays(days);
                    if (t.Kind == SqlKind.SmallDateTime) w.Byte(4).UShort(days).UShort((int)Math.Round(rest.TotalMinutes));
                    else w.Byte(8).Int(days).Int((int)Math.Round(rest.TotalMilliseconds * 0.3));
                    break;
                }
            case SqlKind.Guid: if (v == null) w.Byte(0); else w.Byte(16).Raw(((Guid)v).ToByteArray()); break;
            case SqlKind.Char: case SqlKind.VarChar: case SqlKind.NChar: case SqlKind.NVarChar:
                {
                    if (v == null) { w.UShort(0xFFFF); break; }
                    string s = (string)v;
                    if (t.Kind is SqlKind.Char or SqlKind.NChar && s.Length < t.Length) s = s.PadRight(t.Length);
                    var b = t.IsUnicode ? Encoding.Unicode.GetBytes(s) : Ansi.GetBytes(s);
                    w.UShort(b.Length).Raw(b);
                    break;
                }
            case SqlKind.Binary: case SqlKind.VarBinary:
                if (v == null) w.UShort(0xFFFF); else w.UShort(((byte[])v).Length).Raw((byte[])v);
                break;
            case SqlKind.Text: case SqlKind.NText: case SqlKind.Image:
                {
                    if (v == null) { w.Byte(0); break; }
                    var b = v as byte[] ?? (t.Kind == SqlKind.NText ? Encoding.Unicode.GetBytes((string)v) : Ansi.GetBytes((string)v));
                    w.Byte(16).Raw(new byte[16]).Raw(new byte[8]).Int(b.Length).Raw(b);
                    break;
                }
        }
    }
}
