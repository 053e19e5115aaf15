// Stand-in for Microsoft SQL Server: SQL Server's built-in functions, LIKE and its case-insensitive,
// trailing-space-insensitive collation, as SQLite functions on each session's connection.
using System;
using System.Collections.Concurrent;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServer
{
    static class Functions
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture, Es = new CultureInfo("es-ES");
        static object N(object o) => o is DBNull ? null : o;
        static string S(object o) => o == null || o is DBNull ? null : Convert.ToString(o, Inv);
        static DateTime D(object o) => DateTime.ParseExact((string)Conv.To(N(o), ST.Date), Conv.DateFormat, Inv);
        static string Fmt(DateTime d) => d.ToString(Conv.DateFormat, Inv);

        // SQL Server errors raised inside a function travel through SQLite as "#number#message".
        static T Try<T>(Func<T> f)
        {
            try { return f(); }
            catch (SqlError e) { throw new InvalidOperationException("#" + e.Number + "#" + e.Message); }
        }

        public static void Register(SqliteConnection db, Engine eng)
        {
            db.CreateCollation("TSQL", (a, b) => string.Compare(a.TrimEnd(' '), b.TrimEnd(' '), StringComparison.OrdinalIgnoreCase));
            db.CreateFunction("like", (object p, object v) => Like(S(p), S(v), null));
            db.CreateFunction("like", (object p, object v, object e) => Like(S(p), S(v), S(e)));
            db.CreateFunction("tsql_convert", (object v, string kind, long len, long scale, object style, string src, long srcScale) => Try(() =>
                Conv.To(N(v), new ST((K)Enum.Parse(typeof(K), kind), (int)len, 38, (int)scale), N(style) == null ? (int?)null : (int)Convert.ToInt64(style), (K)Enum.Parse(typeof(K), src), (int)srcScale)));
            db.CreateFunction("tsql_now", () => Fmt(DateTime.Now));
            db.CreateFunction("tsql_right", (object s, object n) => S(s) is string x && N(n) != null ? x.Substring(Math.Max(0, x.Length - (int)Math.Max(0, Convert.ToInt64(n)))) : null);
            db.CreateFunction("tsql_charindex", (object a, object b, object st) => S(a) is string x && S(b) is string y
                ? (object)(long)(y.IndexOf(x, Math.Min(y.Length, Math.Max(0, (int)Convert.ToInt64(N(st) ?? 1L) - 1)), StringComparison.OrdinalIgnoreCase) + 1) : null);
            db.CreateFunction("tsql_replicate", (object s, object n) => S(s) is string x && N(n) != null && Convert.ToInt64(n) >= 0 ? new StringBuilder().Insert(0, x, (int)Convert.ToInt64(n)).ToString() : null);
            db.CreateFunction("tsql_reverse", (object s) => S(s) is string x ? new string(System.Linq.Enumerable.ToArray(System.Linq.Enumerable.Reverse(x))) : null);
            db.CreateFunction("tsql_upper", (object s) => S(s)?.ToUpperInvariant());
            db.CreateFunction("tsql_lower", (object s) => S(s)?.ToLowerInvariant());
            db.CreateFunction("tsql_str", (object v, long len, long dec) => Try(() =>
            {
                if (N(v) == null) return null;
                string s = Conv.ToDouble(v, K.Float).ToString("F" + Math.Min(16, dec), Inv);
                return s.Length > len ? new string('*', (int)len) : s.PadLeft((int)len);
            }));
            db.CreateFunction("tsql_round", (object v, long n, long trunc) => Try<object>(() =>
            {
                if (N(v) == null) return null;
                double p = Math.Pow(10, n), x = Conv.ToDouble(v, K.Float) * p;
                double r = (trunc != 0 ? Math.Truncate(x) : Math.Round(x, MidpointRounding.AwayFromZero)) / p;
                return v is long ? (object)(long)r : r;
            }));
            db.CreateFunction("tsql_math", (string f, object v, object y) => Try<object>(() =>
            {
                if (N(v) == null) return null;
                double x = Conv.ToDouble(v, K.Float);
                double r = f == "FLOOR" ? Math.Floor(x) : f == "CEILING" ? Math.Ceiling(x) : f == "SIGN" ? Math.Sign(x) : f == "POWER" ? Math.Pow(x, Conv.ToDouble(y, K.Float))
                    : f == "SQRT" ? Math.Sqrt(x) : f == "EXP" ? Math.Exp(x) : f == "LOG" ? Math.Log(x) : Math.Log10(x);
                return v is long && f != "SQRT" ? (object)(long)r : r;
            }));
            db.CreateFunction("tsql_datepart", (string part, object d) => Try<object>(() => N(d) == null ? null : (object)(long)Part(part, D(d))));
            db.CreateFunction("tsql_datename", (string part, object d) => Try(() =>
            {
                if (N(d) == null) return null;
                var x = D(d);
                string s = Unit(part) == "month" ? Es.DateTimeFormat.GetMonthName(x.Month) : Unit(part) == "weekday" ? Es.DateTimeFormat.GetDayName(x.DayOfWeek) : Part(part, x).ToString(Inv);
                return char.ToUpperInvariant(s[0]) + s.Substring(1);
            }));
            db.CreateFunction("tsql_dateadd", (string part, object n, object d) => Try(() =>
            {
                if (N(d) == null || N(n) == null) return null;
                var x = D(d); double k = Conv.ToDouble(n, K.Float); int i = (int)Math.Truncate(k);
                switch (Unit(part))
                {
                    case "year": return Fmt(x.AddYears(i));
                    case "quarter": return Fmt(x.AddMonths(3 * i));
                    case "month": return Fmt(x.AddMonths(i));
                    case "week": return Fmt(x.AddDays(7 * i));
                    case "hour": return Fmt(x.AddHours(i));
                    case "minute": return Fmt(x.AddMinutes(i));
                    case "second": return Fmt(x.AddSeconds(i));
                    case "millisecond": return Fmt(x.AddMilliseconds(i));
                    default: return Fmt(x.AddDays(part == "day" || part == "dd" || part == "d" ? i : k));
                }
            }));
            db.CreateFunction("tsql_datediff", (string part, object a, object b) => Try<object>(() =>
            {
                if (N(a) == null || N(b) == null) return null;
                DateTime x = D(a), y = D(b);
                switch (Unit(part))
                {
                    case "year": return (long)(y.Year - x.Year);
                    case "quarter": return (long)((y.Year - x.Year) * 4 + (y.Month - 1) / 3 - (x.Month - 1) / 3);
                    case "month": return (long)((y.Year - x.Year) * 12 + y.Month - x.Month);
                    case "week": return (long)((y.Date.AddDays(-(int)y.DayOfWeek) - x.Date.AddDays(-(int)x.DayOfWeek)).Days / 7);
                    case "hour": return (long)(Trunc(y, TimeSpan.TicksPerHour) - Trunc(x, TimeSpan.TicksPerHour)) / TimeSpan.TicksPerHour;
                    case "minute": return (long)(Trunc(y, TimeSpan.TicksPerMinute) - Trunc(x, TimeSpan.TicksPerMinute)) / TimeSpan.TicksPerMinute;
                    case "second": return (long)(Trunc(y, TimeSpan.TicksPerSecond) - Trunc(x, TimeSpan.TicksPerSecond)) / TimeSpan.TicksPerSecond;
                    case "millisecond": return (long)(y - x).TotalMilliseconds;
                    default: return (long)(y.Date - x.Date).Days;
                }
            }));
            db.CreateFunction("tsql_isnumeric", (object v) => N(v) is string s ? (double.TryParse(s.Trim(), NumberStyles.Float, Inv, out _) ? 1L : 0L) : N(v) == null ? 0L : 1L);
            db.CreateFunction("tsql_isdate", (object v) =>
            {
                if (!(N(v) is string s)) return 0L;
                try { Conv.ParseDate(s); return 1L; } catch (SqlError) { return 0L; }
            });
            db.CreateFunction("tsql_newid", () => Guid.NewGuid().ToString().ToUpperInvariant());
            db.CreateFunction("tsql_object_id", (object n) => S(n) is string s && eng.ObjectExists(s) ? (object)Engine.ObjectId(s) : null);
            db.CreateFunction("tsql_objectproperty", (object id, string p) => N(id) == null ? null : (object)eng.ObjectProperty(Convert.ToInt64(id), p));
            db.CreateFunction("tsql_udf", (object[] a) => Try(() => eng.CallFunction((string)a[0], a.Skip(1).Select(N).ToArray())));
            db.CreateFunction("tsql_add", (object a, object b) => Try<object>(() =>
            {
                a = N(a); b = N(b);
                if (a == null || b == null) return null;
                if (a is string x && b is string y) return x + y;
                if (a is long l && b is long m) return l + m;
                return Conv.ToDouble(a, K.Float) + Conv.ToDouble(b, K.Float);
            }));
        }

        static long Trunc(DateTime d, long unit) => d.Ticks / unit * unit;

        static string Unit(string part)
        {
            switch (part)
            {
                case "yy": case "yyyy": case "year": return "year";
                case "qq": case "q": case "quarter": return "quarter";
                case "mm": case "m": case "month": return "month";
                case "dy": case "y": case "dayofyear": return "dayofyear";
                case "wk": case "ww": case "week": return "week";
                case "dw": case "weekday": return "weekday";
                case "hh": case "hour": return "hour";
                case "mi": case "n": case "minute": return "minute";
                case "ss": case "s": case "second": return "second";
                case "ms": case "millisecond": return "millisecond";
                default: return "day";
            }
        }

        static int Part(string part, DateTime d)
        {
            switch (Unit(part))
            {
                case "year": return d.Year;
                case "quarter": return (d.Month - 1) / 3 + 1;
                case "month": return d.Month;
                case "dayofyear": return d.DayOfYear;
                case "week": return Inv.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday);
                case "weekday": return (int)d.DayOfWeek + 1;
                case "hour": return d.Hour;
                case "minute": return d.Minute;
                case "second": return d.Second;
                case "millisecond": return d.Millisecond;
                default: return d.Day;
            }
        }

        static readonly ConcurrentDictionary<string, Regex> likes = new ConcurrentDictionary<string, Regex>();

        // T-SQL LIKE: % _ [set] [^set], case-insensitive.
        static object Like(string pattern, string value, string escape)
        {
            if (pattern == null || value == null) return null;
            var re = likes.GetOrAdd(pattern + "\u0001" + escape, _ =>
            {
                var sb = new StringBuilder("^");
                for (int i = 0; i < pattern.Length; i++)
                {
                    char c = pattern[i];
                    if (escape != null && escape.Length == 1 && c == escape[0] && i + 1 < pattern.Length) sb.Append(Regex.Escape(pattern[++i].ToString()));
                    else if (c == '%') sb.Append(".*");
                    else if (c == '_') sb.Append('.');
                    else if (c == '[' && pattern.IndexOf(']', i + 1) > i + 1)
                    {
                        int end = pattern.IndexOf(']', i + 2);
                        string set = pattern.Substring(i + 1, end - i - 1);
                        bool neg = set.StartsWith("^");
                        if (neg) set = set.Substring(1);
                        sb.Append('[').Append(neg ? "^" : "").Append(set.Replace("\\", "\\\\").Replace("[", "\\[")).Append(']');
                        i = end;
                    }
                    else sb.Append(Regex.Escape(c.ToString()));
                }
                return new Regex(sb.Append("$").ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
            });
            return re.IsMatch(value.TrimEnd(' ')) || re.IsMatch(value) ? 1L : 0L;
        }
    }
}
