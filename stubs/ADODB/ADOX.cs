// Stand-in for Microsoft's ADODB/ADOX COM libraries over SQLite, written from how garmeRo calls them.
// ADOX: Catalog.Create makes the file; appending a Table creates it; appending a column to a
// table already in the catalog runs ALTER TABLE ADD COLUMN at once.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace ADOX
{
    public enum DataTypeEnum { adSmallInt = 2, adInteger = 3, adDate = 7, adBoolean = 11, adVarWChar = 202 }
    public enum KeyTypeEnum { adKeyPrimary = 1 }

    public class Catalog
    {
        public ADODB.Connection ActiveConnection { get; set; }

        // Creates the database file (an existing one throws) and opens a connection to it.
        public void Create(string ConnectString)
        {
            var c = new ADODB.Connection();
            c.Create(ConnectString);
            ActiveConnection = c;
        }

        public Tables Tables { get { return new Tables(this); } }

        internal void Exec(string sql)
        {
            lock (ActiveConnection) ADODB.Jet.Exec(ActiveConnection.Handle(), sql);
        }
    }

    // The program's tables as they are now in the file (not sqlite_*).
    public class Tables : IEnumerable
    {
        readonly Catalog cat;
        readonly List<Table> list = new List<Table>();

        internal Tables(Catalog cat)
        {
            this.cat = cat;
            lock (cat.ActiveConnection)
            {
                var db = cat.ActiveConnection.Handle();
                var tableNames = new List<string>();
                // Only the program's tables are read; ADOX over Jet also lists the MSys system
                // tables and saved queries, typed SYSTEM TABLE or VIEW.
                using (var c = ADODB.Jet.Cmd(db, "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite\\_%' ESCAPE '\\' ORDER BY name", null))
                using (var r = c.ExecuteReader())
                    while (r.Read()) tableNames.Add(r.GetString(0));
                foreach (string name in tableNames)
                {
                    var t = new Table { Name = name, Cat = cat };
                    foreach (var col in ADODB.Jet.Columns(db, name))
                        t.Columns.List.Add(new Column { Name = col.Key, Type = TypeOf(col.Value) });
                    list.Add(t);
                }
            }
        }

        static DataTypeEnum TypeOf(string decl)
        {
            switch (decl)
            {
                case "INTEGER": return DataTypeEnum.adInteger;
                case "SMALLINT": return DataTypeEnum.adSmallInt;
                case "BOOLEAN": return DataTypeEnum.adBoolean;
                case "DATETIME": return DataTypeEnum.adDate;
            }
            return DataTypeEnum.adVarWChar;
        }

        public Table this[object Item]
        {
            get
            {
                // Always a name lookup: an ordinal such as 0 looks for a table named 0 and throws,
                // while ADOX's Item also takes a position.
                string name = Convert.ToString(Item);
                Table t = list.FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (t == null) throw new IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " + name);
                return t;
            }
        }

        public void Append(object Item)
        {
            var t = (Table)Item;
            var defs = t.Columns.List.Select(c => "\"" + c.Name + "\" " + c.Declaration).ToList();
            foreach (Key k in t.Keys.List)
            {
                var keyCols = k.Columns.List.Where(kc => !t.Columns.List.Any(c => c.AutoIncrement && string.Equals(c.Name, kc.Name, StringComparison.OrdinalIgnoreCase))).ToList();
                // Unique and foreign keys are dropped without error, where ADOX would create them.
                if (k.Type == KeyTypeEnum.adKeyPrimary && keyCols.Count > 0)
                    defs.Add("PRIMARY KEY (" + string.Join(", ", keyCols.Select(c => "\"" + c.Name + "\"")) + ")");
            }
            cat.Exec("CREATE TABLE \"" + t.Name + "\" (" + string.Join(", ", defs) + ")");
            t.Cat = cat;
            list.Add(t);
        }

        public void Delete(object Item)
        {
            cat.Exec("DROP TABLE \"" + this[Item].Name + "\"");
        }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class Table
    {
        internal Catalog Cat;
        public string Name { get; set; }
        public Columns Columns { get; }
        public Keys Keys { get; } = new Keys();

        public Table() { Columns = new Columns(this); }
    }

    public class Columns : IEnumerable
    {
        readonly Table owner;
        internal readonly List<Column> List = new List<Column>();
        internal Columns(Table owner) { this.owner = owner; }

        // For a Column object its own Type counts; type and size are then ignored, as is size for text.
        public void Append(object Item, DataTypeEnum Type = DataTypeEnum.adVarWChar, int DefinedSize = 0)
        {
            var c = Item as Column ?? new Column { Name = Convert.ToString(Item), Type = Type };
            if (owner != null && owner.Cat != null)
                owner.Cat.Exec("ALTER TABLE \"" + owner.Name + "\" ADD COLUMN \"" + c.Name + "\" " + c.Declaration);
            List.Add(c);
        }

        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }

    public class Column
    {
        internal bool AutoIncrement;
        public string Name { get; set; }
        public DataTypeEnum Type { get; set; } = DataTypeEnum.adVarWChar;
        public Catalog ParentCatalog { get; set; }
        public Properties Properties { get { return new Properties(this); } }

        internal string Declaration
        {
            get
            {
                if (AutoIncrement) return "INTEGER PRIMARY KEY AUTOINCREMENT";
                switch (Type)
                {
                    case DataTypeEnum.adInteger: return "INTEGER";
                    case DataTypeEnum.adSmallInt: return "SMALLINT";
                    case DataTypeEnum.adBoolean: return "BOOLEAN DEFAULT 0"; // Jet Yes/No: never Null, False by default
                    case DataTypeEnum.adDate: return "DATETIME";
                }
                return "TEXT COLLATE NOCASE";
            }
        }
    }

    public class Properties
    {
        readonly Column col;
        internal Properties(Column col) { this.col = col; }

        public Property this[object Item]
        {
            get
            {
                // Any name but AutoIncrement throws, while ADOX with ParentCatalog set offers the
                // provider's full property set, such as Nullable.
                if (!string.Equals(Convert.ToString(Item), "AutoIncrement", StringComparison.OrdinalIgnoreCase))
                    throw new IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " + Item);
                return new Property(col);
            }
        }
    }

    // Only AutoIncrement is asked for.
    public class Property
    {
        readonly Column col;
        internal Property(Column col) { this.col = col; }

        public object Value
        {
            get { return col.AutoIncrement; }
            set { col.AutoIncrement = Convert.ToBoolean(value); }
        }
    }

    public class Keys
    {
        internal readonly List<Key> List = new List<Key>();
        /// <summary>
        /// A key name with type and column arguments, which ADOX's Append also accepts, fails the
        /// cast here; only a Key object passes.
        /// </summary>
        public void Append(object Item) { List.Add((Key)Item); }
    }

    public class Key
    {
        public string Name { get; set; }
        public KeyTypeEnum Type { get; set; } = KeyTypeEnum.adKeyPrimary;
        public Columns Columns { get; } = new Columns(null);
    }
}
