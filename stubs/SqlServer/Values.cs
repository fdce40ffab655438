// Stands in for Microsoft SQL Server (see Server.cs): T-SQL types and conversions over SQLite values
// (dates are kept as 'yyyy-MM-dd HH:mm:ss.fff' text, bit as 0/1, money/decimal as REAL, GUIDs as text)
// and the T-SQL functions that SQLite lacks, registered on every connection as tsql_*.
using System;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStub
{
    public static class Values
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture, Us = new CultureInfo("en-US");
        public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";

        public static string BaseType(string t)
        {
            if (t == null) return null;
            t = t.ToLowerInvariant().Trim();
            int i = t.IndexOf('('); if (i >= 0) t = t.Substring(0, i).Trim();
            switch (t)
            {
                case "integer": case "int identity": return "int";
                case "sysname": return "nvarchar";
                case "national character varying": case "national char varying": return "nvarchar";
                case "double": case "double precision": return "float";
                case "dec": return "decimal";
                case "rowversion": return "timestamp";
                default: return t;
            }
        }

        public static int Size(string t, int dflt)
        {
            if (t == null) return dflt;
            var m = Regex.Match(t, @"\(\s*(\d+|max)");
            if (!m.Success) return dflt;
            return m.Groups[1].Value.ToLowerInvariant() == "max" ? -1 : int.Parse(m.Groups[1].Value);
        }

        public static bool IsTextType(string t) { t = BaseType(t); return t == "char" || t == "varchar" || t == "nchar" || t == "nvarchar" || t == "text" || t == "ntext" || t == "uniqueidentifier"; }
        public static bool IsUnicode(string t) { t = BaseType(t); return t == "nchar" || t == "nvarchar" || t == "ntext"; }
        static readonly string[] NumOrder = { "bit", "tinyint", "smallint", "int", "bigint", "smallmoney", "money", "decimal", "numeric", "real", "float" };
        public static bool IsNumType(string t) { return Array.IndexOf(NumOrder, BaseType(t)) >= 0; }
        public static string Wider(string a, string b)
        {
            int ia = Array.IndexOf(NumOrder, BaseType(a)), ib = Array.IndexOf(NumOrder, BaseType(b));
            if (ia < 0 || ib < 0) return null;
            string r = ia >= ib ? a : b;
            return BaseType(r) == "bit" || BaseType(r) == "tinyint" || BaseType(r) == "smallint" ? "int" : r;
        }

        // ------------------------------------------------------------ values
        /// <summary>Stored date text, at SQL Server's datetime precision (1/300 s), so values go to clients and back unchanged.</summary>
        public static string Canon(DateTime d)
        {
            double ms = (d.Ticks % TimeSpan.TicksPerSecond) / (double)TimeSpan.TicksPerMillisecond;
            d = d.AddTicks(-(d.Ticks % TimeSpan.TicksPerSecond)).AddMilliseconds(Math.Round(Math.Round(ms * 0.3) / 0.3));
            return d.ToString(DateFormat, Inv);
        }

        /// <summary>A .NET value (from a TDS parameter) as SQLite keeps it.</summary>
        public static object ToSqlite(object v)
        {
            if (v == null || v is DBNull) return null;
            if (v is DateTime) return Canon((DateTime)v);
            if (v is bool) return (bool)v ? 1L : 0L;
            if (v is decimal) return (double)(decimal)v;
            if (v is Guid) return v.ToString().ToUpperInvariant();
            if (v is int || v is short || v is byte) return Convert.ToInt64(v);
            if (v is float) return (double)(float)v;
            return v;
        }

        static SqlError ConvErr(object v, string type)
        {
            return new SqlError(245, "Conversion failed when converting the " + (v is string ? "varchar" : "value") + " value '" + v + "' to data type " + BaseType(type) + ".");
        }

        public static long ToLong(object v)
        {
            if (v is long) return (long)v;
            if (v is double) return (long)Math.Truncate((double)v);
            if (v is bool) return (bool)v ? 1 : 0;
            if (v is decimal) return (long)decimal.Truncate((decimal)v);
            if (v is string)
            {
                string s = ((string)v).Trim(); long l; double d;
                if (s == "") return 0;
                if (long.TryParse(s, NumberStyles.Integer, Inv, out l)) return l;
                // A string reading "true" or "false", or one that parses only as a float such as
                // "1e3", converts to an integer here, including through To for int types; SQL
                // Server's CAST of such a string to int fails with a conversion error.
                if (s.Equals("true", StringComparison.OrdinalIgnoreCase)) return 1;
                if (s.Equals("false", StringComparison.OrdinalIgnoreCase)) return 0;
                if (double.TryParse(s, NumberStyles.Float, Inv, out d)) return (long)Math.Truncate(d);
                throw ConvErr(v, "int");
            }
            return Convert.ToInt64(v, Inv);
        }

        public static bool ToBool(object v)
        {
            if (v is string)
            {
                string s = ((string)v).Trim();
                if (s.Equals("true", StringComparison.OrdinalIgnoreCase)) return true;
                if (s.Equals("false", StringComparison.OrdinalIgnoreCase)) return false;
            }
            return ToDouble(v) != 0;
        }

        public static double ToDouble(object v)
        {
            if (v is double) return (double)v;
            if (v is long) return (long)v;
            if (v is string)
            {
                double d; string s = ((string)v).Trim().Replace("$", "");
                if (double.TryParse(s, NumberStyles.Float | NumberStyles.AllowThousands, Inv, out d)) return d;
                if (s.Equals("true", StringComparison.OrdinalIgnoreCase)) return 1;
                if (s.Equals("false", StringComparison.OrdinalIgnoreCase) || s == "") return 0;
                throw ConvErr(v, "float");
            }
            if (v is byte[]) throw ConvErr("0x...", "float");
            return Convert.ToDouble(v, Inv);
        }

        public static decimal ToDecimal(object v)
        {
            if (v is decimal) return (decimal)v;
            if (v is long) return (long)v;
            if (v is string) { decimal m; if (decimal.TryParse(((string)v).Trim().Replace("$", ""), NumberStyles.Float | NumberStyles.AllowThousands, Inv, out m)) return m; }
            double d = ToDouble(v);
            return (decimal)d;
        }

        public static DateTime ToDate(object v)
        {
            if (v is DateTime) return (DateTime)v;
            if (v is long || v is double) return new DateTime(1900, 1, 1).AddDays(ToDouble(v));
            string s = ToText(v).Trim(); DateTime d;
            if (s == "") return new DateTime(1900, 1, 1);
            if (DateTime.TryParseExact(s, new[] { DateFormat, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff" }, Inv, DateTimeStyles.None, out d)) return d;
            if (DateTime.TryParse(s, Us, DateTimeStyles.None, out d)) return d;
            throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
        }

        public static Guid ToGuid(object v)
        {
            if (v is byte[] && ((byte[])v).Length == 16) return new Guid((byte[])v);
            Guid g; if (Guid.TryParse(ToText(v).Trim(), out g)) return g;
            throw new SqlError(8169, "Conversion failed when converting from a character string to uniqueidentifier.");
        }

        public static string ToText(object v)
        {
            if (v == null) return null;
            if (v is string) return (string)v;
            if (v is double) { double d = (double)v; return d == Math.Floor(d) && Math.Abs(d) < 1e15 ? ((long)d).ToString(Inv) : d.ToString("0.###############", Inv); }
            if (v is byte[]) return Encoding.UTF8.GetString((byte[])v);
            if (v is DateTime) return Canon((DateTime)v);
            if (v is bool) return (bool)v ? "1" : "0";
            return Convert.ToString(v, Inv);
        }

        /// <summary>
        /// A long becomes 8 big-endian bytes. Every integer type is held as a long, so casting an
        /// int to varbinary gives 8 bytes here, where SQL Server gives 4.
        /// </summary>
        public static byte[] ToBytes(object v)
        {
            if (v is byte[]) return (byte[])v;
            if (v is long) { var bb = BitConverter.GetBytes((long)v); Array.Reverse(bb); return bb; }
            return Encoding.UTF8.GetBytes(ToText(v));
        }

        static readonly Regex DateLike = new Regex(@"^\s*(\d{4}-\d{1,2}-\d{1,2}|\d{1,2}/\d{1,2}/\d{2,4}|\d{8})([ T]\d{1,2}:\d{2}(:\d{2}(\.\d+)?)?\s*([AaPp][Mm])?)?\s*$");

        /// <summary>A string that reads as a date, in the stored date form; null otherwise.</summary>
        public static string DateLiteral(string s)
        {
            if (!DateLike.IsMatch(s)) return null;
            try { return Canon(ToDate(s)); } catch (SqlError) { return null; }
        }

        static string DateStyle(DateTime d, int style)
        {
            switch (style % 100)
            {
                case 1: return d.ToString(style >= 100 ? "MM/dd/yyyy" : "MM/dd/yy", Inv);
                case 2: return d.ToString(style >= 100 ? "yyyy.MM.dd" : "yy.MM.dd", Inv);
                case 3: return d.ToString(style >= 100 ? "dd/MM/yyyy" : "dd/MM/yy", Inv);
                case 4: return d.ToString(style >= 100 ? "dd.MM.yyyy" : "dd.MM.yy", Inv);
                case 5: return d.ToString(style >= 100 ? "dd-MM-yyyy" : "dd-MM-yy", Inv);
                case 10: return d.ToString(style >= 100 ? "MM-dd-yyyy" : "MM-dd-yy", Inv);
                case 8: return d.ToString("HH:mm:ss", Inv);
                case 12: return d.ToString(style >= 100 ? "yyyyMMdd" : "yyMMdd", Inv);
                case 20: return d.ToString("yyyy-MM-dd HH:mm:ss", Inv);
                case 21: case 25: return d.ToString(DateFormat, Inv);
                case 26: return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv);
                case 14: return d.ToString("HH:mm:ss:fff", Inv);
                default: return d.ToString("MMM dd yyyy", Inv).Replace(" 0", "  ") + " " + d.ToString("h:mmtt", Inv).PadLeft(7);
            }
        }

        /// <summary>CAST/CONVERT and assignment to a declared type; the result as SQLite keeps it.</summary>
        public static object To(string type, object v, object style = null, string fromType = null)
        {
            if (v == null || v is DBNull || type == null) return v is DBNull ? null : v;
            string b = BaseType(type);
            switch (b)
            {
                case "int": case "bigint": case "smallint": case "tinyint":
                    if (v is string && ((string)v).Trim().Contains('.')) throw ConvErr(v, type);
                    return ToLong(v);
                case "bit": return ToBool(v) ? 1L : 0L;
                case "float": case "real": return ToDouble(v);
                case "money": case "smallmoney": return Math.Round(ToDouble(v), 4);
                case "decimal": case "numeric":
                {
                    var m = Regex.Match(type, @",\s*(\d+)"); int scale = m.Success ? int.Parse(m.Groups[1].Value) : 0;
                    double d = Math.Round(ToDouble(v), scale, MidpointRounding.AwayFromZero);
                    return scale == 0 && Math.Abs(d) < 9e18 ? (object)(long)d : d;
                }
                case "datetime": case "smalldatetime": case "datetime2":
                {
                    DateTime d; int st = style == null ? 0 : (int)ToLong(style) % 100;
                    if (v is string && (st == 3 || st == 4 || st == 5) && DateTime.TryParse((string)v, new CultureInfo("en-GB"), DateTimeStyles.None, out d)) return Canon(d);
                    return Canon(ToDate(v));
                }
                // date and time are kept as full datetime text: a date includes 00:00:00.000, and
                // a time has three fraction digits. Tds reports both as datetime. SQL Server has
                // distinct date and time types, and time has seven fraction digits by default.
                case "date": return Canon(ToDate(v).Date);
                case "time": return ToDate(v).ToString("HH:mm:ss.fff", Inv);
                case "uniqueidentifier": return ToGuid(v).ToString().ToUpperInvariant();
                case "char": case "varchar": case "nchar": case "nvarchar": case "text": case "ntext": case "sysname":
                {
                    string s;
                    string fb = BaseType(fromType);
                    if ((fb == "datetime" || fb == "smalldatetime" || (style != null && v is string && DateLiteral((string)v) != null && ((string)v).Length == DateFormat.Length)))
                        s = DateStyle(ToDate(v), style == null ? 0 : (int)ToLong(style));
                    else if (fb == "money" || fb == "smallmoney") s = ToDouble(v).ToString(style == null ? "0.00" : ToLong(style) == 1 ? "#,##0.00" : ToLong(style) == 2 ? "0.0000" : "0.00", Inv);
                    else s = ToText(v);
                    int n = Size(type, b == "text" || b == "ntext" ? -1 : 30);
                    if (n > 0 && s.Length > n) s = s.Substring(0, n);
                    return s;
                }
                case "varbinary": case "binary": case "image": return ToBytes(v);
                default: return v;
            }
        }

        // ------------------------------------------------------------ SQLite functions
        static object A(object[] a, int i) { return i < a.Length && !(a[i] is DBNull) ? a[i] : null; }
        static readonly Regex DateText = new Regex(@"^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$");

        public static void Register(SqliteConnection c, Engine e)
        {
            Action<string, Func<object[], object>> f = (name, fn) => c.CreateFunction<object>(name, args => fn(args) ?? DBNull.Value, false);
            f("tsql_conv", a => A(a, 1) == null ? null : To((string)a[0], A(a, 1), A(a, 2), (string)A(a, 3)));
            f("tsql_add", a =>
            {
                object x = A(a, 0), y = A(a, 1);
                if (x == null || y == null) return null;
                if (x is string && y is string) return (string)x + (string)y;
                if (x is string && DateText.IsMatch((string)x) && !(y is string)) return Canon(ToDate(x).AddDays(ToDouble(y)));
                if (y is string && DateText.IsMatch((string)y) && !(x is string)) return Canon(ToDate(y).AddDays(ToDouble(x)));
                if (x is byte[] || y is byte[]) return ToBytes(x).Concat(ToBytes(y)).ToArray();
                if (x is long && y is long) return (long)x + (long)y;
                if ((x is string && !(y is double)) || (y is string && !(x is double))) { try { return ToLong(x) + ToLong(y); } catch (SqlError) { throw ConvErr(x is string ? x : y, "int"); } }
                return ToDouble(x) + ToDouble(y);
            });
            f("tsql_sub", a =>
            {
                object x = A(a, 0), y = A(a, 1); if (x == null || y == null) return null;
                if (y is string && DateText.IsMatch((string)y)) return Canon(new DateTime(1900, 1, 1) + (ToDate(x) - ToDate(y)));
                return Canon(ToDate(x).AddDays(-ToDouble(y)));
            });
            f("tsql_getdate", a => Canon(DateTime.Now));
            f("tsql_getutcdate", a => Canon(DateTime.UtcNow));
            f("tsql_len", a => A(a, 0) == null ? null : (object)(long)ToText(a[0]).TrimEnd(' ').Length);
            // Integers and floats always count as 8 bytes, and text counts one per character even
            // for Unicode types. SQL Server gives 4 for an int and 2 bytes per character for
            // nvarchar.
            f("tsql_datalength", a => A(a, 0) == null ? null : (object)(long)(a[0] is byte[] ? ((byte[])a[0]).Length : a[0] is long || a[0] is double ? 8 : ToText(a[0]).Length));
            f("tsql_charindex", a =>
            {
                if (A(a, 0) == null || A(a, 1) == null) return null;
                int start = a.Length > 2 && A(a, 2) != null ? Math.Max(1, (int)ToLong(a[2])) : 1;
                string s = ToText(a[1]); if (start > s.Length) return 0L;
                return (long)(s.IndexOf(ToText(a[0]), start - 1, StringComparison.OrdinalIgnoreCase) + 1);
            });
            f("tsql_patindex", a =>
            {
                if (A(a, 0) == null || A(a, 1) == null) return null;
                // the position where what follows the pattern's leading % matches through to the end
                string p = ToText(a[0]), s = ToText(a[1]); int lead = p.Length - p.TrimStart('%').Length;
                var r = LikeRegex(p.Substring(lead), null, true);
                for (int i = 0; i <= (lead > 0 ? s.Length : 0); i++) if (r.IsMatch(s.Substring(i))) return (long)(i + 1);
                return 0L;
            });
            f("tsql_like", a => A(a, 0) == null || A(a, 1) == null ? null : (object)(LikeRegex(ToText(a[1]), ToText(A(a, 2)), true).IsMatch(ToText(a[0])) ? 1L : 0L));
            f("tsql_replace", a => A(a, 0) == null || A(a, 1) == null || A(a, 2) == null ? null : ToText(a[1]) == "" ? ToText(a[0]) : Regex.Replace(ToText(a[0]), Regex.Escape(ToText(a[1])), ToText(a[2]).Replace("$", "$$"), RegexOptions.IgnoreCase));
            f("tsql_left", a => { if (A(a, 0) == null || A(a, 1) == null) return null; string s = ToText(a[0]); int n = (int)ToLong(a[1]); return s.Substring(0, Math.Max(0, Math.Min(n, s.Length))); });
            f("tsql_right", a => { if (A(a, 0) == null || A(a, 1) == null) return null; string s = ToText(a[0]); int n = Math.Max(0, Math.Min((int)ToLong(a[1]), s.Length)); return s.Substring(s.Length - n); });
            f("tsql_stuff", a =>
            {
                if (A(a, 0) == null) return null; string s = ToText(a[0]); int st = (int)ToLong(a[1]) - 1, n = (int)ToLong(a[2]);
                // A start one past the end is allowed here and appends the insert text. SQL
                // Server's STUFF returns NULL when start is greater than the string's length.
                if (st < 0 || st > s.Length) return null;
                return s.Substring(0, st) + (ToText(A(a, 3)) ?? "") + s.Substring(Math.Min(s.Length, st + n));
            });
            f("tsql_space", a => A(a, 0) == null ? null : new string(' ', (int)Math.Max(0, ToLong(a[0]))));
            f("tsql_replicate", a => A(a, 0) == null || A(a, 1) == null ? null : string.Concat(Enumerable.Repeat(ToText(a[0]), (int)Math.Max(0, ToLong(a[1])))));
            f("tsql_reverse", a => A(a, 0) == null ? null : new string(ToText(a[0]).Reverse().ToArray()));
            f("tsql_quotename", a => A(a, 0) == null ? null : "[" + ToText(a[0]).Replace("]", "]]") + "]");
            f("tsql_str", a =>
            {
                if (A(a, 0) == null) return null; int len = A(a, 1) == null ? 10 : (int)ToLong(a[1]), dec = A(a, 2) == null ? 0 : (int)ToLong(a[2]);
                string s = Math.Round(ToDouble(a[0]), dec, MidpointRounding.AwayFromZero).ToString("F" + dec, Inv);
                return s.Length > len ? new string('*', len) : s.PadLeft(len);
            });
            f("tsql_dateadd", a => A(a, 1) == null || A(a, 2) == null ? null : Canon(DateAdd((string)a[0], ToDouble(a[1]), ToDate(a[2]))));
            f("tsql_datediff", a => A(a, 1) == null || A(a, 2) == null ? null : (object)DateDiff((string)a[0], ToDate(a[1]), ToDate(a[2])));
            f("tsql_datepart", a => A(a, 1) == null ? null : (object)DatePart((string)a[0], ToDate(a[1])));
            f("tsql_datename", a =>
            {
                if (A(a, 1) == null) return null; string p = Part((string)a[0]); var d = ToDate(a[1]);
                // Month and weekday names are always English, from the invariant culture. SQL
                // Server follows the session language setting.
                return p == "month" ? d.ToString("MMMM", Inv) : p == "weekday" ? d.DayOfWeek.ToString() : DatePart(p, d).ToString(Inv);
            });
            f("tsql_ceiling", a => A(a, 0) == null ? null : a[0] is long ? a[0] : Math.Ceiling(ToDouble(a[0])));
            f("tsql_floor", a => A(a, 0) == null ? null : a[0] is long ? a[0] : Math.Floor(ToDouble(a[0])));
            f("tsql_round", a =>
            {
                if (A(a, 0) == null) return null; int n = A(a, 1) == null ? 0 : (int)ToLong(a[1]); double d = ToDouble(a[0]);
                double m = Math.Pow(10, n);
                double r = A(a, 2) != null && ToLong(a[2]) != 0 ? Math.Truncate(d * m) / m : Math.Round(d * m, MidpointRounding.AwayFromZero) / m;
                return a[0] is long ? (object)(long)r : r;
            });
            f("tsql_power", a => A(a, 0) == null || A(a, 1) == null ? null : (object)Math.Pow(ToDouble(a[0]), ToDouble(a[1])));
            f("tsql_sqrt", a => A(a, 0) == null ? null : (object)Math.Sqrt(ToDouble(a[0])));
            f("tsql_square", a => A(a, 0) == null ? null : (object)(ToDouble(a[0]) * ToDouble(a[0])));
            f("tsql_exp", a => A(a, 0) == null ? null : (object)Math.Exp(ToDouble(a[0])));
            f("tsql_log", a => A(a, 0) == null ? null : (object)Math.Log(ToDouble(a[0])));
            f("tsql_log10", a => A(a, 0) == null ? null : (object)Math.Log10(ToDouble(a[0])));
            f("tsql_pi", a => Math.PI);
            f("tsql_newid", a => Guid.NewGuid().ToString().ToUpperInvariant());
            f("tsql_isnumeric", a => { double d; return A(a, 0) != null && (a[0] is long || a[0] is double || double.TryParse(ToText(a[0]).Trim().Replace("$", ""), NumberStyles.Float | NumberStyles.AllowThousands, Inv, out d)) ? 1L : 0L; });
            f("tsql_isdate", a => { if (A(a, 0) == null) return 0L; try { ToDate(ToText(a[0])); return 1L; } catch (SqlError) { return 0L; } });
            f("tsql_objname", a => { if (A(a, 0) == null) return null; string s = ToText(a[0]); var parts = Lexer.Lex(s).Where(x => x.K == K.Id).Select(x => x.S).ToList(); return parts.Count == 0 ? s : parts.Last(); });
            // The first argument is compared with a type letter (U, P or V) rather than looked up
            // as an object id. Any other property name gives 0. SQL Server's OBJECTPROPERTY takes
            // an object id and returns NULL for an unknown property.
            f("tsql_objectproperty", a =>
            {
                string x = ToText(A(a, 0)), p = (ToText(A(a, 1)) ?? "").ToLowerInvariant(); if (x == null) return null;
                return (p == "isusertable" && x == "U") || (p == "isprocedure" && x == "P") || (p == "isview" && x == "V") || (p == "istable" && x == "U") ? 1L : 0L;
            });
            f("tsql_col_length", a => e.ColLength(ToText(A(a, 0)), ToText(A(a, 1))));
            f("tsql_db_name", a => e.Database);
            f("tsql_udf", a => e.CallFunction((string)a[0], a.Skip(1).ToArray(), 0, null));
            // Always returns dbo, whereas SQL Server's USER_NAME gives the current database user.
            f("tsql_user_name", a => "dbo");
            f("tsql_suser_sname", a => e.User);
            f("tsql_suser_name", a => e.User);
            f("tsql_host_name", a => e.Host);
            f("tsql_app_name", a => e.App);
        }

        static System.Collections.Generic.Dictionary<string, Regex> likeCache = new System.Collections.Generic.Dictionary<string, Regex>();
        static Regex LikeRegex(string pattern, string esc, bool whole)
        {
            string key = (whole ? "1" : "0") + esc + "\u0001" + pattern;
            lock (likeCache)
            {
                Regex r; if (likeCache.TryGetValue(key, out r)) return r;
                var sb = new StringBuilder(whole ? "^" : "");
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
                        string set = pattern.Substring(i + 1, end - i - 1); bool neg = set.StartsWith("^"); if (neg) set = set.Substring(1);
                        sb.Append("[" + (neg ? "^" : "") + set.Replace("\\", "\\\\").Replace("[", "\\[") + "]"); i = end;
                    }
                    else sb.Append(Regex.Escape(ch.ToString()));
                }
                if (whole) sb.Append("$");
                r = new Regex(sb.ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
                if (likeCache.Count > 1000) likeCache.Clear();
                likeCache[key] = r; return r;
            }
        }

        static string Part(string p)
        {
            switch (p.ToLowerInvariant())
            {
                case "yy": case "yyyy": case "year": return "year";
                case "qq": case "q": case "quarter": return "quarter";
                case "mm": case "m": case "month": return "month";
                case "dy": case "y": case "dayofyear": return "dayofyear";
                case "dd": case "d": case "day": return "day";
                case "wk": case "ww": case "week": return "week";
                case "dw": case "weekday": return "weekday";
                case "hh": case "hour": return "hour";
                case "mi": case "n": case "minute": return "minute";
                case "ss": case "s": case "second": return "second";
                case "ms": case "millisecond": return "millisecond";
            }
            throw new SqlError(155, "'" + p + "' is not a recognized datepart option.");
        }

        static DateTime DateAdd(string part, double n, DateTime d)
        {
            int i = (int)Math.Truncate(n);
            switch (Part(part))
            {
                case "year": return d.AddYears(i);
                case "quarter": return d.AddMonths(3 * i);
                case "month": return d.AddMonths(i);
                case "dayofyear": case "day": case "weekday": return d.AddDays(i);
                case "week": return d.AddDays(7 * i);
                case "hour": return d.AddHours(i);
                case "minute": return d.AddMinutes(i);
                case "second": return d.AddSeconds(i);
                default: return d.AddMilliseconds(i);
            }
        }

        static long DateDiff(string part, DateTime a, DateTime b)
        {
            switch (Part(part))
            {
                case "year": return b.Year - a.Year;
                case "quarter": return (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3;
                case "month": return (b.Year - a.Year) * 12 + b.Month - a.Month;
                case "dayofyear": case "day": case "weekday": return (long)(b.Date - a.Date).TotalDays;
                case "week": return ((long)(b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays) / 7;
                case "hour": return (long)(Trunc(b, TimeSpan.TicksPerHour) - Trunc(a, TimeSpan.TicksPerHour)) / TimeSpan.TicksPerHour;
                case "minute": return (long)(Trunc(b, TimeSpan.TicksPerMinute) - Trunc(a, TimeSpan.TicksPerMinute)) / TimeSpan.TicksPerMinute;
                case "second": return (long)(Trunc(b, TimeSpan.TicksPerSecond) - Trunc(a, TimeSpan.TicksPerSecond)) / TimeSpan.TicksPerSecond;
                default: return (long)(b - a).TotalMilliseconds;
            }
        }
        static long Trunc(DateTime d, long unit) { return d.Ticks / unit * unit; }

        static long DatePart(string part, DateTime d)
        {
            switch (Part(part))
            {
                case "year": return d.Year;
                case "quarter": return (d.Month - 1) / 3 + 1;
                case "month": return d.Month;
                case "dayofyear": return d.DayOfYear;
                case "day": return d.Day;
                // Weeks and weekdays are always counted from Sunday. Sunday is 1, so a Wednesday
                // gives 4. SQL Server's week and weekday parts follow SET DATEFIRST, which this
                // stub ignores.
                case "week": return Us.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday);
                case "weekday": return (int)d.DayOfWeek + 1;
                case "hour": return d.Hour;
                case "minute": return d.Minute;
                case "second": return d.Second;
                default: return d.Millisecond;
            }
        }

        // ------------------------------------------------------------ TDS types of result columns
        /// <summary>The TDS type for a T-SQL type name; strings and binaries widen to text/ntext/image when a value is longer.</summary>
        public static TType Tds(string type, int maxLen)
        {
            string b = BaseType(type);
            switch (b)
            {
                case "int": return new TType { Tds = 0x26, Len = 4, Name = "int" };
                case "bigint": return new TType { Tds = 0x26, Len = 8, Name = b };
                case "smallint": return new TType { Tds = 0x26, Len = 2, Name = b };
                case "tinyint": return new TType { Tds = 0x26, Len = 1, Name = b };
                case "bit": return new TType { Tds = 0x68, Len = 1, Name = b };
                // All date and time types are sent with the datetime TDS type. SQL Server sends
                // date, time and datetime2 with their own TDS types.
                case "datetime": case "smalldatetime": case "date": case "datetime2": case "time": return new TType { Tds = 0x6F, Len = 8, Name = "datetime" };
                case "money": case "smallmoney": return new TType { Tds = 0x6E, Len = 8, Name = "money" };
                case "float": case "real": return new TType { Tds = 0x6D, Len = 8, Name = "float" };
                case "decimal": case "numeric":
                {
                    var m = Regex.Match(type, @"\(\s*(\d+)\s*(,\s*(\d+))?");
                    byte prec = m.Success ? byte.Parse(m.Groups[1].Value) : (byte)18, scale = m.Success && m.Groups[3].Success ? byte.Parse(m.Groups[3].Value) : (byte)0;
                    return new TType { Tds = 0x6A, Prec = Math.Min(prec, (byte)38), Scale = scale, Name = "decimal" };
                }
                case "uniqueidentifier": return new TType { Tds = 0x24, Len = 16, Name = b };
                case "char": case "varchar":
                {
                    int n = Size(type, 8000); if (n < 0 || maxLen > 8000) return new TType { Tds = 0x23, Name = "text" };
                    return new TType { Tds = 0xA7, Len = Math.Max(1, Math.Max(n, maxLen)), Name = b };
                }
                case "text": return new TType { Tds = 0x23, Name = "text" };
                case "nchar": case "nvarchar":
                {
                    int n = Size(type, 4000); if (n < 0 || maxLen > 4000) return new TType { Tds = 0x63, Name = "ntext" };
                    return new TType { Tds = 0xE7, Len = 2 * Math.Max(1, Math.Max(n, maxLen)), Name = b };
                }
                case "ntext": case "xml": return new TType { Tds = 0x63, Name = "ntext" };
                case "image": return new TType { Tds = 0x22, Name = "image" };
                case "binary": case "varbinary": case "timestamp":
                {
                    int n = Size(type, 8000); if (n < 0 || maxLen > 8000) return new TType { Tds = 0x22, Name = "image" };
                    return new TType { Tds = 0xA5, Len = Math.Max(1, Math.Max(n, maxLen)), Name = b };
                }
            }
            return null;
        }
    }
}
