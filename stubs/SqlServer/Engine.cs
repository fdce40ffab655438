// Stands in for Microsoft SQL Server (see Server.cs): one session's state and the T-SQL interpreter.
// Each database is the SQLite file <data folder>/<name>.sqlite; stored procedures are kept as their T-SQL
// text in the table __procs of that file and read again at each EXEC.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Microsoft.Data.Sqlite;

namespace SqlServerStub
{
    public class ColInfo { public string Name, Type; public bool Identity, Key, NotNull; }

    class Var { public string Type; public object Value; }

    class Frame
    {
        public Dictionary<string, Var> Vars = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
        public string Proc; public int Return; public bool InProc; public int Depth;
        public bool Function; public object ReturnValue; public Stmt ReturnStmt;
    }

    class Flow : Exception { public string Kind; public Flow(string k) { Kind = k; } }

    public class Engine
    {
        static readonly object FileLock = new object();
        readonly TdsWriter o;
        SqliteConnection conn;
        public string Database, User = "sa", Host = "", App = "";
        string loginDatabase;
        bool noCount, fmtOnly, browse;
        object identity; long rowCount; int error; string errorMessage; int tranCount;
        readonly Dictionary<string, List<ColInfo>> colCache = new Dictionary<string, List<ColInfo>>(StringComparer.OrdinalIgnoreCase);
        List<object[]> capture; // INSERT ... EXEC collects the rows here
        class Cursor { public Stmt Decl; public List<object[]> Rows; public int Pos; }
        readonly Dictionary<string, Cursor> cursors = new Dictionary<string, Cursor>();
        int fetchStatus = -1;

        public Engine(TdsWriter output) { o = output; }
        public Func<bool> Cancelled = () => false;

        // ------------------------------------------------------------ databases
        static string PathOf(string name)
        {
            foreach (var f in Directory.GetFiles(Program.DataDir, "*.sqlite"))
                if (Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase)) return f;
            return null;
        }

        public static void EnsureDatabase(string name)
        {
            lock (FileLock) if (PathOf(name) == null) CreateFile(Path.Combine(Program.DataDir, name + ".sqlite"));
        }

        static void CreateFile(string path)
        {
            using (var c = new SqliteConnection("Data Source=" + path + ";Pooling=False"))
            {
                c.Open();
                var cmd = c.CreateCommand();
                cmd.CommandText = "PRAGMA journal_mode=WAL; CREATE TABLE IF NOT EXISTS __procs (name TEXT PRIMARY KEY COLLATE NOCASE, text TEXT)";
                cmd.ExecuteNonQuery();
            }
        }

        void Open(string name)
        {
            string path = PathOf(name);
            if (path == null) throw new SqlError(911, "Database '" + name + "' does not exist. Make sure that the name is entered correctly.");
            var c = new SqliteConnection("Data Source=" + path + ";Pooling=False");
            c.Open();
            Values.Register(c, this);
            if (conn != null) conn.Dispose();
            conn = c; colCache.Clear();
            Database = Path.GetFileNameWithoutExtension(path);
            NonQuery("PRAGMA busy_timeout=10000; CREATE TABLE IF NOT EXISTS __procs (name TEXT PRIMARY KEY COLLATE NOCASE, text TEXT); " +
                "CREATE TABLE IF NOT EXISTS __views (name TEXT PRIMARY KEY COLLATE NOCASE, types TEXT); " +
                "CREATE TEMP VIEW sysobjects AS SELECT name, rowid AS id, rowid AS object_id, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS xtype, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS type, 1 AS uid " +
                "FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT IN ('__procs', '__views') " +
                "UNION ALL SELECT name, 1000000 + rowid, 1000000 + rowid, CASE WHEN text LIKE 'CREATE FUNCTION%' THEN 'FN' ELSE 'P' END, CASE WHEN text LIKE 'CREATE FUNCTION%' THEN 'FN' ELSE 'P' END, 1 FROM main.__procs " +
                "UNION ALL SELECT name, 2000000 + rowid, 2000000 + rowid, 'U', 'U', 1 FROM temp.sqlite_master WHERE type = 'table' AND name LIKE '#%'; " +
                "CREATE TEMP VIEW systables AS SELECT * FROM sysobjects WHERE xtype = 'U'; CREATE TEMP VIEW sysviews AS SELECT * FROM sysobjects WHERE xtype = 'V'; " +
                "CREATE TEMP VIEW sysprocedures AS SELECT * FROM sysobjects WHERE xtype = 'P'; " +
                "CREATE TEMP TABLE sysdatabases (name TEXT COLLATE NOCASE, dbid INTEGER, filename TEXT)", null);
        }

        int NonQuery(string sql, Dictionary<string, object> args)
        {
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = sql;
                if (args != null) foreach (var a in args) cmd.Parameters.AddWithValue(a.Key, a.Value ?? DBNull.Value);
                return cmd.ExecuteNonQuery();
            }
        }

        public void Login(string db, string user, string host, string app)
        {
            User = string.IsNullOrEmpty(user) ? "sa" : user; Host = host; App = app;
            try { Open(db); }
            catch (SqlError) { throw new SqlError(4060, "Cannot open database \"" + db + "\" requested by the login. The login failed."); }
            loginDatabase = Database;
        }

        public void Reset()
        {
            noCount = fmtOnly = browse = false; identity = null; tranCount = 0; cursors.Clear();
            Open(loginDatabase);
        }

        public void Close() { if (conn != null) conn.Dispose(); conn = null; }

        public void Attach(string name)
        {
            if (name.Equals(Database, StringComparison.OrdinalIgnoreCase)) return;
            string path = PathOf(name);
            if (path == null) throw new SqlError(208, "Invalid object name '" + name + "'.");
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = "SELECT count(*) FROM pragma_database_list WHERE name = $n";
                cmd.Parameters.AddWithValue("$n", name);
                if ((long)cmd.ExecuteScalar() == 0) NonQuery("ATTACH DATABASE $p AS " + Parser.Q(name), new Dictionary<string, object> { { "$p", path } });
            }
        }

        /// <summary>Columns of a table or view (name, declared type, identity, key); null when there is none.</summary>
        public List<ColInfo> Columns(string table)
        {
            List<ColInfo> r;
            if (colCache.TryGetValue(table, out r)) return r;
            string schema = "main", name = table;
            int dot = table.IndexOf('.');
            if (dot > 0) { schema = table.Substring(0, dot); name = table.Substring(dot + 1); }
            else if (table.StartsWith("#") || table.StartsWith("@") || table.StartsWith("__tvf")) schema = "temp";
            r = new List<ColInfo>();
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = "SELECT name, type, pk, \"notnull\" FROM pragma_table_info($t, $s)";
                cmd.Parameters.AddWithValue("$t", name); cmd.Parameters.AddWithValue("$s", schema);
                using (var rd = cmd.ExecuteReader())
                    while (rd.Read())
                    {
                        string type = rd.GetString(1);
                        r.Add(new ColInfo { Name = rd.GetString(0), Type = type == "INTEGER" ? "int" : type, Identity = type == "INTEGER" && rd.GetInt64(2) > 0, Key = rd.GetInt64(2) > 0, NotNull = rd.GetInt64(3) != 0 });
                    }
            }
            if (r.Count == 0) r = null;
            else if (schema != "temp" && r.Any(c => c.Type == ""))
                using (var cmd = conn.CreateCommand())
                {
                    // a view's expression columns: the types its CREATE VIEW worked out
                    cmd.CommandText = "SELECT types FROM " + schema + ".__views WHERE name = $n"; cmd.Parameters.AddWithValue("$n", name);
                    var types = ((cmd.ExecuteScalar() as string) ?? "").Split('|');
                    if (types.Length == r.Count) for (int i = 0; i < r.Count; i++) if (r[i].Type == "" && types[i] != "") r[i].Type = types[i];
                }
            if (r != null) colCache[table] = r;
            return r;
        }

        public object ColLength(string table, string col)
        {
            var c = Columns(table)?.FirstOrDefault(x => x.Name.Equals(col, StringComparison.OrdinalIgnoreCase));
            if (c == null) return null;
            var t = Values.Tds(c.Type, 0);
            return t == null ? 8L : t.IsLong ? 16L : (long)(t.Tds == 0x6A ? 9 : t.Len);
        }

        // ------------------------------------------------------------ requests
        int tranAtStart;

        public void RunBatch(string sql)
        {
            var f = new Frame(); tranAtStart = tranCount;
            try
            {
                // The sysdatabases table is filled again from the data folder only when the batch
                // text contains "databases". SQL Server's catalog is always current.
                if (sql.IndexOf("databases", StringComparison.OrdinalIgnoreCase) >= 0) RefreshDatabases();
                var parser = new Parser(sql, this);
                // Any error ends the rest of the batch here, through Fail. SQL Server goes on with
                // the next statement after most statement-level errors.
                RunSeq(parser.ParseBatch(), f);
            }
            catch (Flow fl) { if (fl.Kind.StartsWith("goto:")) Fail(new SqlError(133, "A GOTO statement references the label '" + fl.Kind.Substring(5) + "' but the label has not been declared."), f); }
            catch (Exception e) { Fail(e, f); }
        }

        void Fail(Exception e, Frame f)
        {
            if (Environment.GetEnvironmentVariable("SQLSTUB_DEBUG") != null) Console.Error.WriteLine(e);
            var se = e as SqlError ?? new SqlError(50000, e is SqliteException ? Sqlite((SqliteException)e) : e.Message);
            if (e is SqliteException)
            {
                string m = se.Message;
                // Only these five error numbers are recovered from SQLite's messages. Any other
                // SQLite failure is reported as 50000, not the number SQL Server would give.
                se.Number = m.StartsWith("Invalid object name") ? 208 : m.StartsWith("Invalid column name") ? 207 : m.StartsWith("Violation of") ? 2627 : m.StartsWith("Cannot insert the value NULL") ? 515 : m.EndsWith(" already exists") ? 2714 : 50000;
            }
            error = se.Number; errorMessage = se.Message;
            fmtOnly = browse = false; // the client's SET FMTONLY OFF after the failing statement would not run
            // the error ends the request, so a transaction it began (whose ROLLBACK would not run) ends too
            if (tranAtStart == 0 && tranCount > 0) { tranCount = 0; try { NonQuery("ROLLBACK", null); } catch (SqliteException) { } }
            o.Message(true, se.Number, se.State, se.Class, se.Message, f.Proc, 1);
            o.Done(f.InProc ? (byte)0xFF : (byte)0xFD, 2, 0, 0);
        }

        static string Sqlite(SqliteException e)
        {
            string m = e.Message; int i = m.IndexOf("'"); string msg = m.StartsWith("SQLite Error") && i > 0 ? m.Substring(i + 1).TrimEnd('.', '\'') : m;
            if (msg.StartsWith("no such table: ")) return "Invalid object name '" + msg.Substring(15).Replace("main.", "") + "'.";
            if (msg.StartsWith("no such column: ")) { int cut = msg.IndexOf(" - should"); return "Invalid column name '" + (cut > 0 ? msg.Substring(16, cut - 16) : msg.Substring(16)).Split('.').Last().Trim('"') + "'."; }
            if (msg.StartsWith("UNIQUE constraint failed")) return "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key (" + msg.Substring(26) + ").";
            if (msg.StartsWith("NOT NULL constraint failed: ")) return "Cannot insert the value NULL into column '" + msg.Substring(28).Split('.').Last() + "'; column does not allow nulls. INSERT fails.";
            return msg;
        }

        void RefreshDatabases()
        {
            NonQuery("DELETE FROM temp.sysdatabases", null);
            int id = 1;
            foreach (var f in Directory.GetFiles(Program.DataDir, "*.sqlite").OrderBy(x => x))
                NonQuery("INSERT INTO temp.sysdatabases VALUES ($n, $i, $f)", new Dictionary<string, object> { { "$n", Path.GetFileNameWithoutExtension(f) }, { "$i", id++ }, { "$f", f } });
        }

        public void RunRpc(string name, List<RpcArg> args)
        {
            var f = new Frame { InProc = true, Proc = name }; tranAtStart = tranCount;
            try
            {
                if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    string stmt = Values.ToText(args[0].Value);
                    if (args.Count > 1)
                    {
                        var decl = new Parser("DECLARE " + Values.ToText(args[1].Value), this);
                        var declared = decl.ParseBatch().ToList();
                        var d = declared.Count > 0 ? declared[0].Decls : new List<Decl>();
                        for (int i = 2; i < args.Count; i++)
                        {
                            var a = args[i]; var dd = d.FirstOrDefault(x => x.Name.Equals(a.Name, StringComparison.OrdinalIgnoreCase)) ?? (i - 2 < d.Count ? d[i - 2] : null);
                            // A parameter name that matches no declaration is skipped silently
                            // here. SQL Server rejects it with an error.
                            if (dd == null) continue;
                            f.Vars[dd.Name] = new Var { Type = dd.Type, Value = Values.To(dd.Type, Values.ToSqlite(a.Value)) };
                        }
                    }
                    var p = new Parser(stmt, this);
                    foreach (var kv in f.Vars) p.VarTypes[kv.Key] = kv.Value.Type;
                    try { RunSeq(p.ParseBatch(), f); } catch (Flow) { }
                    int ord = 0;
                    for (int i = 2; i < args.Count; i++)
                        if (args[i].Output) { Var v; f.Vars.TryGetValue(args[i].Name, out v); o.ReturnValue(i, args[i].Name, args[i].Type, v == null ? null : v.Value); ord++; }
                    o.ReturnStatus(0);
                }
                else
                {
                    var vals = args.Select(a => new ExecArg { Name = string.IsNullOrEmpty(a.Name) ? null : (a.Name.StartsWith("@") ? "" : "@") + a.Name.ToLowerInvariant(), Output = a.Output, Sql = "" }).ToList();
                    var given = args.Select(a => Values.ToSqlite(a.Value)).ToList();
                    object[] outs; int rc = CallProc(name, vals, given, f, out outs);
                    for (int i = 0; i < args.Count; i++)
                        if (args[i].Output) o.ReturnValue(i, args[i].Name, args[i].Type, outs[i]);
                    o.ReturnStatus(rc);
                }
                o.Done(0xFE, 0, 0, 0);
            }
            catch (Flow) { }
            catch (Exception e) { Fail(e, f); o.Done(0xFE, 2, 0, 0); }
        }

        public void TransactionRequest(int req)
        {
            // 5 begin, 7 commit, 8 rollback; the answer's ENVCHANGE carries an 8-byte descriptor
            try
            {
                // The transaction descriptor sent back is always 1 in this stub. SQL Server gives
                // each transaction its own descriptor.
                if (req == 5) { Tran("BEGIN"); o.B(0xE3); o.U16(1 + 1 + 8 + 1); o.B(8); o.B(8); o.I32(1); o.I32(0); o.B(0); }
                else if (req == 7 || req == 8) { Tran(req == 7 ? "COMMIT" : "ROLLBACK"); o.B(0xE3); o.U16(1 + 1 + 1 + 8); o.B(req == 7 ? (byte)9 : (byte)10); o.B(0); o.B(8); o.I32(1); o.I32(0); }
                o.Done(0xFD, 0, 0, 0);
            }
            catch (Exception e) { Fail(e, new Frame()); }
        }

        void Tran(string what)
        {
            if (what == "BEGIN") { if (tranCount++ == 0) NonQuery("BEGIN", null); }
            else if (what == "COMMIT") { if (tranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION."); if (--tranCount == 0) NonQuery("COMMIT", null); }
            else if (what == "ROLLBACK") { if (tranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION."); tranCount = 0; NonQuery("ROLLBACK", null); }
        }

        // ------------------------------------------------------------ procedures
        string ProcText(string name)
        {
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = "SELECT text FROM __procs WHERE name = $n"; cmd.Parameters.AddWithValue("$n", name);
                return cmd.ExecuteScalar() as string;
            }
        }

        /// <summary>
        /// These system procedures return 0 and change nothing here, so no login, user, option or
        /// owner they set is kept.
        /// </summary>
        static readonly HashSet<string> NoopProcs = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "sp_dboption", "sp_dbcmptlevel", "sp_fulltext_database", "sp_addlogin", "sp_adduser", "sp_grantdbaccess", "sp_addrolemember", "sp_changedbowner", "sp_configure", "sp_defaultdb" };

        int CallProc(string name, List<ExecArg> args, List<object> values, Frame caller, out object[] outs)
        {
            outs = new object[args.Count];
            string db = null; int dot = name.IndexOf('.');
            if (dot > 0) { db = name.Substring(0, dot); name = name.Substring(dot + 1); }
            if (NoopProcs.Contains(name)) return 0;
            if (db != null && !db.Equals(Database, StringComparison.OrdinalIgnoreCase))
            {
                string back = Database; Open(db);
                try { return CallProc(name, args, values, caller, out outs); } finally { Open(back); }
            }
            if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) return ExecuteSql(args, values, caller, outs);
            string text = ProcText(name);
            if (text == null) throw new SqlError(2812, "Could not find stored procedure '" + name + "'.");
            if (caller.Depth >= 32) throw new SqlError(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).");
            var parser = new Parser(text, this);
            var pars = parser.ProcHeader();
            var f = new Frame { Proc = name, InProc = true, Depth = caller.Depth + 1 };
            var bound = new int[pars.Count];
            for (int i = 0; i < bound.Length; i++) bound[i] = -1;
            for (int i = 0; i < args.Count; i++)
            {
                int k = args[i].Name == null ? i : pars.FindIndex(x => x.Name.Equals(args[i].Name, StringComparison.OrdinalIgnoreCase));
                if (k < 0 || k >= pars.Count)
                    throw args[i].Name == null ? new SqlError(8144, "Procedure or function " + name + " has too many arguments specified.")
                        : new SqlError(8145, args[i].Name + " is not a parameter for procedure " + name + ".");
                bound[k] = i;
            }
            for (int k = 0; k < pars.Count; k++)
            {
                var pd = pars[k]; object v;
                if (bound[k] >= 0 && args[bound[k]].Sql != null) v = values[bound[k]]; // Sql null: DEFAULT
                else if (pd.Sql != null) v = Eval(pd.Sql, pd.Vars, f);
                else throw new SqlError(201, "Procedure or function '" + name + "' expects parameter '" + pd.Display + "', which was not supplied.");
                f.Vars[pd.Name] = new Var { Type = pd.Type, Value = Values.To(pd.Type, v) };
            }
            var tempsBefore = TempTables(); bool savedNoCount = noCount;
            try
            {
                RunSeq(parser.ParseBatch(), f);
            }
            catch (Flow fl) { if (fl.Kind != "return") throw; }
            finally { noCount = savedNoCount; foreach (var t in TempTables().Except(tempsBefore)) NonQuery("DROP TABLE IF EXISTS temp." + Parser.Q(t), null); }
            for (int k = 0; k < pars.Count; k++) if (bound[k] >= 0 && args[bound[k]].Output) outs[bound[k]] = f.Vars[pars[k].Name].Value;
            return f.Return;
        }

        List<string> TempTables()
        {
            var r = new List<string>();
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = "SELECT name FROM temp.sqlite_master WHERE type = 'table' AND name LIKE '#%'";
                using (var rd = cmd.ExecuteReader()) while (rd.Read()) r.Add(rd.GetString(0));
            }
            return r;
        }

        int ExecuteSql(List<ExecArg> args, List<object> values, Frame caller, object[] outs)
        {
            var f = new Frame { InProc = true, Proc = "sp_executesql", Depth = caller.Depth + 1 };
            var p = new Parser(Values.ToText(values[0]), this);
            var decls = new List<Decl>();
            if (args.Count > 1) { var d = new Parser("DECLARE " + Values.ToText(values[1]), this).ParseBatch().ToList(); if (d.Count > 0) decls = d[0].Decls; }
            for (int i = 2; i < args.Count; i++)
            {
                var dd = args[i].Name != null ? decls.FirstOrDefault(x => x.Name.Equals(args[i].Name, StringComparison.OrdinalIgnoreCase)) : (i - 2 < decls.Count ? decls[i - 2] : null);
                if (dd == null) throw new SqlError(8145, args[i].Name + " is not a parameter for procedure sp_executesql.");
                f.Vars[dd.Name] = new Var { Type = dd.Type, Value = Values.To(dd.Type, values[i]) };
            }
            foreach (var d in decls) if (!f.Vars.ContainsKey(d.Name)) f.Vars[d.Name] = new Var { Type = d.Type };
            foreach (var kv in f.Vars) p.VarTypes[kv.Key] = kv.Value.Type;
            try { RunSeq(p.ParseBatch(), f); } catch (Flow fl) { if (fl.Kind != "return") throw; }
            for (int i = 2; i < args.Count; i++) if (args[i].Output && args[i].Name != null) outs[i] = f.Vars[args[i].Name].Value;
            return 0;
        }

        // ------------------------------------------------------------ user functions
        public bool IsFunction(string name) { var t = ProcText(name); return t != null && t.StartsWith("CREATE FUNCTION"); }

        /// <summary>A scalar function's declared RETURNS type (the type of its result column).</summary>
        public string FunctionType(string name)
        {
            string text = ProcText(name);
            if (text == null || !text.StartsWith("CREATE FUNCTION")) return null;
            var parser = new Parser(text, this); parser.ProcHeader();
            return parser.ReturnTable == null && parser.Returns != "table" ? parser.Returns : null;
        }

        int fnDepth;

        /// <summary>Runs a function: a scalar one returns its value; a table-valued one fills the temp table intoTemp.</summary>
        public object CallFunction(string name, object[] args, int depth, string intoTemp)
        {
            string text = ProcText(name);
            if (text == null || !text.StartsWith("CREATE FUNCTION")) throw new SqlError(4121, "Cannot find either column \"dbo\" or the user-defined function or aggregate \"dbo." + name + "\", or the name is ambiguous.");
            if (Math.Max(depth, fnDepth) >= 32) throw new SqlError(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).");
            var parser = new Parser(text, this);
            var pars = parser.ProcHeader();
            if (args.Length > pars.Count) throw new SqlError(8144, "Procedure or function " + name + " has too many arguments specified.");
            var f = new Frame { Proc = name, InProc = true, Function = true, Depth = Math.Max(depth, fnDepth) + 1 };
            for (int k = 0; k < pars.Count; k++)
            {
                if (k >= args.Length && pars[k].Sql == null) throw new SqlError(313, "An insufficient number of arguments were supplied for the procedure or function " + name + ".");
                f.Vars[pars[k].Name] = new Var { Type = pars[k].Type, Value = Values.To(pars[k].Type, k < args.Length ? (args[k] is DBNull ? null : args[k]) : Eval(pars[k].Sql, pars[k].Vars, f)) };
            }
            if (parser.ReturnTable != null) { NonQuery("DROP TABLE IF EXISTS temp." + Parser.Q(parser.Returns), null); NonQuery(parser.ReturnTable, null); colCache.Remove(parser.Returns); f.Vars[parser.Returns] = new Var { Type = "table" }; }
            fnDepth = f.Depth; bool savedNoCount = noCount; var savedCapture = capture; noCount = true; capture = null;
            try
            {
                try { RunSeq(parser.ParseBatch(), f); } catch (Flow fl) { if (fl.Kind != "return") throw; }
                if (intoTemp == null) return f.ReturnStmt == null || f.ReturnStmt.Sql == null ? null : Values.To(parser.Returns, Eval(f.ReturnStmt.Sql, f.ReturnStmt.Vars, f));
                NonQuery("DROP TABLE IF EXISTS temp." + Parser.Q(intoTemp), null);
                if (parser.ReturnTable != null) NonQuery("ALTER TABLE temp." + Parser.Q(parser.Returns) + " RENAME TO " + Parser.Q(intoTemp), null);
                else using (var cmd = Command("CREATE TEMP TABLE " + Parser.Q(intoTemp) + " AS SELECT * FROM " + f.ReturnStmt.Sql, f.ReturnStmt.Vars, f)) cmd.ExecuteNonQuery();
                colCache.Remove(intoTemp);
                return null;
            }
            finally
            {
                fnDepth = depth; noCount = savedNoCount; capture = savedCapture;
                if (parser.ReturnTable != null) NonQuery("DROP TABLE IF EXISTS temp." + Parser.Q(parser.Returns), null);
            }
        }

        // ------------------------------------------------------------ statements
        Dictionary<string, object> Bind(List<string> vars, Frame f)
        {
            var r = new Dictionary<string, object>();
            foreach (var v in vars)
            {
                object val;
                switch (v)
                {
                    case "@@identity": val = identity; break;
                    case "@@rowcount": val = rowCount; break;
                    case "@@error": val = (long)error; break;
                    case "@@error_message": val = errorMessage; break;
                    case "@@trancount": val = (long)tranCount; break;
                    // @@SPID is fixed at 51 for every session here. In SQL Server, each session
                    // has its own id.
                    case "@@spid": val = 51L; break;
                    case "@@fetch_status": val = (long)fetchStatus; break;
                    default:
                        Var x; if (!f.Vars.TryGetValue(v, out x)) throw new SqlError(137, "Must declare the scalar variable \"" + v + "\".");
                        val = x.Value; break;
                }
                r[Param(v)] = val;
            }
            return r;
        }

        public static string Param(string v) { return v.StartsWith("@@") ? "@__" + v.Substring(2) : v; }

        SqliteCommand Command(string sql, List<string> vars, Frame f)
        {
            var cmd = conn.CreateCommand();
            cmd.CommandText = sql;
            foreach (var a in Bind(vars, f)) cmd.Parameters.AddWithValue(a.Key, a.Value ?? DBNull.Value);
            return cmd;
        }

        object Eval(string expr, List<string> vars, Frame f)
        {
            using (var cmd = Command("SELECT " + expr, vars, f))
            {
                var v = cmd.ExecuteScalar();
                return v is DBNull ? null : v;
            }
        }

        bool Test(string cond, List<string> vars, Frame f)
        {
            var v = Eval("CASE WHEN " + cond + " THEN 1 ELSE 0 END", vars, f);
            return v is long && (long)v == 1;
        }

        void SetVar(Frame f, string name, object value)
        {
            Var v; if (!f.Vars.TryGetValue(name, out v)) throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".");
            v.Value = Values.To(v.Type, value);
        }

        byte DoneToken(Frame f) { return f.InProc ? (byte)0xFF : (byte)0xFD; }

        /// <summary>Runs statements in order; GOTO jumps to a label of this list (read on to it when it lies ahead) or of an outer one.</summary>
        void RunSeq(IEnumerable<Stmt> stmts, Frame f)
        {
            var seen = new List<Stmt>(); var e = stmts.GetEnumerator(); int i = 0; string target = null;
            while (true)
            {
                Stmt s;
                if (i < seen.Count) s = seen[i];
                else { if (!e.MoveNext()) break; s = e.Current; seen.Add(s); }
                i++;
                if (target != null) { if (s.Kind == "label" && s.Name == target) target = null; continue; }
                try { Run(s, f); }
                catch (Flow fl) when (fl.Kind.StartsWith("goto:"))
                {
                    string label = fl.Kind.Substring(5);
                    int k = seen.FindIndex(x => x.Kind == "label" && x.Name == label);
                    if (k >= 0) i = k + 1; else target = label;
                }
            }
            if (target != null) throw new Flow("goto:" + target);
        }

        void Run(Stmt s, Frame f)
        {
            if (Cancelled()) throw new Flow("cancel");
            if (s.Tvfs != null)
                foreach (var tv in s.Tvfs)
                    CallFunction(tv.Name, tv.Sql.Length == 0 ? new object[0] : tv.Sql.Split('\u0001').Select(x => Eval(x, tv.Vars, f)).ToArray(), f.Depth, tv.OutVar);
            switch (s.Kind)
            {
                case "noop": return;
                case "block": RunSeq(s.Body, f); return;
                case "label": return;
                case "goto": throw new Flow("goto:" + s.Name);
                case "if":
                    if (Test(s.Sql, s.Vars, f)) Run(s.A, f); else if (s.B != null) Run(s.B, f);
                    return;
                case "while":
                    while (Test(s.Sql, s.Vars, f))
                    {
                        try { Run(s.A, f); }
                        catch (Flow fl) { if (fl.Kind == "break") break; if (fl.Kind != "continue") throw; }
                    }
                    return;
                case "break": case "continue": throw new Flow(s.Kind);
                case "return":
                    if (f.Function) f.ReturnStmt = s;
                    else if (s.Sql != null) f.Return = (int)Values.ToLong(Eval(s.Sql, s.Vars, f) ?? 0L);
                    throw new Flow("return");
                case "declare":
                    foreach (var d in s.Decls)
                    {
                        if (d.Type == "table") { NonQuery("DROP TABLE IF EXISTS temp." + Parser.Q(d.Name), null); NonQuery(d.Sql, null); colCache.Remove(d.Name); f.Vars[d.Name] = new Var { Type = "table" }; continue; }
                        f.Vars[d.Name] = new Var { Type = d.Type };
                        if (d.Sql != null) SetVar(f, d.Name, Eval(d.Sql, d.Vars, f));
                    }
                    return;
                case "set": SetVar(f, s.Name, Eval(s.Sql, s.Vars, f)); return;
                case "option":
                    if (s.Name == "NOCOUNT") noCount = s.Flag;
                    else if (s.Name == "FMTONLY") fmtOnly = s.Flag;
                    else if (s.Name == "NO_BROWSETABLE") browse = s.Flag;
                    return;
                case "print": o.Message(false, 0, 1, 0, Values.ToText(Eval(s.Sql, s.Vars, f)) ?? "", f.Proc, 1); return;
                case "raiserror": RaiseError(s, f); return;
                case "query": Query(s, f); return;
                case "assign":
                    using (var cmd = Command(s.Sql, s.Vars, f))
                    using (var rd = cmd.ExecuteReader())
                    {
                        long n = 0;
                        while (rd.Read())
                        {
                            n++;
                            for (int i = 0; i < s.Assign.Count && i < rd.FieldCount; i++)
                                if (s.Assign[i] != null) SetVar(f, s.Assign[i], rd.IsDBNull(i) ? null : rd.GetValue(i));
                        }
                        rowCount = n;
                    }
                    return;
                case "sql":
                    if (fmtOnly && !s.Sql.StartsWith("CREATE TEMP")) return; // metadata only: temp tables are still made for the SELECTs after them
                    using (var cmd = Command(s.Sql, s.Vars, f))
                    {
                        int n = cmd.ExecuteNonQuery();
                        string u = s.Sql.Substring(0, 6).ToUpperInvariant();
                        bool dml = u == "INSERT" || u == "UPDATE" || u == "DELETE";
                        if (u == "CREATE" || u == "ALTER " || u == "DROP I" || s.Sql.StartsWith("CREATE TEMP")) colCache.Clear();
                        rowCount = dml ? n : 0;
                        if (s.InsertTable != null && n > 0)
                        {
                            var cols = Columns(s.InsertTable);
                            if (cols != null && cols.Any(c => c.Identity)) identity = Eval("last_insert_rowid()", new List<string>(), f);
                        }
                        if (dml) o.Done(DoneToken(f), noCount ? 0 : 0x10, u == "INSERT" ? 0xC3 : u == "UPDATE" ? 0xC5 : 0xC4, noCount ? 0 : n);
                    }
                    return;
                case "insertexec":
                {
                    var saved = capture; capture = new List<object[]>();
                    List<object[]> rows;
                    try { Run(s.Source, f); } finally { rows = capture; capture = saved; }
                    if (fmtOnly) return;
                    foreach (var row in rows)
                    {
                        var args = new Dictionary<string, object>();
                        for (int i = 0; i < row.Length; i++) args["$p" + i] = row[i];
                        NonQuery(s.Sql + " VALUES (" + string.Join(", ", Enumerable.Range(0, row.Length).Select(i => "$p" + i)) + ")", args);
                    }
                    rowCount = rows.Count;
                    o.Done(DoneToken(f), noCount ? 0 : 0x10, 0xC3, noCount ? 0 : rows.Count);
                    return;
                }
                case "exec": RunExec(s, f); return;
                case "cursor": cursors[s.Name] = new Cursor { Decl = s }; return;
                case "waitfor":
                {
                    // For WAITFOR TIME, a time already past today gives a negative wait, so the
                    // statement returns at once. SQL Server waits until that time the next day.
                    var at = TimeSpan.Parse(Values.ToText(Eval(s.Sql, s.Vars, f)), System.Globalization.CultureInfo.InvariantCulture);
                    var wait = s.Name == "DELAY" ? at : at - DateTime.Now.TimeOfDay;
                    for (var end = DateTime.Now + wait; DateTime.Now < end && !Cancelled(); ) System.Threading.Thread.Sleep(50);
                    return;
                }
                case "open": case "close": case "deallocate": case "fetch":
                {
                    Cursor c;
                    if (!cursors.TryGetValue(s.Name, out c)) throw new SqlError(16916, "A cursor with the name '" + s.Name + "' does not exist.");
                    if (s.Kind == "deallocate") { cursors.Remove(s.Name); return; }
                    if (s.Kind == "close") { c.Rows = null; return; }
                    if (s.Kind == "open")
                    {
                        if (c.Rows != null) throw new SqlError(16905, "The cursor is already open.");
                        c.Rows = new List<object[]>(); c.Pos = 0;
                        using (var cmd = Command(c.Decl.Sql, c.Decl.Vars, f))
                        using (var rd = cmd.ExecuteReader())
                            while (rd.Read()) { var row = new object[rd.FieldCount]; for (int i = 0; i < row.Length; i++) row[i] = rd.IsDBNull(i) ? null : rd.GetValue(i); c.Rows.Add(row); }
                        return;
                    }
                    if (c.Rows == null) throw new SqlError(16917, "Cursor is not open.");
                    if (c.Pos >= c.Rows.Count) { fetchStatus = -1; return; }
                    var r = c.Rows[c.Pos++]; fetchStatus = 0;
                    for (int i = 0; i < s.Assign.Count && i < r.Length; i++) SetVar(f, s.Assign[i], r[i]);
                    return;
                }
                case "dynamic":
                {
                    var sql = Values.ToText(Eval(s.Sql, s.Vars, f)) ?? "";
                    var nf = new Frame { InProc = f.InProc, Proc = f.Proc, Depth = f.Depth + 1 };
                    try { RunSeq(new Parser(sql, this).ParseBatch(), nf); } catch (Flow fl) { if (fl.Kind != "return") throw; }
                    return;
                }
                case "try":
                    try { Run(s.A, f); }
                    catch (SqlError e) { error = e.Number; errorMessage = e.Message; Run(s.B, f); }
                    catch (SqliteException e) { error = 50000; errorMessage = Sqlite(e); Run(s.B, f); }
                    return;
                // SAVE TRANSACTION matches no branch of Tran, so it has no effect here. SQL Server
                // records a savepoint.
                case "tran": Tran(s.Name == "SAVE" ? "SAVE" : s.Name); return;
                case "proc":
                    lock (FileLock)
                    {
                        bool exists = ProcText(s.Name) != null;
                        if (exists && !s.Flag) throw new SqlError(2714, "There is already an object named '" + s.Name + "' in the database.");
                        if (!exists && s.Flag) throw new SqlError(208, "Invalid object name '" + s.Name + "'.");
                        var check = new Parser(s.Text, this); check.ProcHeader(); check.ParseBatch().ToList(); // syntax is checked when it is made, as SQL Server does
                        NonQuery("INSERT OR REPLACE INTO __procs (name, text) VALUES ($n, $t)", new Dictionary<string, object> { { "$n", s.Name }, { "$t", s.Text } });
                    }
                    return;
                case "view":
                    if (s.Flag) NonQuery("DROP VIEW IF EXISTS " + Parser.Q(s.Name), null);
                    NonQuery("CREATE VIEW " + Parser.Q(s.Name) + " AS " + s.Sql, null);
                    NonQuery("INSERT OR REPLACE INTO __views (name, types) VALUES ($n, $t)", new Dictionary<string, object> { { "$n", s.Name }, { "$t", string.Join("|", s.Types.Select(x => x ?? "")) } });
                    colCache.Clear();
                    return;
                // CREATE TRIGGER fails with error 40000 here, so no trigger is ever stored or
                // fired.
                case "unsupported": throw new SqlError(40000, "CREATE TRIGGER is not supported by this server.");
                case "drop": Drop(s); return;
                case "altercolumn": AlterColumn(s.Name, s.Name2, s.Text, s.Sql); return;
                case "createdb":
                    lock (FileLock)
                    {
                        if (PathOf(s.Name) != null) throw new SqlError(1801, "Database '" + s.Name + "' already exists. Choose a different database name.");
                        CreateFile(Path.Combine(Program.DataDir, s.Name + ".sqlite"));
                    }
                    return;
                case "dropdb":
                    lock (FileLock)
                    {
                        string path = PathOf(s.Name);
                        if (path == null) { if (s.Flag) return; throw new SqlError(3701, "Cannot drop the database '" + s.Name + "', because it does not exist or you do not have permission."); }
                        if (s.Name.Equals(Database, StringComparison.OrdinalIgnoreCase)) throw new SqlError(3702, "Cannot drop database \"" + s.Name + "\" because it is currently in use.");
                        SqliteConnection.ClearAllPools();
                        foreach (var x in new[] { "", "-wal", "-shm" }) if (File.Exists(path + x)) File.Delete(path + x);
                    }
                    return;
                case "use":
                {
                    string old = Database; Open(s.Name);
                    o.EnvChange(1, Database, old);
                    o.Message(false, 5701, 1, 0, "Changed database context to '" + Database + "'.", f.Proc, 1);
                    return;
                }
                case "backup": case "restore": BackupRestore(s, f); return;
            }
            throw new SqlError(40000, "Statement " + s.Kind + " is not supported by this server.");
        }

        void RaiseError(Stmt s, Frame f)
        {
            var vals = s.Args.Select(a => Eval(a.Sql, s.Vars, f)).ToList();
            // A numeric message id gives the text "Error <id>" here instead of the message SQL
            // Server would look up in sys.messages.
            string msg = vals[0] is string ? (string)vals[0] : "Error " + vals[0];
            int k = 3;
            // Each placeholder becomes only the text of the next argument. Width, precision and
            // flags are ignored, unlike SQL Server's RAISERROR formatting.
            msg = System.Text.RegularExpressions.Regex.Replace(msg, @"%[-+ 0#]*\d*(\.\d+)?(l|h|I64)?[sdiuxXo]", m => k < vals.Count ? Values.ToText(vals[k++]) : "(null)");
            byte severity = vals.Count > 1 ? (byte)Values.ToLong(vals[1]) : (byte)16;
            if (severity > 10) throw new SqlError(vals[0] is string ? 50000 : (int)Values.ToLong(vals[0]), msg) { Class = severity, State = vals.Count > 2 ? (byte)Values.ToLong(vals[2]) : (byte)1 };
            o.Message(false, 50000, 1, severity, msg, f.Proc, 1);
        }

        void RunExec(Stmt s, Frame f)
        {
            string name = s.Name;
            if (name == "@") { Var pv; if (!f.Vars.TryGetValue(s.Text, out pv)) throw new SqlError(137, "Must declare the scalar variable \"" + s.Text + "\"."); name = Values.ToText(pv.Value); }
            var values = s.Args.Select(a => a.Sql == null ? null : Eval(a.Sql, a.Vars, f)).ToList();
            object[] outs;
            int rc = CallProc(name, s.Args, values, f, out outs);
            for (int i = 0; i < s.Args.Count; i++)
                if (s.Args[i].Output && s.Args[i].OutVar != null) SetVar(f, s.Args[i].OutVar, outs[i]);
            if (s.Name2 != null) SetVar(f, s.Name2, (long)rc);
        }

        void Drop(Stmt s)
        {
            string what = s.Name2, name = s.Name;
            if (what == "PROCEDURE" || what == "FUNCTION")
            {
                if (NonQuery("DELETE FROM __procs WHERE name = $n", new Dictionary<string, object> { { "$n", name } }) == 0 && !s.Flag)
                    throw new SqlError(3701, "Cannot drop the procedure '" + name + "', because it does not exist or you do not have permission.");
                return;
            }
            // Only tables, views, procedures and functions can be dropped. Any other DROP kind
            // fails with error 40000.
            if (what != "TABLE" && what != "VIEW") throw new SqlError(40000, "DROP " + what + " is not supported by this server.");
            string schema = name.StartsWith("#") ? "temp" : "main";
            bool exists;
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = "SELECT count(*) FROM " + schema + ".sqlite_master WHERE type = $t AND name = $n COLLATE NOCASE";
                cmd.Parameters.AddWithValue("$t", what.ToLowerInvariant()); cmd.Parameters.AddWithValue("$n", name);
                exists = (long)cmd.ExecuteScalar() > 0;
            }
            if (!exists)
            {
                if (s.Flag) return;
                throw new SqlError(3701, "Cannot drop the " + what.ToLowerInvariant() + " '" + name + "', because it does not exist or you do not have permission.");
            }
            NonQuery("DROP " + what + " " + schema + "." + Parser.Q(name), null);
            colCache.Clear();
        }

        /// <summary>ALTER COLUMN (type), ADD DEFAULT ... FOR col (dflt) and ADD PRIMARY KEY (col null, type = the columns): the table is made again.</summary>
        void AlterColumn(string table, string col, string type, string dflt)
        {
            string sql;
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'table' AND name = $n COLLATE NOCASE"; cmd.Parameters.AddWithValue("$n", table);
                sql = cmd.ExecuteScalar() as string;
            }
            if (sql == null) throw new SqlError(4902, "Cannot find the object \"" + table + "\" because it does not exist or you do not have permissions.");
            string newSql;
            // On a table already keyed by INTEGER PRIMARY KEY, ADD PRIMARY KEY adds a UNIQUE
            // constraint instead, so the new columns are enforced as unique but do not become the
            // table's primary key.
            if (col == null) newSql = sql.Substring(0, sql.LastIndexOf(')')) + (sql.Contains(" INTEGER PRIMARY KEY") ? ", UNIQUE (" : ", PRIMARY KEY (") + type + "))";
            else
            {
                var rx = new System.Text.RegularExpressions.Regex("(\"" + System.Text.RegularExpressions.Regex.Escape(col.Replace("\"", "\"\"")) + "\" )(\"[^\"]*\"|INTEGER PRIMARY KEY AUTOINCREMENT)( COLLATE NOCASE)?", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                if (!rx.IsMatch(sql)) throw new SqlError(4924, "ALTER TABLE ALTER COLUMN failed because column '" + col + "' does not exist in table '" + table + "'.");
                newSql = rx.Replace(sql, m => dflt != null ? m.Value + " DEFAULT (" + dflt + ")" : m.Groups[1].Value + Parser.Q(type) + (Values.IsTextType(type) ? " COLLATE NOCASE" : ""), 1);
            }
            string tmp = "__alter_" + table;
            int at = newSql.IndexOf('(');
            var indexes = new List<string>();
            using (var cmd = conn.CreateCommand())
            {
                cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = $n COLLATE NOCASE AND sql IS NOT NULL"; cmd.Parameters.AddWithValue("$n", table);
                using (var rd = cmd.ExecuteReader()) while (rd.Read()) indexes.Add(rd.GetString(0) + ";");
            }
            NonQuery("SAVEPOINT alter_table; CREATE TABLE " + Parser.Q(tmp) + " " + newSql.Substring(at) + "; INSERT INTO " + Parser.Q(tmp) + " SELECT * FROM " + Parser.Q(table) +
                "; DROP TABLE " + Parser.Q(table) + "; ALTER TABLE " + Parser.Q(tmp) + " RENAME TO " + Parser.Q(table) + "; " + string.Concat(indexes) + " RELEASE alter_table;", null);
            colCache.Clear();
        }

        void BackupRestore(Stmt s, Frame f)
        {
            string name = s.Name ?? Values.ToText(f.Vars[s.Name2].Value);
            string file = (Values.ToText(Eval(s.Sql, s.Vars, f)) ?? "").Replace('\\', '/');
            string path = PathOf(name);
            if (s.Kind == "backup")
            {
                if (path == null) throw new SqlError(911, "Database '" + name + "' does not exist. Make sure that the name is entered correctly.");
                // An existing backup file is replaced. SQL Server by default (NOINIT) appends the
                // new backup set to it.
                if (File.Exists(file)) File.Delete(file);
                using (var src = new SqliteConnection("Data Source=" + path + ";Pooling=False"))
                using (var dst = new SqliteConnection("Data Source=" + file + ";Pooling=False"))
                { src.Open(); dst.Open(); src.BackupDatabase(dst); }
                o.Message(false, 3014, 1, 0, "BACKUP DATABASE successfully processed.", f.Proc, 1);
                return;
            }
            if (!File.Exists(file)) throw new SqlError(3201, "Cannot open backup device '" + file + "'. Operating system error 2(The system cannot find the file specified.).");
            if (name.Equals(Database, StringComparison.OrdinalIgnoreCase)) throw new SqlError(3101, "Exclusive access could not be obtained because the database is in use.");
            lock (FileLock)
            {
                if (path == null) { path = Path.Combine(Program.DataDir, name + ".sqlite"); CreateFile(path); }
                using (var src = new SqliteConnection("Data Source=" + file + ";Pooling=False"))
                using (var dst = new SqliteConnection("Data Source=" + path + ";Pooling=False"))
                { src.Open(); dst.Open(); src.BackupDatabase(dst); }
            }
            o.Message(false, 3014, 1, 0, "RESTORE DATABASE successfully processed.", f.Proc, 1);
        }

        // ------------------------------------------------------------ result sets
        void Query(Stmt s, Frame f)
        {
            using (var cmd = Command(s.Sql, s.Vars, f))
            using (var rd = cmd.ExecuteReader())
            {
                int n = rd.FieldCount;
                var rows = new List<object[]>();
                while ((!fmtOnly || rows.Count < 100) && rd.Read())
                {
                    var row = new object[n];
                    for (int i = 0; i < n; i++) row[i] = rd.IsDBNull(i) ? null : rd.GetValue(i);
                    rows.Add(row);
                }
                rowCount = fmtOnly ? 0 : rows.Count;
                if (capture != null) { capture.AddRange(rows); return; }
                var cols = new List<Column>();
                var schema = rd.GetSchemaTable();
                // static types by position: items before the first * from the front, after the last * from the back
                Func<int, string> staticType = i =>
                {
                    if (s.Types == null) return null;
                    int first = s.Types.IndexOf("*"), last = s.Types.LastIndexOf("*");
                    if (first < 0) return s.Types.Count == n ? s.Types[i] : null;
                    if (i < first) return s.Types[i];
                    int fromEnd = n - i; return fromEnd <= s.Types.Count - 1 - last ? s.Types[s.Types.Count - fromEnd] : null;
                };
                for (int i = 0; i < n; i++)
                {
                    var sr = schema.Rows[i];
                    string table = sr["BaseTableName"] as string, baseCol = sr["BaseColumnName"] as string;
                    ColInfo ci = table == null ? null : Columns(table)?.FirstOrDefault(x => x.Name.Equals(baseCol, StringComparison.OrdinalIgnoreCase));
                    string type = ci != null ? ci.Type : null;
                    if (Values.Tds(type, 0) == null) type = staticType(i);
                    if (type != null && type.StartsWith("col:")) type = null;
                    int maxLen = 0;
                    bool anyDouble = false, anyText = false, anyBlob = false, big = false;
                    foreach (var r in rows)
                    {
                        var v = r[i];
                        if (v is string) { anyText = true; maxLen = Math.Max(maxLen, ((string)v).Length); }
                        else if (v is long) { if ((long)v > int.MaxValue || (long)v < int.MinValue) big = true; }
                        else if (v is double) anyDouble = true;
                        else if (v is byte[]) { anyBlob = true; maxLen = Math.Max(maxLen, ((byte[])v).Length); }
                    }
                    var tt = Values.Tds(type, maxLen);
                    if (tt == null)
                        tt = anyText ? Values.Tds("nvarchar", maxLen) : anyBlob ? Values.Tds("varbinary", maxLen) : anyDouble ? Values.Tds("float", 0) : Values.Tds(big ? "bigint" : "int", 0);
                    else if (tt.Tds == 0x26 && big) tt.Len = 8;
                    string name = rd.GetName(i);
                    cols.Add(new Column
                    {
                        Name = name, Type = tt, Table = ci != null ? table : null, Key = ci != null && ci.Key,
                        Identity = ci != null && ci.Identity, Nullable = ci == null || !ci.NotNull && !ci.Key, ReadOnly = ci == null || ci.Identity
                    });
                }
                o.ColMetadata(cols);
                if (browse) o.KeyInfo(cols);
                if (!fmtOnly) foreach (var r in rows) o.Row(cols, r);
                o.Done(DoneToken(f), noCount || fmtOnly ? 0 : 0x10, 0xC1, fmtOnly ? 0 : rows.Count);
            }
        }
    }
}
