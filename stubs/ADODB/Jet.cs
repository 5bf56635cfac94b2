// Stand-in for Microsoft's ADODB/ADOX COM libraries over SQLite, written from how garmeRo calls them.
// Shared SQLite plumbing: the connection string, Jet's SQL dialect and the value conversions by
// declared column type (BOOLEAN stored as Jet's -1/0, DATETIME as sortable text).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace ADODB
{
    internal static class Jet
    {
        const string DateFormat = "yyyy-MM-dd HH:mm:ss";

        // The program's own file checks run under MONO_IOMAP, which reads '\' as '/'; do the same.
        internal static string DataSource(string connStr)
        {
            foreach (string part in connStr.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq > 0 && string.Equals(part.Substring(0, eq).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase))
                {
                    string path = part.Substring(eq + 1).Trim();
                    if (Path.DirectorySeparatorChar == '/' && Environment.GetEnvironmentVariable("MONO_IOMAP") != null)
                        path = path.Replace('\\', '/');
                    return path;
                }
            }
            throw new ArgumentException("No Data Source in the connection string.");
        }

        internal static SqliteConnection Connect(string connStr, bool create)
        {
            var b = new SqliteConnectionStringBuilder();
            b.DataSource = DataSource(connStr);
            b.FailIfMissing = !create;
            var db = new SqliteConnection(b.ToString());
            db.Open();
            return db;
        }

        internal static SqliteCommand Cmd(SqliteConnection db, string sql, IList<object> args)
        {
            var c = new SqliteCommand(sql, db);
            if (args != null)
                foreach (object a in args) c.Parameters.Add(new SqliteParameter { Value = a ?? DBNull.Value });
            return c;
        }

        internal static void Exec(SqliteConnection db, string sql, IList<object> args = null)
        {
            using (var c = Cmd(db, sql, args)) c.ExecuteNonQuery();
        }

        /// <summary>
        /// Only calls whose argument holds no parentheses match, so Val(Len(x)) reaches SQLite
        /// unchanged, and SQLite has no Val function.
        /// </summary>
        static readonly Regex ToReal = new Regex(@"\b(?:Val|Cdbl)\s*\(([^()]*)\)", RegexOptions.IgnoreCase);
        static readonly Regex TrueWord = new Regex(@"\bTrue\b", RegexOptions.IgnoreCase);
        static readonly Regex FalseWord = new Regex(@"\bFalse\b", RegexOptions.IgnoreCase);

        // Jet's Val()/Cdbl() become CAST(.. AS REAL) and True/False become -1/0, outside quoted text.
        internal static string Translate(string sql)
        {
            // Only single quotes count as string delimiters, so True, False, Val or Cdbl inside a
            // double-quoted Jet literal are still rewritten.
            string[] parts = sql.Split('\'');
            for (int i = 0; i < parts.Length; i += 2)
            {
                // CAST gives 0 for text that is not a number, where Jet's CDbl raises a type
                // mismatch.
                string s = ToReal.Replace(parts[i], "CAST($1 AS REAL)");
                s = TrueWord.Replace(s, "-1");
                parts[i] = FalseWord.Replace(s, "0");
            }
            return string.Join("'", parts);
        }

        // Column name -> declared type (first word, upper case), in table order.
        internal static List<KeyValuePair<string, string>> Columns(SqliteConnection db, string table)
        {
            var cols = new List<KeyValuePair<string, string>>();
            using (var c = Cmd(db, "PRAGMA table_info(\"" + table + "\")", null))
            using (var r = c.ExecuteReader())
                while (r.Read())
                {
                    string type = Convert.ToString(r["type"]).Trim().ToUpperInvariant();
                    int sp = type.IndexOf(' ');
                    cols.Add(new KeyValuePair<string, string>(Convert.ToString(r["name"]), sp < 0 ? type : type.Substring(0, sp)));
                }
            return cols;
        }

        // A stored value as Field.Value hands it back.
        internal static object FromDb(object v, string type)
        {
            if (type == "BOOLEAN")
            {
                if (v == null || v is DBNull) return false;
                if (v is bool) return v;
                if (v is string) return (long)ToDb(v, type) != 0;
                return Convert.ToDouble(v) != 0;
            }
            if (v == null || v is DBNull) return DBNull.Value;
            switch (type)
            {
                case "INTEGER": return Convert.ToInt32(v, CultureInfo.InvariantCulture);
                case "SMALLINT": return Convert.ToInt16(v, CultureInfo.InvariantCulture);
                case "DATETIME":
                    return v is DateTime ? v : DateTime.ParseExact((string)v, DateFormat, CultureInfo.InvariantCulture);
                case "TEXT": return Convert.ToString(v, CultureInfo.InvariantCulture);
            }
            return v;
        }

        // A value set on Field.Value as it is stored.
        internal static object ToDb(object v, string type)
        {
            string s = v as string;
            if (type == "BOOLEAN")
            {
                if (v == null || v is DBNull) return 0L;
                if (s != null)
                {
                    s = s.Trim();
                    if (s.Length == 0 || s.Equals("False", StringComparison.OrdinalIgnoreCase)) return 0L;
                    if (s.Equals("True", StringComparison.OrdinalIgnoreCase)) return -1L;
                    return double.Parse(s, CultureInfo.CurrentCulture) != 0 ? -1L : 0L;
                }
                return Convert.ToDouble(v) != 0 ? -1L : 0L;
            }
            if (v == null || v is DBNull || (s != null && s.Trim().Length == 0 && type != "TEXT" && type != null))
                return DBNull.Value;
            switch (type)
            {
                case "INTEGER":
                case "SMALLINT":
                    if (v is bool) return (bool)v ? -1L : 0L;
                    // SMALLINT is not range-checked on write: a value outside -32768 to 32767 is
                    // stored, where Jet raises an overflow, and reading it back throws in
                    // Convert.ToInt16.
                    return Convert.ToInt64(Math.Round(s != null ? double.Parse(s, CultureInfo.CurrentCulture) : Convert.ToDouble(v)));
                case "DATETIME":
                    DateTime t;
                    if (v is DateTime) t = (DateTime)v;
                    else if (!DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.NoCurrentDateDefault, out t))
                        t = DateTime.Parse(s, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault);
                    if (t.Date == DateTime.MinValue) t = new DateTime(1899, 12, 30) + t.TimeOfDay; // time only, as Jet
                    return t.ToString(DateFormat, CultureInfo.InvariantCulture);
            }
            return s ?? Convert.ToString(v);
        }
    }
}
