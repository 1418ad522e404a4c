// SQL Server stand-in: T-SQL built-in functions, LIKE and the case-insensitive collation, registered on each SQLite connection.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStub;

static class Functions
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static readonly CompareInfo Cmp = CultureInfo.GetCultureInfo("en-US").CompareInfo;

    /// <summary>SQL Server's default collation: case-insensitive, accent-sensitive, trailing blanks ignored.</summary>
    public static int Compare(string a, string b) => Cmp.Compare(a.TrimEnd(' '), b.TrimEnd(' '), CompareOptions.IgnoreCase | CompareOptions.IgnoreKanaType | CompareOptions.IgnoreWidth);

    public static void Register(SqliteConnection c, Session s)
    {
        c.CreateCollation("NOCASE", (a, b) => Compare(a, b));
        c.CreateFunction("like", (string pattern, string value) => Like(value, pattern, null), true);
        c.CreateFunction("like", (string pattern, string value, string esc) => Like(value, pattern, esc), true);
        c.CreateFunction("upper", (string v) => v?.ToUpper(Inv), true);
        c.CreateFunction("lower", (string v) => v?.ToLower(Inv), true);
        c.CreateFunction("replace", (string v, string find, string with) => v == null || find == null || with == null ? null : find.Length == 0 ? v : Regex.Replace(v, Regex.Escape(find), with.Replace("$", "$$"), RegexOptions.IgnoreCase | RegexOptions.CultureInvariant), true);
        c.CreateFunction("getdate", () => Values.DateText(DateTime.Now), false);
        c.CreateFunction("getutcdate", () => Values.DateText(DateTime.UtcNow), false);
        c.CreateFunction("t_newid", () => Guid.NewGuid().ToString().ToUpperInvariant(), false);
        c.CreateFunction("t_todt", (object v) => v == null ? null : Values.DateText(Values.ToDate(v, s.DayFirst)), false);
        c.CreateFunction("t_nz", (object v) => v is long l && l == 0 || v is double d && d == 0 ? throw new SqlError(8134, "Divide by zero error encountered.") : v, true);
        c.CreateFunction("t_num", (object v) => v is string str ? Number(str) : v, true);
        c.CreateFunction("t_add", (object a, object b) => a == null || b == null ? null : a is string x && b is string y ? x + y : Add(Number(a), Number(b)), true);
        c.CreateFunction("t_dateadd", (string part, object n, object d) => n == null || d == null ? null : Values.DateText(DateAdd(part, System.Convert.ToDouble(Number(n), Inv), Values.ToDate(d, s.DayFirst))), false);
        c.CreateFunction("t_datediff", (string part, object a, object b) => a == null || b == null ? (long?)null : DateDiff(part, Values.ToDate(a, s.DayFirst), Values.ToDate(b, s.DayFirst)), false);
        c.CreateFunction("t_datepart", (string part, object d) => d == null ? (long?)null : DatePart(part, Values.ToDate(d, s.DayFirst)), false);
        c.CreateFunction("t_datename", (string part, object d) => d == null ? null : DateName(part, Values.ToDate(d, s.DayFirst)), false);
        c.CreateFunction("t_convert", (string type, object v, object style, string from) => Functions.Convert(SqlType.Parse(type), v, style == null ? 0 : System.Convert.ToInt32(style), from, s.DayFirst), false);
        c.CreateFunction("t_tryconvert", (string type, object v, object style, string from) => { try { return Functions.Convert(SqlType.Parse(type), v, style == null ? 0 : System.Convert.ToInt32(style), from, s.DayFirst); } catch (SqlError) { return null; } }, false);
        c.CreateFunction("t_format", (object v, string fmt, string culture, long date) => Format(v, fmt, culture, date != 0, s.DayFirst), false);
        c.CreateFunction("t_hashbytes", (string alg, object v, long unicode) => HashBytes(alg, v, unicode != 0), true);
        c.CreateFunction("t_store", (string type, object v) => Store(SqlType.Parse(type), v, s.DayFirst), false);
        c.CreateFunction("t_len", (object v) => v == null ? (long?)null : Text(v).TrimEnd(' ').Length, true);
        // Non-binary values are counted as characters of their text, so an nvarchar value gives
        // one per character and an int gives its digit count; SQL Server's DATALENGTH counts
        // bytes, two per nvarchar character and 4 for any int.
        c.CreateFunction("t_datalength", (object v) => v == null ? (long?)null : v is byte[] b ? b.Length : Text(v).Length, true);
        c.CreateFunction("t_charindex", (string find, string v, object start) => CharIndex(find, v, start), true);
        c.CreateFunction("t_substring", (object v, long start, long len) => Substring(v, start, len), true);
        c.CreateFunction("t_left", (object v, long n) => v == null ? null : Substring(v, 1, n), true);
        c.CreateFunction("t_right", (object v, long n) => v == null ? null : Right(Text(v), n), true);
        c.CreateFunction("t_replicate", (object v, long n) => v == null || n < 0 ? null : string.Concat(Enumerable.Repeat(Text(v), (int)n)), true);
        c.CreateFunction("t_space", (long n) => n < 0 ? null : new string(' ', (int)n), true);
        c.CreateFunction("t_reverse", (object v) => v == null ? null : new string(Text(v).Reverse().ToArray()), true);
        c.CreateFunction("t_stuff", (object v, long start, long len, object with) => Stuff(v, start, len, with), true);
        c.CreateFunction("t_str", (object v, long len, long dec) => v == null ? null : Str(System.Convert.ToDouble(Number(v), Inv), (int)len, (int)dec), true);
        c.CreateFunction("t_round", (object v, long n, long trunc) => Round(v, (int)n, trunc != 0), true);
        c.CreateFunction("t_floor", (object v) => v == null ? null : Number(v) is long l ? l : (object)Math.Floor(System.Convert.ToDouble(Number(v), Inv)), true);
        c.CreateFunction("t_ceiling", (object v) => v == null ? null : Number(v) is long l ? l : (object)Math.Ceiling(System.Convert.ToDouble(Number(v), Inv)), true);
        // Both arguments and the result are doubles here, so POWER(2, -1) gives 0.5; SQL Server
        // returns the type of the first argument, which gives 0 for an int base.
        c.CreateFunction("t_power", (double a, double b) => Math.Pow(a, b), true);
        c.CreateFunction("t_sqrt", (double a) => Math.Sqrt(a), true);
        // The result is always an integer here, while SQL Server's SIGN returns the argument's own
        // type, such as -1.0 for a decimal argument.
        c.CreateFunction("t_sign", (double a) => (long)Math.Sign(a), true);
        c.CreateFunction("t_isnumeric", (object v) => v == null ? 0L : v is long or double ? 1L : double.TryParse(Text(v), NumberStyles.Any, Inv, out _) ? 1L : 0L, true);
        c.CreateFunction("t_isdate", (object v) => v is string str && Values.TryParseDate(str, s.DayFirst, out _) ? 1L : 0L, false);
        c.CreateFunction("t_ascii", (object v) => v == null || Text(v).Length == 0 ? (long?)null : Values.Ansi.GetBytes(Text(v)[..1])[0], true);
        // The (byte) cast keeps only the low eight bits, so 256 gives character 0 here, whereas
        // SQL Server's CHAR returns NULL for codes outside 0 to 255.
        c.CreateFunction("t_char", (object n) => n == null ? null : Values.Ansi.GetString(new[] { (byte)System.Convert.ToInt64(n) }), true);
        c.CreateFunction("t_objid", (string name) => ObjectId(name), true);
        c.CreateFunction("t_object_id", (string name) => s.ObjectId(name, null), false);
        c.CreateFunction("t_object_id", (string name, string type) => s.ObjectId(name, type), false);
        c.CreateFunction("t_typeid", (string decl) => (long)TypeId(SqlType.Parse(decl)), true);
        // The name is the kind's enum name in lower case, so the Guid kind reads "guid" here,
        // where SQL Server names that type uniqueidentifier.
        c.CreateFunction("t_typename", (string decl) => SqlType.Parse(decl).Kind.ToString().ToLowerInvariant(), true);
        c.CreateFunction("t_typelen", (string decl) => (long)TypeLength(SqlType.Parse(decl)), true);
        c.CreateFunction("t_charlen", (string decl) => { var t = SqlType.Parse(decl); return t.IsString ? (t.Kind == SqlKind.Xml ? -1 : t.Length) : (long?)null; }, true);
        c.CreateFunction("t_prec", (string decl) => (long)SqlType.Parse(decl).Precision, true);
        c.CreateFunction("t_scale", (string decl) => (long)SqlType.Parse(decl).Scale, true);
        c.CreateFunction("t_bitand", (long a, long b) => a & b, true);
        c.CreateFunction("t_bitxor", (long a, long b) => a ^ b, true);
    }

    public static string Text(object v) => v switch { null => null, string s => s, double d => d.ToString("R", Inv), byte[] b => Values.Ansi.GetString(b), _ => System.Convert.ToString(v, Inv) };

    /// <summary>Text used in arithmetic becomes a number, as SQL Server converts it (error 245 when it can't).</summary>
    public static object Number(object v)
    {
        if (v is not string s) return v;
        s = s.Trim();
        if (long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, out long l)) return l;
        if (double.TryParse(s, NumberStyles.Float, Inv, out double d)) return d;
        throw new SqlError(245, "Conversion failed when converting the varchar value '" + s + "' to data type int.");
    }

    static object Add(object a, object b) => a is long x && b is long y ? x + y : (object)(System.Convert.ToDouble(a, Inv) + System.Convert.ToDouble(b, Inv));

    static readonly Dictionary<string, Regex> s_like = new();

    /// <summary>T-SQL LIKE: % _ [set] [^set], case-insensitive, trailing blanks of the value ignored.</summary>
    public static bool Like(string value, string pattern, string esc)
    {
        if (value == null || pattern == null) return false;
        Regex re;
        lock (s_like)
        {
            if (!s_like.TryGetValue(pattern + "\0" + esc, out re))
            {
                var sb = new StringBuilder("^");
                for (int i = 0; i < pattern.Length; i++)
                {
                    char ch = pattern[i];
                    if (esc != null && esc.Length > 0 && ch == esc[0] && i + 1 < pattern.Length) { sb.Append(Regex.Escape(pattern[++i].ToString())); continue; }
                    if (ch == '%') sb.Append(".*");
                    else if (ch == '_') sb.Append('.');
                    else if (ch == '[')
                    {
                        int end = pattern.IndexOf(']', i + 1);
                        if (end < 0) { sb.Append("\\["); continue; }
                        string set = pattern.Substring(i + 1, end - i - 1);
                        bool neg = set.StartsWith('^');
                        if (neg) set = set[1..];
                        sb.Append('[').Append(neg ? "^" : "").Append(set.Replace("\\", "\\\\").Replace("[", "\\[")).Append(']');
                        i = end;
                    }
                    else sb.Append(Regex.Escape(ch.ToString()));
                }
                sb.Append(" *$");
                re = new Regex(sb.ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
                s_like[pattern + "\0" + esc] = re;
            }
        }
        return re.IsMatch(value);
    }

    static string Part(string p) => p.Trim('\'').ToLowerInvariant() switch
    {
        "yy" or "yyyy" or "year" => "year", "qq" or "q" or "quarter" => "quarter", "mm" or "m" or "month" => "month",
        "dy" or "y" or "dayofyear" => "dayofyear", "dd" or "d" or "day" => "day", "wk" or "ww" or "week" => "week",
        "dw" or "w" or "weekday" => "weekday", "hh" or "hour" => "hour", "mi" or "n" or "minute" => "minute",
        "ss" or "s" or "second" => "second", "ms" or "millisecond" => "millisecond",
        var x => throw new SqlError(155, "'" + x + "' is not a recognized datepart option."),
    };

    static DateTime DateAdd(string part, double n, DateTime d)
    {
        int i = (int)Math.Truncate(n);
        return Part(part) switch
        {
            "year" => d.AddYears(i), "quarter" => d.AddMonths(3 * i), "month" => d.AddMonths(i), "dayofyear" or "day" or "weekday" => d.AddDays(i),
            "week" => d.AddDays(7 * i), "hour" => d.AddHours(i), "minute" => d.AddMinutes(i), "second" => d.AddSeconds(i), _ => d.AddMilliseconds(i),
        };
    }

    static long DateDiff(string part, DateTime a, DateTime b) => Part(part) switch
    {
        "year" => b.Year - a.Year,
        "quarter" => (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3,
        "month" => (b.Year - a.Year) * 12 + b.Month - a.Month,
        "dayofyear" or "day" or "weekday" => (long)(b.Date - a.Date).TotalDays,
        "week" => (long)((b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7),
        "hour" => (long)(Trunc(b, TimeSpan.TicksPerHour) - Trunc(a, TimeSpan.TicksPerHour)).TotalHours,
        "minute" => (long)(Trunc(b, TimeSpan.TicksPerMinute) - Trunc(a, TimeSpan.TicksPerMinute)).TotalMinutes,
        "second" => (long)(Trunc(b, TimeSpan.TicksPerSecond) - Trunc(a, TimeSpan.TicksPerSecond)).TotalSeconds,
        _ => (long)(b - a).TotalMilliseconds,
    };

    static DateTime Trunc(DateTime d, long unit) => new(d.Ticks - d.Ticks % unit);

    static long DatePart(string part, DateTime d) => Part(part) switch
    {
        "year" => d.Year, "quarter" => (d.Month - 1) / 3 + 1, "month" => d.Month, "dayofyear" => d.DayOfYear, "day" => d.Day,
        "week" => Inv.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday), "weekday" => (int)d.DayOfWeek + 1,
        "hour" => d.Hour, "minute" => d.Minute, "second" => d.Second, _ => d.Millisecond,
    };

    static string DateName(string part, DateTime d) => Part(part) switch
    {
        "month" => d.ToString("MMMM", Inv), "weekday" => d.ToString("dddd", Inv), _ => DatePart(part, d).ToString(Inv),
    };

    static object CharIndex(string find, string v, object start)
    {
        if (find == null || v == null) return null;
        int from = start == null ? 0 : Math.Max(0, System.Convert.ToInt32(start) - 1);
        if (from > v.Length) return 0L;
        // An empty search string makes IndexOf return the start position, so the result here is
        // that position plus one, whereas SQL Server's CHARINDEX returns 0 for an empty search
        // string.
        int i = Cmp.IndexOf(v, find, from, CompareOptions.IgnoreCase);
        return (long)(i + 1);
    }

    static object Substring(object v, long start, long len)
    {
        if (v == null) return null;
        if (len < 0) throw new SqlError(537, "Invalid length parameter passed to the LEFT or SUBSTRING function.");
        if (v is byte[] b)
        {
            long f = Math.Max(1, start), e = Math.Min(b.Length + 1, start + len);
            return e <= f ? Array.Empty<byte>() : b.Skip((int)f - 1).Take((int)(e - f)).ToArray();
        }
        string s = Text(v);
        long from = Math.Max(1, start), end = Math.Min(s.Length + 1, start + len);
        return end <= from ? "" : s.Substring((int)from - 1, (int)(end - from));
    }

    /// <summary>FORMAT(value, format[, culture]): .NET's formatting of a number or date, in the session language's culture (us_english) when none is given.</summary>
    static string Format(object v, string fmt, string culture, bool date, bool dayFirst)
    {
        if (v == null || fmt == null) return null;
        CultureInfo ci;
        try { ci = culture == null ? CultureInfo.GetCultureInfo("en-US") : CultureInfo.GetCultureInfo(culture); }
        catch (CultureNotFoundException) { throw new SqlError(9818, "The culture parameter '" + culture + "' provided in the function call is not supported."); }
        try
        {
            if (date) return Values.ToDate(v, dayFirst).ToString(fmt, ci);
            return Number(v) switch { long l => l.ToString(fmt, ci), double d => d.ToString(fmt, ci), var n => System.Convert.ToDecimal(n, Inv).ToString(fmt, ci) };
        }
        catch (FormatException) { return null; }
    }

    /// <summary>HASHBYTES: the hash of the value's bytes (varchar as code page 1252, nvarchar as UTF-16).</summary>
    static byte[] HashBytes(string alg, object v, bool unicode)
    {
        if (v == null) return null;
        byte[] data = v as byte[] ?? (unicode ? Encoding.Unicode.GetBytes(Text(v)) : Values.Ansi.GetBytes(Text(v)));
        // Algorithm names other than these give NULL, including MD2 and MD4, which SQL Server's
        // HASHBYTES still computes.
        return alg?.ToUpperInvariant() switch
        {
            "SHA" or "SHA1" => System.Security.Cryptography.SHA1.HashData(data),
            "MD5" => System.Security.Cryptography.MD5.HashData(data),
            "SHA2_256" => System.Security.Cryptography.SHA256.HashData(data),
            "SHA2_512" => System.Security.Cryptography.SHA512.HashData(data),
            _ => null,
        };
    }

    static string Right(string s, long n) => n < 0 ? throw new SqlError(536, "Invalid length parameter passed to the RIGHT function.") : n >= s.Length ? s : s[^(int)n..];

    static object Stuff(object v, long start, long len, object with)
    {
        if (v == null) return null;
        string s = Text(v);
        if (start < 1 || start > s.Length || len < 0) return null;
        int l = (int)Math.Min(len, s.Length - start + 1);
        return s.Remove((int)start - 1, l).Insert((int)start - 1, Text(with) ?? "");
    }

    static string Str(double v, int len, int dec)
    {
        string s = Math.Round(v, Math.Min(16, dec), MidpointRounding.AwayFromZero).ToString("F" + dec, Inv);
        return s.Length > len ? new string('*', len) : s.PadLeft(len);
    }

    static object Round(object v, int n, bool trunc)
    {
        if (v == null) return null;
        v = Number(v);
        if (v is long l)
        {
            if (n >= 0) return l;
            long p = (long)Math.Pow(10, -n);
            return trunc ? l / p * p : (long)Math.Round((decimal)l / p, MidpointRounding.AwayFromZero) * p;
        }
        decimal m = (decimal)System.Convert.ToDouble(v, Inv);
        decimal f = (decimal)Math.Pow(10, n);
        decimal r = trunc ? Math.Truncate(m * f) / f : Math.Round(m * f, MidpointRounding.AwayFromZero) / f;
        return (double)r;
    }

    public static long ObjectId(string name) => name == null ? 0 : (long)((uint)StableHash(name.ToLowerInvariant()) & 0x7FFFFFFF) | 0x1000;

    static int StableHash(string s) { unchecked { int h = 23; foreach (char ch in s) h = h * 31 + ch; return h; } }

    /// <summary>SQL Server's system type ids (syscolumns.xtype, sys.columns.system_type_id).</summary>
    static int TypeId(SqlType t) => t.Kind switch
    {
        SqlKind.Int => 56, SqlKind.BigInt => 127, SqlKind.SmallInt => 52, SqlKind.TinyInt => 48, SqlKind.Bit => 104, SqlKind.Float => 62, SqlKind.Real => 59,
        SqlKind.Decimal => 106, SqlKind.Money => 60, SqlKind.SmallMoney => 122, SqlKind.DateTime => 61, SqlKind.SmallDateTime => 58, SqlKind.Date => 40, SqlKind.Char => 175,
        SqlKind.VarChar => 167, SqlKind.NChar => 239, SqlKind.NVarChar => 231, SqlKind.Text => 35, SqlKind.NText => 99, SqlKind.Binary => 173,
        SqlKind.VarBinary => 165, SqlKind.Image => 34, SqlKind.Guid => 36, SqlKind.Xml => 241, _ => 0,
    };

    static int TypeLength(SqlType t) => t.Kind switch
    {
        SqlKind.Int => 4, SqlKind.BigInt => 8, SqlKind.SmallInt => 2, SqlKind.TinyInt => 1, SqlKind.Bit => 1, SqlKind.Float => 8, SqlKind.Real => 4,
        SqlKind.Decimal => t.Precision <= 9 ? 5 : t.Precision <= 19 ? 9 : t.Precision <= 28 ? 13 : 17, SqlKind.Money => 8, SqlKind.SmallMoney => 4,
        SqlKind.DateTime => 8, SqlKind.SmallDateTime => 4, SqlKind.Date => 3, SqlKind.Guid => 16, SqlKind.Text or SqlKind.NText or SqlKind.Image => 16,
        SqlKind.NChar or SqlKind.NVarChar => t.Length == -1 ? -1 : t.Length * 2, SqlKind.Xml => -1, _ => t.Length,
    };

    /// <summary>A value assigned to a column: converted to the column's type and checked against its length.</summary>
    public static object Store(SqlType t, object v, bool dayFirst)
    {
        if (v == null) return null;
        if (t.Kind == SqlKind.Unknown) return v;
        if (t.Kind == SqlKind.Xml) return Xml.Store(Text(v));
        object r = Values.ToSqlite(v is string s && t.IsNumber && !t.IsInteger ? Number(s) : v, t, dayFirst);
        if (r is string str && t.IsString && t.Length > 0 && str.TrimEnd(' ').Length > t.Length)
            throw new SqlError(8152, "String or binary data would be truncated.");
        return r;
    }

    /// <summary>CAST and CONVERT, with the date styles of CONVERT.</summary>
    public static object Convert(SqlType t, object v, int style, string from, bool dayFirst)
    {
        if (v == null) return null;
        var src = SqlType.Parse(from);
        if (t.Kind == SqlKind.Xml) return Xml.Store(Text(v));
        if (t.IsString)
        {
            string s;
            if (src.IsDate)
                s = DateStyle(Values.ToDate(v, dayFirst), style);
            else if (src.Kind is SqlKind.Money or SqlKind.SmallMoney)
                s = System.Convert.ToDecimal(Number(v), Inv).ToString(style == 1 ? "#,0.00" : "0.00", Inv);
            else if (src.Kind == SqlKind.Decimal)
                s = System.Convert.ToDecimal(Number(v), Inv).ToString("F" + src.Scale, Inv);
            else if (src.Kind is SqlKind.Float or SqlKind.Real || v is double)
                s = FloatText(System.Convert.ToDouble(Number(v), Inv));
            else if (v is byte[] bin && style is 1 or 2)
                s = (style == 1 ? "0x" : "") + System.Convert.ToHexString(bin);
            else if (src.Kind == SqlKind.Bit)
                s = System.Convert.ToInt64(Number(v)) != 0 ? "1" : "0";
            else s = Text(v);
            int len = t.IsLegacyLob ? -1 : t.Length == 0 ? 30 : t.Length;
            // Text longer than the target length is cut to that length whatever the source type,
            // so an int 123 converted to varchar(2) gives "12" here; SQL Server gives "*" when an
            // int, smallint or tinyint does not fit a char or varchar.
            if (len > 0 && s.Length > len) s = s[..len];
            return s;
        }
        if (t.IsDate)
        {
            var d = v is string str && style != 0 ? ParseStyle(str, style, dayFirst) : Values.ToDate(v, dayFirst);
            return Values.DateText(t.Kind == SqlKind.Date ? d.Date : d);
        }
        if (t.IsNumber && v is string)
        {
            string txt = ((string)v).Trim();
            if (t.IsInteger && t.Kind != SqlKind.Bit && !long.TryParse(txt, NumberStyles.AllowLeadingSign, Inv, out _))
                throw new SqlError(245, "Conversion failed when converting the varchar value '" + v + "' to data type " + t.Kind.ToString().ToLowerInvariant() + ".");
            if (!t.IsInteger && !double.TryParse(txt, NumberStyles.Float, Inv, out _))
                throw new SqlError(8114, "Error converting data type varchar to " + t.Kind.ToString().ToLowerInvariant() + ".");
        }
        if (t.IsNumber && src.IsDate)
        {
            var days = (Values.ToDate(v, dayFirst) - new DateTime(1900, 1, 1)).TotalDays;
            return t.IsInteger ? (long)Math.Round(days) : days;
        }
        var c = Values.ToSqlite(v, t, dayFirst);
        if (t.Kind == SqlKind.Decimal && c is double dd) return Math.Round(dd, t.Scale, MidpointRounding.AwayFromZero);
        if (t.IsString && c is string cs && t.Length > 0 && cs.Length > t.Length) return cs[..t.Length];
        return c;
    }

    static string FloatText(double d)
    {
        if (d == Math.Floor(d) && Math.Abs(d) < 1e15) return d.ToString("0", Inv);
        string s = d.ToString("G6", Inv);
        return s.Contains('E') ? d.ToString("0.#####e+000", Inv) : s;
    }

    static string DateStyle(DateTime d, int style) => style switch
    {
        1 => d.ToString("MM/dd/yy", Inv), 101 => d.ToString("MM/dd/yyyy", Inv), 2 => d.ToString("yy.MM.dd", Inv), 102 => d.ToString("yyyy.MM.dd", Inv),
        3 => d.ToString("dd/MM/yy", Inv), 103 => d.ToString("dd/MM/yyyy", Inv), 4 => d.ToString("dd.MM.yy", Inv), 104 => d.ToString("dd.MM.yyyy", Inv),
        5 => d.ToString("dd-MM-yy", Inv), 105 => d.ToString("dd-MM-yyyy", Inv), 6 => d.ToString("dd MMM yy", Inv), 106 => d.ToString("dd MMM yyyy", Inv),
        7 => d.ToString("MMM dd, yy", Inv), 107 => d.ToString("MMM dd, yyyy", Inv), 8 or 108 => d.ToString("HH:mm:ss", Inv),
        10 => d.ToString("MM-dd-yy", Inv), 110 => d.ToString("MM-dd-yyyy", Inv), 11 => d.ToString("yy/MM/dd", Inv), 111 => d.ToString("yyyy/MM/dd", Inv),
        12 => d.ToString("yyMMdd", Inv), 112 => d.ToString("yyyyMMdd", Inv), 20 or 120 => d.ToString("yyyy-MM-dd HH:mm:ss", Inv),
        21 or 121 => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv), 126 => d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv), 114 => d.ToString("HH:mm:ss:fff", Inv),
        _ => d.ToString("MMM", Inv) + " " + d.Day.ToString(Inv).PadLeft(2) + " " + d.Year + " " + d.ToString("%h", Inv).PadLeft(2) + d.ToString(":mmtt", Inv),
    };

    static DateTime ParseStyle(string s, int style, bool dayFirst)
    {
        string[] f = style switch
        {
            101 or 1 or 110 or 10 => new[] { "M/d/yyyy", "M-d-yyyy", "M/d/yy", "M-d-yy", "M/d/yyyy H:mm:ss", "M/d/yyyy H:mm" },
            103 or 3 or 105 or 5 or 104 or 4 => new[] { "d/M/yyyy", "d-M-yyyy", "d.M.yyyy", "d/M/yy", "d-M-yy", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm" },
            111 or 11 => new[] { "yyyy/M/d", "yy/M/d" },
            112 or 12 => new[] { "yyyyMMdd", "yyMMdd" },
            _ => null,
        };
        if (f != null && DateTime.TryParseExact(s.Trim(), f, Inv, DateTimeStyles.AllowWhiteSpaces, out var d)) return d;
        return Values.ToDate(s, dayFirst);
    }
}
