// Stand-in for Microsoft SQL Server: SQL Server's data types and its conversions between them.
// Values are kept as SQLite holds them: integers as long, decimals as double, dates as
// 'yyyy-MM-dd HH:mm:ss.fff' text, strings, byte arrays; nulls as null.
using System;
using System.Globalization;
using System.Text.RegularExpressions;

namespace SqlServer
{
    // In the order of SQL Server's type precedence, lowest first.
    enum K { Null, Bin, Str, Guid, Bit, TinyInt, SmallInt, Int, BigInt, Money, Decimal, Float, DateTime }

    sealed class ST
    {
        public K K; public int Len; public int Prec; public int Scale; public bool Fixed;
        public ST(K k, int len = 0, int prec = 0, int scale = 0, bool fix = false) { K = k; Len = len; Prec = prec; Scale = scale; Fixed = fix; }
        public bool Numeric => K >= K.Bit && K <= K.Float;
        public bool Integer => K >= K.Bit && K <= K.BigInt;
        public static readonly ST Int = new ST(K.Int), BigInt = new ST(K.BigInt), Float = new ST(K.Float), Date = new ST(K.DateTime),
            Str = new ST(K.Str, 8000), Null = new ST(K.Null), Bit = new ST(K.Bit), Bin = new ST(K.Bin, -1);
        public static ST Max(ST a, ST b)
        {
            if (a == null || a.K == K.Null) return b ?? a;
            if (b == null || b.K == K.Null) return a;
            if (a.K == K.Decimal && b.K == K.Decimal) return new ST(K.Decimal, 0, Math.Max(a.Prec, b.Prec), Math.Max(a.Scale, b.Scale));
            if (a.K == K.Str && b.K == K.Str) return new ST(K.Str, a.Len < 0 || b.Len < 0 ? -1 : Math.Max(a.Len, b.Len));
            return a.K >= b.K ? a : b;
        }
        public string Code => K.ToString();
    }

    sealed class SqlError : Exception
    {
        public int Number, Class;
        public SqlError(int number, string message, int cls = 16) : base(message) { Number = number; Class = cls; }
    }

    static class Conv
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";
        static readonly DateTime Base = new DateTime(1900, 1, 1);

        public static string KindName(K k) => k switch
        {
            K.Bin => "varbinary", K.Str => "varchar", K.Guid => "uniqueidentifier", K.Bit => "bit", K.TinyInt => "tinyint",
            K.SmallInt => "smallint", K.Int => "int", K.BigInt => "bigint", K.Money => "money", K.Decimal => "numeric",
            K.Float => "float", K.DateTime => "datetime", _ => "sql_variant"
        };

        static SqlError Fail(object v, K to) => new SqlError(to == K.DateTime ? 241 : 245, to == K.DateTime
            ? "Conversion failed when converting date and/or time from character string."
            : $"Conversion failed when converting the {(v is string ? "varchar value" : "value")} '{v}' to data type {KindName(to)}.");

        // Any stored or client value to the stored form of type t. style: CONVERT's style, src: the static type of v.
        public static object To(object v, ST t, int? style = null, K src = K.Null, int srcScale = -1)
        {
            if (v == null || v is DBNull) return null;
            if (v is bool b) v = b ? 1L : 0L;
            if (v is int || v is short || v is byte || v is sbyte || v is ushort || v is uint) v = Convert.ToInt64(v);
            if (v is decimal m) v = (double)m;
            if (v is float f) v = (double)f;
            if (v is DateTime d0) v = d0.ToString(DateFormat, Inv);
            if (v is Guid g) v = g.ToString().ToUpperInvariant();
            switch (t.K)
            {
                case K.Null: return v;
                case K.Str:
                    string s = v is byte[] bytes ? Text(bytes) : ToText(v, src, style, srcScale);
                    if (t.Len > 0 && s.Length > t.Len) s = s.Substring(0, t.Len);
                    return s;
                case K.Bin:
                    return v is byte[] ? v : v is string s2 ? System.Text.Encoding.Default.GetBytes(s2) : BitConverter.GetBytes(Convert.ToInt64(v));
                case K.Guid:
                    return v is string gs && System.Guid.TryParse(gs, out var gg) ? gg.ToString().ToUpperInvariant() : throw Fail(v, K.Guid);
                case K.DateTime:
                    DateTime dt = v is string ds ? ParseDate(ds, style) : v is double dd ? Base.AddDays(dd) : v is long dl ? Base.AddDays(dl) : throw Fail(v, K.DateTime);
                    if (t.Len == 1) dt = dt.Date;
                    return dt.ToString(DateFormat, Inv);
                case K.Float: return ToDouble(v, K.Float);
                case K.Decimal: case K.Money:
                    {
                        double x = ToDouble(v, t.K);
                        double r = Math.Round(x, t.K == K.Money ? 4 : t.Scale, MidpointRounding.AwayFromZero);
                        return r == Math.Floor(r) && Math.Abs(r) < 9e15 ? (object)(long)r : r;
                    }
                default:
                    {
                        long x;
                        if (v is long l) x = l;
                        else if (v is double dv) x = (long)Math.Truncate(dv);
                        else if (v is string str)
                        {
                            str = str.Trim();
                            if (t.K == K.Bit && (str.Equals("true", StringComparison.OrdinalIgnoreCase) || str.Equals("false", StringComparison.OrdinalIgnoreCase)))
                                return str.Length == 4 ? 1L : 0L;
                            if (str.Length == 0) x = 0;
                            else if (!long.TryParse(str, NumberStyles.AllowLeadingSign, Inv, out x)) throw Fail(v, t.K);
                        }
                        else throw Fail(v, t.K);
                        if (t.K == K.Bit) return x != 0 ? 1L : 0L;
                        return x;
                    }
            }
        }

        public static double ToDouble(object v, K to)
        {
            if (v is long l) return l;
            if (v is double d) return d;
            if (v is string s)
            {
                s = s.Trim();
                if (s.Length == 0 && to == K.Float) return 0;
                if (double.TryParse(s, NumberStyles.Float, Inv, out var r)) return r;
            }
            throw Fail(v, to);
        }

        static string Text(byte[] b) => System.Text.Encoding.Default.GetString(b);

        static string ToText(object v, K src, int? style, int srcScale)
        {
            if (v is string s)
            {
                if ((src == K.DateTime || (src == K.Null && style != null)) && IsStoredDate(s)) return FormatDate(DateTime.ParseExact(s, DateFormat, Inv), style ?? 121);
                return s;
            }
            if (v is long l) return srcScale > 0 ? ((double)l).ToString("F" + srcScale, Inv) : l.ToString(Inv);
            if (v is double d)
            {
                if (srcScale >= 0 && src != K.Float) return d.ToString("F" + srcScale, Inv);
                return d.ToString("0.##############", Inv);
            }
            return Convert.ToString(v, Inv);
        }

        static readonly Regex Stored = new Regex(@"^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$");
        public static bool IsStoredDate(string s) => Stored.IsMatch(s);

        public static string FormatDate(DateTime d, int style)
        {
            switch (style)
            {
                case 1: return d.ToString("MM/dd/yy", Inv);
                case 101: return d.ToString("MM/dd/yyyy", Inv);
                case 3: return d.ToString("dd/MM/yy", Inv);
                case 103: return d.ToString("dd/MM/yyyy", Inv);
                case 4: return d.ToString("dd.MM.yy", Inv);
                case 104: return d.ToString("dd.MM.yyyy", Inv);
                case 5: return d.ToString("dd-MM-yy", Inv);
                case 105: return d.ToString("dd-MM-yyyy", Inv);
                case 8: case 108: return d.ToString("HH:mm:ss", Inv);
                case 112: return d.ToString("yyyyMMdd", Inv);
                case 114: return d.ToString("HH:mm:ss:fff", Inv);
                case 23: return d.ToString("yyyy-MM-dd", Inv);
                case 20: case 120: return d.ToString("yyyy-MM-dd HH:mm:ss", Inv);
                case 0: case 100: return d.ToString("MMM dd yyyy h:mmtt", Inv);
                default: return d.ToString(DateFormat, Inv);
            }
        }

        // Date strings as the program sends them: dd/MM/yyyy [HH:mm[:ss]] (language dmy), ISO, yyyyMMdd.
        static readonly Regex Dmy = new Regex(@"^(\d{1,4})[/\-.](\d{1,2})[/\-.](\d{1,4})(?:[ T]+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:[.:](\d{1,3}))?)?\s*([aApP])?\.?\s*[mM]?\.?)?$");
        public static DateTime ParseDate(string s, int? style = null)
        {
            s = s.Trim();
            if (s.Length == 0) return Base;
            if (s.Length == 8 && long.TryParse(s, out _)) return DateTime.ParseExact(s, "yyyyMMdd", Inv);
            var m = Dmy.Match(s);
            if (!m.Success)
            {
                var t = Regex.Match(s, @"^(\d{1,2}):(\d{1,2})(?::(\d{1,2}))?$");
                if (t.Success) return Base.AddHours(int.Parse(t.Groups[1].Value)).AddMinutes(int.Parse(t.Groups[2].Value)).AddSeconds(t.Groups[3].Success ? int.Parse(t.Groups[3].Value) : 0);
                if (DateTime.TryParse(s, Inv, DateTimeStyles.None, out var any)) return any;
                throw Fail(s, K.DateTime);
            }
            int a = int.Parse(m.Groups[1].Value), b = int.Parse(m.Groups[2].Value), c = int.Parse(m.Groups[3].Value);
            int y, mo, d;
            if (m.Groups[1].Value.Length == 4) { y = a; mo = b; d = c; }
            else if (style == 101 || style == 1) { mo = a; d = b; y = c; }
            else { d = a; mo = b; y = c; }
            if (y < 100) y += y < 50 ? 2000 : 1900;
            int h = m.Groups[4].Success ? int.Parse(m.Groups[4].Value) : 0;
            if (m.Groups[8].Success) { bool pm = char.ToLower(m.Groups[8].Value[0]) == 'p'; if (pm && h < 12) h += 12; if (!pm && h == 12) h = 0; }
            try
            {
                return new DateTime(y, mo, d, h, m.Groups[5].Success ? int.Parse(m.Groups[5].Value) : 0, m.Groups[6].Success ? int.Parse(m.Groups[6].Value) : 0)
                    .AddMilliseconds(m.Groups[7].Success ? int.Parse(m.Groups[7].Value.PadRight(3, '0')) : 0);
            }
            catch (ArgumentOutOfRangeException) { throw new SqlError(242, "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value."); }
        }

        // A stored value as the .NET value that the TDS writer sends for type t.
        public static object Out(object v, ST t)
        {
            if (v == null || v is DBNull) return null;
            switch (t.K)
            {
                case K.Str: var s = (string)To(v, new ST(K.Str)); return t.Fixed && t.Len > 0 && t.Len <= 4000 ? s.PadRight(t.Len) : s;
                case K.Bin: return To(v, ST.Bin);
                case K.Guid: return System.Guid.Parse((string)To(v, t));
                case K.DateTime: return DateTime.ParseExact((string)To(v, ST.Date), DateFormat, Inv);
                case K.Float: return ToDouble(v, K.Float);
                case K.Decimal: case K.Money: return Math.Round((decimal)ToDouble(v, t.K), t.K == K.Money ? 4 : t.Scale, MidpointRounding.AwayFromZero);
                case K.Bit: return (long)To(v, t) != 0;
                default: return (long)To(v, t);
            }
        }

        // The type of a value whose static type is unknown.
        public static ST TypeOf(object v) => v switch
        {
            null => ST.Null,
            long l => l >= int.MinValue && l <= int.MaxValue ? ST.Int : ST.BigInt,
            double _ => ST.Float,
            byte[] _ => ST.Bin,
            string s => IsStoredDate(s) ? ST.Date : new ST(K.Str, -1),
            _ => ST.Str
        };
    }
}
