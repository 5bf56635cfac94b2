// Stand-in for Microsoft's ADODB/ADOX COM libraries over SQLite, written from how garmeRo calls them.
// ADODB: Connection, Recordset (the whole result is read at Open; each row keeps its rowid so
// Update/Delete reach it), Command with '?' parameters.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace ADODB
{
    public enum CursorTypeEnum { adOpenForwardOnly = 0, adOpenDynamic = 2, adOpenStatic = 3 }
    public enum LockTypeEnum { adLockReadOnly = 1, adLockOptimistic = 3 }
    public enum ObjectStateEnum { adStateClosed = 0, adStateOpen = 1 }
    public enum AffectEnum { adAffectCurrent = 1 }
    public enum DataTypeEnum { adVarWChar = 202 }
    public enum ParameterDirectionEnum { adParamInput = 1 }

    // Every use of Db locks this object: the Telnet and timer threads share a connection.
    public class Connection
    {
        string connStr = "";
        internal SqliteConnection Db;

        public int State { get { return Db != null ? 1 : 0; } }

        // Open() and Open("") reopen with the string given before; a missing file throws.
        public void Open(string ConnectionString = "", string UserID = "", string Password = "", int Options = -1)
        {
            // UserID, Password and Options are ignored in this stub, whereas ADODB's
            // Connection.Open passes them on to the provider.
            if (!string.IsNullOrEmpty(ConnectionString)) connStr = ConnectionString;
            Connect(false);
        }

        internal void Connect(bool create)
        {
            lock (this)
            {
                Close();
                Db = Jet.Connect(connStr, create);
            }
        }

        internal void Create(string connectString)
        {
            connStr = connectString;
            if (System.IO.File.Exists(Jet.DataSource(connStr))) throw new InvalidOperationException("Database already exists.");
            Connect(true);
        }

        public void Close()
        {
            lock (this)
            {
                if (Db != null) Db.Dispose();
                Db = null;
            }
        }

        /// <summary>
        /// In ADODB, Execute returns a Recordset and accepts RecordsAffected and Options. This stub
        /// returns nothing, so a query's rows can only be read by opening a Recordset.
        /// </summary>
        public void Execute(string CommandText)
        {
            lock (this) Jet.Exec(Handle(), Jet.Translate(CommandText));
        }

        internal SqliteConnection Handle()
        {
            if (Db == null) throw new InvalidOperationException("The connection is closed.");
            return Db;
        }
    }

    public class Recordset
    {
        Connection conn;
        string table;
        Dictionary<string, string> types;
        string[] names;
        List<object[]> rows;
        List<long> rowids;
        int pos;
        bool adding;
        readonly Dictionary<int, object> pending = new Dictionary<int, object>();

        static readonly Regex FromTable = new Regex(@"\bfrom\s+(\w+)", RegexOptions.IgnoreCase);
        static readonly Regex Select = new Regex(@"^\s*select\s", RegexOptions.IgnoreCase);

        public Fields Fields { get { return new Fields(this); } }

        public Field this[object Index] { get { return Fields[Index]; } }

        public bool EOF { get { return !adding && (rows == null || pos >= rows.Count); } }

        public int State { get { return rows != null ? 1 : 0; } }

        public void Open(object Source, Connection ActiveConnection = null,
            CursorTypeEnum CursorType = CursorTypeEnum.adOpenDynamic, LockTypeEnum LockType = LockTypeEnum.adLockOptimistic)
        {
            // CursorType and LockType are ignored in this stub, so every recordset can be updated
            // and scrolled. In ADODB, adLockReadOnly makes Update and AddNew fail, and
            // adOpenForwardOnly limits moving backwards.
            string sql = Source as string;
            List<object> args = null;
            var cmd = Source as Command;
            if (cmd != null)
            {
                ActiveConnection = cmd.ActiveConnection;
                sql = cmd.CommandText;
                args = cmd.Parameters.Values;
            }
            conn = ActiveConnection;
            sql = Jet.Translate(sql);
            table = FromTable.Match(sql).Groups[1].Value;
            rows = new List<object[]>();
            rowids = new List<long>();
            pos = 0;
            adding = false;
            pending.Clear();
            lock (conn)
            {
                types = Jet.Columns(conn.Handle(), table).ToDictionary(c => c.Key, c => c.Value, StringComparer.OrdinalIgnoreCase);
                using (var c = Jet.Cmd(conn.Db, Select.Replace(sql, "select rowid AS \"_rid_\", ", 1), args))
                using (var r = c.ExecuteReader())
                {
                    names = new string[r.FieldCount - 1];
                    for (int i = 0; i < names.Length; i++) names[i] = r.GetName(i + 1);
                    while (r.Read())
                    {
                        rowids.Add(Convert.ToInt64(r.GetValue(0)));
                        var row = new object[names.Length];
                        for (int i = 0; i < names.Length; i++) row[i] = Jet.FromDb(r.GetValue(i + 1), TypeOf(i));
                        rows.Add(row);
                    }
                }
            }
        }

        string TypeOf(int i)
        {
            string t;
            return types.TryGetValue(names[i], out t) ? t : null;
        }

        internal int IndexOf(object index)
        {
            if (names != null)
            {
                string s = index as string;
                if (s == null) return Convert.ToInt32(index);
                for (int i = 0; i < names.Length; i++)
                    if (string.Equals(names[i], s, StringComparison.OrdinalIgnoreCase)) return i;
            }
            throw new IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " + index);
        }

        internal object Get(int i)
        {
            object v;
            if (pending.TryGetValue(i, out v) || adding) return Jet.FromDb(v, TypeOf(i));
            if (EOF) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.");
            return rows[pos][i];
        }

        internal void Set(int i, object value)
        {
            if (EOF) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.");
            pending[i] = Jet.ToDb(value, TypeOf(i));
        }

        public void MoveNext() { if (!EOF) pos++; }
        public void MoveFirst() { pos = 0; }
        public void MoveLast() { pos = Math.Max(0, rows.Count - 1); }

        public void AddNew()
        {
            adding = true;
            pending.Clear();
        }

        // Writes what was set since AddNew (INSERT) or on the current row (UPDATE); nothing set, nothing done.
        public void Update()
        {
            if (!adding && pending.Count == 0) return;
            var keys = pending.Keys.ToList();
            var args = keys.Select(k => pending[k]).ToList();
            lock (conn)
            {
                var db = conn.Handle();
                if (adding)
                {
                    string sql = keys.Count == 0 ? "INSERT INTO \"" + table + "\" DEFAULT VALUES"
                        : "INSERT INTO \"" + table + "\" (" + string.Join(", ", keys.Select(k => "\"" + names[k] + "\"")) +
                          ") VALUES (" + string.Join(", ", keys.Select(k => "?")) + ")";
                    Jet.Exec(db, sql, args);
                    var row = new object[names.Length];
                    using (var c = Jet.Cmd(db, "SELECT rowid, * FROM \"" + table + "\" WHERE rowid = last_insert_rowid()", null))
                    using (var r = c.ExecuteReader())
                    {
                        r.Read();
                        rowids.Add(Convert.ToInt64(r.GetValue(0)));
                        for (int i = 0; i < names.Length; i++)
                        {
                            int f = Enumerable.Range(1, r.FieldCount - 1).FirstOrDefault(j => string.Equals(r.GetName(j), names[i], StringComparison.OrdinalIgnoreCase));
                            row[i] = Jet.FromDb(f > 0 ? r.GetValue(f) : null, TypeOf(i));
                        }
                    }
                    rows.Add(row);
                    pos = rows.Count - 1;
                    adding = false;
                }
                else
                {
                    if (EOF) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.");
                    args.Add(rowids[pos]);
                    Jet.Exec(db, "UPDATE \"" + table + "\" SET " + string.Join(", ", keys.Select(k => "\"" + names[k] + "\" = ?")) +
                        " WHERE rowid = ?", args);
                    foreach (int k in keys) rows[pos][k] = Jet.FromDb(pending[k], TypeOf(k));
                }
            }
            pending.Clear();
        }

        // The deleted row stays current; MoveNext goes on to the next one.
        public void Delete(AffectEnum AffectRecords = AffectEnum.adAffectCurrent)
        {
            if (EOF) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.");
            lock (conn) Jet.Exec(conn.Handle(), "DELETE FROM \"" + table + "\" WHERE rowid = ?", new object[] { rowids[pos] });
        }

        // As in ADODB, closing a recordset that is not open is an error.
        public void Close()
        {
            if (rows == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
            rows = null;
            names = null;
            adding = false;
            pending.Clear();
        }
    }

    public class Fields
    {
        readonly Recordset rs;
        internal Fields(Recordset rs) { this.rs = rs; }

        public Field this[object Index] { get { return new Field(rs, rs.IndexOf(Index)); } }
    }

    public class Field
    {
        readonly Recordset rs;
        readonly int index;
        internal Field(Recordset rs, int index) { this.rs = rs; this.index = index; }

        public object Value
        {
            get { return rs.Get(index); }
            set { rs.Set(index, value); }
        }
    }

    public class Command
    {
        public Connection ActiveConnection { get; set; }
        public string CommandText { get; set; }
        public Parameters Parameters { get; } = new Parameters();

        public Parameter CreateParameter(string Name = "", DataTypeEnum Type = DataTypeEnum.adVarWChar,
            ParameterDirectionEnum Direction = ParameterDirectionEnum.adParamInput, int Size = 0, object Value = null)
        {
            // Name, Type, Direction and Size are dropped here and only Value is kept, whereas
            // ADODB stores all of them on the new Parameter.
            return new Parameter { Value = Value };
        }
    }

    public class Parameters
    {
        internal readonly List<object> Values = new List<object>();
        public void Append(object Object) { Values.Add(((Parameter)Object).Value); }
    }

    public class Parameter
    {
        public object Value { get; set; }
    }
}
