// Stand-in for Microsoft SQL Server: runs the T-SQL that the program sends on SQLite, one file per
// database (<data>/<name>.db), translating what SQLite spells differently (TOP, [names], IDENTITY,
// GETDATE/DATEADD/DATEDIFF, ISNULL, INFORMATION_SCHEMA, sys.columns, COLUMNPROPERTY, USE,
// CREATE/DROP DATABASE, sp_helpdb, ALTER TABLE ADD/DROP, DBCC SHRINKDATABASE/SHRINKFILE).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    class Result
    {
        public string NewDatabase, OldDatabase;
        public List<Column> Columns; public List<object[]> Rows;
        public long Count = -1; public ushort CurCmd;
    }

    enum TK { Word, Quoted, Str, Num, Var, Sym }

    class Tok
    {
        public TK K; public string V;
        public Tok(TK k, string v) { K = k; V = v; }
        public bool Is(string word) { return (K == TK.Word || K == TK.Quoted) && string.Equals(V, word, StringComparison.OrdinalIgnoreCase); }
        public bool IsSym(string s) { return K == TK.Sym && V == s; }
        public string Up { get { return V.ToUpperInvariant(); } }
    }

    static class Engine
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        static readonly object DbLock = new object();
        static readonly bool Trace = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") == "1";

        // ---------- databases (files) ----------

        static string PathOf(Server s, string name) { return Path.Combine(s.DataDir, name + ".db"); }

        public static string FindDatabase(Server s, string name)
        {
            if (string.IsNullOrEmpty(name) || name.IndexOfAny(new[] { '/', '\\', '\0' }) >= 0 || name.StartsWith(".")) return null;
            foreach (var f in Directory.GetFiles(s.DataDir, "*.db"))
            {
                string n = Path.GetFileNameWithoutExtension(f);
                if (string.Equals(n, name, StringComparison.OrdinalIgnoreCase)) return n;
            }
            return null;
        }

        public static void EnsureDatabase(Server s, string name)
        {
            if (FindDatabase(s, name) != null) return;
            using (var c = new SqliteConnection("Data Source=" + PathOf(s, name) + ";Pooling=False"))
            {
                c.Open();
                using (var cmd = new SqliteCommand("PRAGMA journal_mode=WAL", c)) cmd.ExecuteNonQuery();
            }
        }

        static SqliteConnection Open(Server s, string name)
        {
            string found = FindDatabase(s, name);
            if (found == null) throw new SqlError(911, "Database '" + name + "' does not exist. Make sure that the name is entered correctly.");
            var c = new SqliteConnection("Data Source=" + PathOf(s, found) + ";Mode=ReadWrite;Pooling=False;Default Timeout=30");
            c.Open();
            using (var cmd = new SqliteCommand("PRAGMA synchronous=NORMAL", c)) cmd.ExecuteNonQuery();
            Register(c, s);
            return c;
        }

        // ---------- batch ----------

        class Ctx
        {
            public TdsSession Session; public SqliteConnection Conn; public string ConnDb;
            public List<KeyValuePair<string, object>> Params;
            public Dictionary<string, string[]> Schema; // table (lower) -> { name, identity column }
            public List<string> Attached = new List<string>();
            public SqliteConnection C
            {
                get
                {
                    if (Conn != null && ConnDb == Session.Database) return Conn;
                    Close();
                    Conn = Open(Session.Server, Session.Database);
                    ConnDb = Session.Database;
                    return Conn;
                }
            }
            public void Close() { if (Conn != null) { Conn.Dispose(); Conn = null; Attached.Clear(); Schema = null; } }
        }

        public static IEnumerable<Result> Run(TdsSession session, string sql, List<KeyValuePair<string, object>> ps)
        {
            if (Trace) Console.Error.WriteLine("[" + session.Database + "] " + sql);
            var ctx = new Ctx { Session = session, Params = ps };
            try
            {
                foreach (var st in Split(Lex(sql)))
                {
                    Result r;
                    try { r = Statement(ctx, st); }
                    catch (SqliteException e) { throw Map(e); }
                    if (r != null) yield return r;
                }
            }
            finally { ctx.Close(); }
        }

        static SqlError Map(SqliteException e)
        {
            string m = e.Message;
            Match x;
            if ((x = Regex.Match(m, "no such table: (?:\\w+\\.)?(.+?)'?\\.?$")).Success) return new SqlError(208, "Invalid object name '" + x.Groups[1].Value + "'.");
            if ((x = Regex.Match(m, "no such column: (.+?)'?\\.?$")).Success) return new SqlError(207, "Invalid column name '" + x.Groups[1].Value + "'.");
            if ((x = Regex.Match(m, "(?:table|index) \"?(.+?)\"? already exists")).Success) return new SqlError(2714, "There is already an object named '" + x.Groups[1].Value + "' in the database.");
            if ((x = Regex.Match(m, "duplicate column name: (.+?)'?\\.?$")).Success) return new SqlError(2705, "Column names in each table must be unique. Column name '" + x.Groups[1].Value + "' is specified more than once.");
            if (m.Contains("UNIQUE constraint failed")) return new SqlError(2627, "Violation of UNIQUE KEY constraint. Cannot insert duplicate key. (" + m + ")", 14);
            if (m.Contains("syntax error")) return new SqlError(102, "Incorrect syntax. (" + m + ")", 15);
            return new SqlError(50000, m);
        }

        static Result Statement(Ctx ctx, List<Tok> t)
        {
            string first = t[0].K == TK.Word ? t[0].Up : "";
            string second = t.Count > 1 && t[1].K == TK.Word ? t[1].Up : "";
            switch (first)
            {
                case "USE":
                    {
                        string name = Name(t, 1);
                        string found = FindDatabase(ctx.Session.Server, name);
                        if (found == null) throw new SqlError(911, "Database '" + name + "' does not exist. Make sure that the name is entered correctly.");
                        string old = ctx.Session.Database;
                        ctx.Session.Database = found;
                        return new Result { NewDatabase = found, OldDatabase = old };
                    }
                case "CREATE":
                    if (second == "DATABASE") return CreateDatabase(ctx, Name(t, 2));
                    if (second == "TABLE") return Exec(ctx, CreateTable(ctx, t), 0xC6);
                    if (t.Any(x => x.Is("INDEX"))) return Exec(ctx, CreateIndex(ctx, t), 0xC6);
                    break;
                case "DROP":
                    if (second == "DATABASE") return DropDatabase(ctx, t);
                    break;
                case "ALTER":
                    if (second == "DATABASE")
                    {
                        // SET SINGLE_USER / MULTI_USER / RECOVERY ...: settings that a SQLite file has not;
                        // the database must exist.
                        string name = Name(t, 2);
                        if (FindDatabase(ctx.Session.Server, name) == null) throw new SqlError(5011, "User does not have permission to alter database '" + name + "', the database does not exist, or the database is not in a state that allows access checks.", 14);
                        return new Result();
                    }
                    if (second == "TABLE") return AlterTable(ctx, t);
                    break;
                case "DBCC": return Dbcc(ctx, t);
                case "EXEC": case "EXECUTE": return Procedure(ctx, t);
                case "SET":
                    if (second == "FMTONLY") { ctx.Session.FmtOnly = t.Count > 2 && t[2].Is("ON"); return null; }
                    if (t.Count > 1 && t[1].K == TK.Word) return new Result(); // SET NOCOUNT ON and other session options
                    break;
                case "TRUNCATE":
                    {
                        string table = Name(t, 2);
                        var r = Exec(ctx, "DELETE FROM " + Q(table), 0);
                        if (Scalar(ctx, "SELECT count(*) FROM sqlite_master WHERE name = 'sqlite_sequence'") is long n && n > 0)
                            Exec(ctx, "DELETE FROM sqlite_sequence WHERE name = @__t", 0, new KeyValuePair<string, object>("@__t", TableName(ctx, table)));
                        return new Result();
                    }
                case "INSERT":
                    if (second == "BULK")
                    {
                        // insert bulk table ([col] type, ...) [with (...)]: the rows follow in a BULK LOAD message.
                        int open = t.FindIndex(x => x.IsSym("("));
                        var cols = SplitTop(t, open + 1, LastClose(t, open)).Select(d => d[0].V).ToList();
                        ctx.Session.BulkTable = TableName(ctx, Name(t, 2));
                        ctx.Session.BulkColumns = cols;
                        ctx.Session.BulkKeepIdentity = t.Any(x => x.Is("KEEP_IDENTITY"));
                        return new Result();
                    }
                    break;
                case "SELECT": case "UPDATE": case "DELETE": case "WITH": case "":
                    break;
                case "BEGIN": case "COMMIT": case "ROLLBACK": case "DECLARE":
                    throw new SqlError(40000, first + " is not supported by this server.");
            }
            if (first == "" && t[0].K != TK.Sym) throw new SqlError(102, "Incorrect syntax near '" + t[0].V + "'.", 15);
            ushort cur = first == "INSERT" ? (ushort)0xC3 : first == "UPDATE" ? (ushort)0xC5 : first == "DELETE" ? (ushort)0xC4 : (ushort)0xC1;
            if (first == "DROP" || first == "CREATE" || first == "ALTER") cur = 0xC6;
            return Exec(ctx, Translate(ctx, t), cur);
        }

        static string Name(List<Tok> t, int i)
        {
            if (i >= t.Count) throw new SqlError(102, "Incorrect syntax near '" + t[t.Count - 1].V + "'.", 15);
            // [db].[dbo].[name] and dbo.name: the last part names the object.
            while (i + 2 < t.Count && t[i + 1].IsSym(".") && (t[i + 2].K == TK.Word || t[i + 2].K == TK.Quoted)) i += 2;
            return t[i].V;
        }

        static string Q(string name) { return "\"" + name.Replace("\"", "\"\"") + "\""; }

        static Result CreateDatabase(Ctx ctx, string name)
        {
            var s = ctx.Session.Server;
            lock (DbLock)
            {
                if (FindDatabase(s, name) != null) throw new SqlError(1801, "Database '" + name + "' already exists. Choose a different database name.");
                if (name.IndexOfAny(new[] { '/', '\\', '\0' }) >= 0 || name.StartsWith(".") || name.Trim() == "") throw new SqlError(102, "Incorrect syntax near '" + name + "'.", 15);
                EnsureDatabase(s, name);
            }
            return new Result();
        }

        static Result DropDatabase(Ctx ctx, List<Tok> t)
        {
            var s = ctx.Session.Server;
            for (int i = 2; i < t.Count; i++)
            {
                if (t[i].IsSym(",")) continue;
                string found = FindDatabase(s, t[i].V);
                if (found == null || found.Equals("master", StringComparison.OrdinalIgnoreCase))
                    throw new SqlError(3701, "Cannot drop the database '" + t[i].V + "', because it does not exist or you do not have permission.", 11);
                if (found == ctx.ConnDb) ctx.Close();
                if (ctx.Session.Database == found) throw new SqlError(3702, "Cannot drop database \"" + found + "\" because it is currently in use.");
                lock (DbLock)
                    foreach (var suffix in new[] { "", "-wal", "-shm" })
                        File.Delete(PathOf(s, found) + suffix);
            }
            return new Result();
        }

        static Result Dbcc(Ctx ctx, List<Tok> t)
        {
            string what = t.Count > 1 ? t[1].Up : "";
            string arg = t.Count > 3 && t[2].IsSym("(") ? t[3].V : null;
            if (what == "SHRINKDATABASE")
            {
                string db = arg == null || arg == "0" ? ctx.Session.Database : FindDatabase(ctx.Session.Server, arg);
                if (db == null) throw new SqlError(911, "Database '" + arg + "' does not exist. Make sure that the name is entered correctly.");
                string keep = ctx.Session.Database;
                ctx.Session.Database = db;
                try { Exec(ctx, "VACUUM", 0); Exec(ctx, "PRAGMA wal_checkpoint(TRUNCATE)", 0); }
                finally { ctx.Session.Database = keep; }
                return new Result();
            }
            if (what == "SHRINKFILE")
            {
                // The log file of a database is its write-ahead log; the data file is shrunk by VACUUM.
                bool log = arg != null && arg.EndsWith("_log", StringComparison.OrdinalIgnoreCase);
                Exec(ctx, log ? "PRAGMA wal_checkpoint(TRUNCATE)" : "VACUUM", 0);
                return new Result();
            }
            throw new SqlError(2526, "Incorrect DBCC statement. Check the documentation for the correct DBCC syntax and options.");
        }

        static Result Procedure(Ctx ctx, List<Tok> t)
        {
            int pi = 1;
            while (pi < t.Count && t[pi].IsSym(".")) pi++;
            string proc = Name(t, pi);
            if (proc.StartsWith("sp_tablecollations", StringComparison.OrdinalIgnoreCase)) return TableCollations(ctx, t);
            if (!proc.Equals("sp_helpdb", StringComparison.OrdinalIgnoreCase))
                throw new SqlError(2812, "Could not find stored procedure '" + proc + "'.");
            string only = null;
            int at = t.FindIndex(x => x.V.Equals(proc, StringComparison.OrdinalIgnoreCase)) + 1;
            if (at < t.Count) only = t[at].K == TK.Var ? Convert.ToString(Param(ctx, t[at].V)) : t[at].V;
            var s = ctx.Session.Server;
            var names = DatabaseNames(s);
            if (only != null)
            {
                if (!names.Any(n => n.Equals(only, StringComparison.OrdinalIgnoreCase)))
                    throw new SqlError(15010, "The database '" + only + "' does not exist. Supply a valid database name. To see available databases, use sys.databases.");
            }
            var r = new Result
            {
                Columns = new List<Column> { new Column("name", ColType.NVarChar), new Column("db_size", ColType.NVarChar), new Column("owner", ColType.NVarChar),
                    new Column("dbid", ColType.Int2), new Column("created", ColType.NVarChar), new Column("status", ColType.NVarChar), new Column("compatibility_level", ColType.Int1) },
                Rows = new List<object[]>(), CurCmd = 0xC1
            };
            for (int i = 0; i < names.Count; i++)
            {
                if (only != null && !names[i].Equals(only, StringComparison.OrdinalIgnoreCase)) continue;
                var f = new FileInfo(PathOf(s, names[i]));
                long size = f.Length + (File.Exists(f.FullName + "-wal") ? new FileInfo(f.FullName + "-wal").Length : 0);
                r.Rows.Add(new object[] { names[i], (size / 1048576.0).ToString("0.00", Inv).PadLeft(10) + " MB", ctx.Session.Login, (long)(i + 1),
                    f.CreationTime.ToString("MMM dd yyyy", Inv), "Status=ONLINE, Updateability=READ_WRITE, UserAccess=MULTI_USER, Recovery=FULL, Collation=SQL_Latin1_General_CP1_CI_AS", 100L });
            }
            r.Count = r.Rows.Count;
            return r;
        }

        // sp_tablecollations_100 N'[schema].[table]': one row per column (SqlBulkCopy asks for it
        // before a bulk insert); this server keeps one collation, so collation_name stays NULL.
        static Result TableCollations(Ctx ctx, List<Tok> t)
        {
            var arg = t.LastOrDefault(x => x.K == TK.Str || x.K == TK.Var);
            string full = arg == null ? "" : arg.K == TK.Var ? Convert.ToString(Param(ctx, arg.V)) : arg.V;
            string table = Lex(full).LastOrDefault(x => x.K == TK.Word || x.K == TK.Quoted)?.V ?? "";
            var r = new Result
            {
                Columns = new List<Column> { new Column("colid", ColType.Int4), new Column("name", ColType.NVarChar), new Column("tds_collation_100", ColType.VarBinary), new Column("collation_name", ColType.NVarChar) },
                Rows = new List<object[]>(), CurCmd = 0xC1
            };
            using (var cmd = new SqliteCommand("SELECT cid + 1, name, type FROM pragma_table_info(@t) ORDER BY cid", ctx.C))
            {
                cmd.Parameters.AddWithValue("@t", TableName(ctx, table));
                using (var rd = cmd.ExecuteReader())
                    while (rd.Read())
                    {
                        bool text = Regex.IsMatch(rd.GetString(2), "char|text", RegexOptions.IgnoreCase);
                        r.Rows.Add(new object[] { rd.GetInt64(0), rd.GetString(1), text ? new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 } : null, null });
                    }
            }
            r.Count = r.Rows.Count;
            return r;
        }

        static int LastClose(List<Tok> t, int open)
        {
            int d = 0;
            for (int i = open; i < t.Count; i++)
            {
                if (t[i].IsSym("(")) d++;
                if (t[i].IsSym(")") && --d == 0) return i;
            }
            return t.Count;
        }

        // The rows of a bulk load go in one transaction. Without KEEP_IDENTITY the identity column
        // numbers the rows itself, as SQL Server does.
        public static long BulkInsert(TdsSession session, string table, List<string> cols, bool keepIdentity, List<object[]> rows)
        {
            var ctx = new Ctx { Session = session, Params = new List<KeyValuePair<string, object>>() };
            try
            {
                LoadSchema(ctx);
                string identity = ctx.Schema.TryGetValue(table.ToLowerInvariant(), out string[] e) ? e[1] : null;
                var use = Enumerable.Range(0, cols.Count).Where(i => keepIdentity || !string.Equals(cols[i], identity, StringComparison.OrdinalIgnoreCase)).ToList();
                string sql = "INSERT INTO " + Q(table) + " (" + string.Join(", ", use.Select(i => Q(cols[i]))) + ") VALUES (" + string.Join(", ", use.Select(i => "@p" + i)) + ")";
                using (var tx = ctx.C.BeginTransaction())
                using (var cmd = new SqliteCommand(sql, ctx.C, tx))
                {
                    foreach (int i in use) cmd.Parameters.Add(new SqliteParameter("@p" + i, null));
                    foreach (var row in rows)
                    {
                        foreach (int i in use) cmd.Parameters["@p" + i].Value = ToSqlite(row[i]) ?? DBNull.Value;
                        cmd.ExecuteNonQuery();
                    }
                    tx.Commit();
                }
                return rows.Count;
            }
            catch (SqliteException ex) { throw Map(ex); }
            finally { ctx.Close(); }
        }

        // ---------- DDL ----------

        static string CreateTable(Ctx ctx, List<Tok> t)
        {
            int open = t.FindIndex(x => x.IsSym("("));
            if (open < 0) return Translate(ctx, t);
            string table = Name(t, 2);
            var defs = SplitTop(t, open + 1, t.Count - 1);
            var sb = new StringBuilder("CREATE TABLE " + Q(table) + " (");
            bool firstDef = true;
            foreach (var d in defs)
            {
                if (!firstDef) sb.Append(", ");
                firstDef = false;
                sb.Append(ColumnDef(ctx, d, true));
            }
            sb.Append(")");
            return sb.ToString();
        }

        // A column with IDENTITY becomes SQLite's auto-numbered rowid column (INTEGER PRIMARY KEY
        // AUTOINCREMENT), read back as bigint.
        static string ColumnDef(Ctx ctx, List<Tok> d, bool inCreate)
        {
            int id = d.FindIndex(x => x.Is("IDENTITY"));
            if (id < 0) return Translate(ctx, d);
            if (!inCreate) throw new SqlError(4901, "ALTER TABLE only allows columns to be added that can contain nulls; an IDENTITY column cannot be added to an existing table here.");
            return Q(d[0].V) + " INTEGER PRIMARY KEY AUTOINCREMENT";
        }

        static List<List<Tok>> SplitTop(List<Tok> t, int from, int to)
        {
            var res = new List<List<Tok>>();
            var cur = new List<Tok>();
            int depth = 0;
            for (int i = from; i < to; i++)
            {
                if (t[i].IsSym("(")) depth++;
                if (t[i].IsSym(")")) depth--;
                if (depth == 0 && t[i].IsSym(",")) { if (cur.Count > 0) res.Add(cur); cur = new List<Tok>(); continue; }
                cur.Add(t[i]);
            }
            if (cur.Count > 0) res.Add(cur);
            return res;
        }

        static string CreateIndex(Ctx ctx, List<Tok> t)
        {
            // CREATE [UNIQUE] [CLUSTERED|NONCLUSTERED] INDEX name ON table (cols): index names are
            // per table in SQL Server and per database in SQLite, so the table name is put in front.
            int ix = t.FindIndex(x => x.Is("INDEX"));
            int on = t.FindIndex(x => x.Is("ON"));
            if (on < 0 || ix + 1 >= t.Count) throw new SqlError(102, "Incorrect syntax near 'INDEX'.", 15);
            string table = Name(t, on + 1);
            int open = t.FindIndex(on, x => x.IsSym("("));
            bool unique = t.Take(ix).Any(x => x.Is("UNIQUE"));
            return "CREATE " + (unique ? "UNIQUE " : "") + "INDEX " + Q(table + "$" + t[ix + 1].V) + " ON " + Q(table) + " " + Translate(ctx, t.GetRange(open, t.Count - open));
        }

        static Result AlterTable(Ctx ctx, List<Tok> t)
        {
            string table = Name(t, 2);
            int i = 3;
            while (i < t.Count && (t[i].IsSym(".") || (i > 0 && t[i - 1].IsSym(".")))) i++;
            if (i >= t.Count) throw new SqlError(102, "Incorrect syntax near '" + table + "'.", 15);
            string op = t[i].Up;
            if (op == "ADD")
            {
                foreach (var d in SplitTop(t, i + 1, t.Count))
                {
                    if (d[0].Is("CONSTRAINT") || d[0].Is("PRIMARY")) throw new SqlError(40000, "ALTER TABLE ADD CONSTRAINT is not supported by this server.");
                    Exec(ctx, "ALTER TABLE " + Q(table) + " ADD COLUMN " + ColumnDef(ctx, d, false), 0);
                }
                return new Result();
            }
            if (op == "DROP")
            {
                int from = i + 1;
                if (from < t.Count && t[from].Is("COLUMN")) from++;
                foreach (var d in SplitTop(t, from, t.Count))
                {
                    string col = d[d.Count - 1].V;
                    // SQLite refuses to drop an indexed column: its indexes go first.
                    var idx = new List<string>();
                    using (var cmd = new SqliteCommand("SELECT DISTINCT l.name FROM pragma_index_list(@t) l, pragma_index_info(l.name) c WHERE c.name = @c COLLATE NOCASE AND l.origin = 'c'", ctx.C))
                    {
                        cmd.Parameters.AddWithValue("@t", TableName(ctx, table));
                        cmd.Parameters.AddWithValue("@c", col);
                        using (var r = cmd.ExecuteReader()) while (r.Read()) idx.Add(r.GetString(0));
                    }
                    foreach (var n in idx) Exec(ctx, "DROP INDEX " + Q(n), 0);
                    Exec(ctx, "ALTER TABLE " + Q(table) + " DROP COLUMN " + Q(col), 0);
                }
                return new Result();
            }
            throw new SqlError(40000, "ALTER TABLE " + op + " is not supported by this server.");
        }

        static string TableName(Ctx ctx, string table)
        {
            object n = Scalar(ctx, "SELECT name FROM sqlite_master WHERE type = 'table' AND name = @__t COLLATE NOCASE", new KeyValuePair<string, object>("@__t", table));
            if (n == null || n is DBNull) throw new SqlError(4902, "Cannot find the object \"" + table + "\" because it does not exist or you do not have permissions.");
            return (string)n;
        }

        // ---------- execution ----------

        static object Scalar(Ctx ctx, string sql, params KeyValuePair<string, object>[] ps)
        {
            using (var cmd = new SqliteCommand(sql, ctx.C))
            {
                foreach (var p in ps) cmd.Parameters.AddWithValue(p.Key, p.Value);
                return cmd.ExecuteScalar();
            }
        }

        static object Param(Ctx ctx, string name)
        {
            foreach (var p in ctx.Params) if (string.Equals(p.Key, name, StringComparison.OrdinalIgnoreCase)) return p.Value;
            throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".", 15);
        }

        static Result Exec(Ctx ctx, string sql, ushort curCmd, params KeyValuePair<string, object>[] extra)
        {
            var conn = ctx.C;
            if (Regex.IsMatch(sql, "OBJECT_ID|COLUMNPROPERTY", RegexOptions.IgnoreCase)) LoadSchema(ctx);
            using (var cmd = new SqliteCommand(sql, conn))
            {
                foreach (Match m in Regex.Matches(sql, "@\\w+"))
                {
                    if (cmd.Parameters.Contains(m.Value)) continue;
                    var e = extra.Where(x => x.Key == m.Value).ToList();
                    if (e.Count > 0) { cmd.Parameters.AddWithValue(m.Value, e[0].Value); continue; }
                    var p = ctx.Params.Where(x => string.Equals(x.Key, m.Value, StringComparison.OrdinalIgnoreCase)).ToList();
                    if (p.Count > 0) cmd.Parameters.AddWithValue(m.Value, ToSqlite(p[0].Value) ?? DBNull.Value);
                }
                using (var r = cmd.ExecuteReader())
                {
                    if (r.FieldCount == 0)
                    {
                        var res0 = new Result { CurCmd = curCmd };
                        if (curCmd == 0xC3 || curCmd == 0xC4 || curCmd == 0xC5) res0.Count = r.RecordsAffected;
                        if (curCmd == 0xC6) ctx.Schema = null;
                        return res0;
                    }
                    var res = new Result { Rows = new List<object[]>(), CurCmd = 0xC1 };
                    int n = r.FieldCount;
                    string[] decl = new string[n];
                    bool gotDecl = false;
                    while (r.Read())
                    {
                        if (ctx.Session.FmtOnly && gotDecl) break;
                        if (!gotDecl) { for (int i = 0; i < n; i++) decl[i] = r.GetDataTypeName(i); gotDecl = true; }
                        var row = new object[n];
                        for (int i = 0; i < n; i++) row[i] = r.GetValue(i);
                        res.Rows.Add(row);
                    }
                    if (!gotDecl) for (int i = 0; i < n; i++) { try { decl[i] = r.GetDataTypeName(i); } catch (Exception) { decl[i] = null; } }
                    // The rowid column (IDENTITY) is declared "INTEGER", which SQLite also reports for
                    // integer expressions: only a column read straight from a table is a bigint.
                    System.Data.DataTable meta = decl.Contains("INTEGER") ? r.GetSchemaTable() : null;
                    res.Columns = new List<Column>();
                    for (int i = 0; i < n; i++)
                    {
                        var type = meta != null && decl[i] == "INTEGER" && meta.Rows[i]["BaseColumnName"] is string bc && bc != "" ? ColType.Int8 : TypeOf(decl[i], res.Rows, i);
                        string name = r.GetName(i);
                        res.Columns.Add(new Column(name.Contains("(") ? "" : name, type));
                        foreach (var row in res.Rows) row[i] = Conv(type, row[i]);
                    }
                    if (ctx.Session.FmtOnly) res.Rows.Clear();
                    res.Count = res.Rows.Count;
                    return res;
                }
            }
        }

        static object ToSqlite(object v)
        {
            if (v is string s) return NormDate(s);
            if (v is byte b) return (long)b;
            if (v is short sh) return (long)sh;
            return v;
        }

        static ColType TypeOf(string decl, List<object[]> rows, int i)
        {
            if (decl != null && decl != "INTEGER" && decl != "REAL" && decl != "TEXT" && decl != "BLOB")
            {
                string d = decl.ToLowerInvariant();
                if (d.Contains("bigint")) return ColType.Int8;
                if (d.Contains("smallint")) return ColType.Int2;
                if (d.Contains("tinyint")) return ColType.Int1;
                if (d.Contains("int")) return ColType.Int4;
                if (d == "bit") return ColType.Bit;
                if (d == "real") return ColType.Float4;
                if (d.Contains("float") || d.Contains("double") || d.Contains("decimal") || d.Contains("numeric") || d.Contains("money")) return ColType.Float8;
                if (d.Contains("date") || d.Contains("time")) return ColType.DateTime;
                if (d.Contains("binary") || d.Contains("image") || d.Contains("blob")) return ColType.VarBinary;
                if (d.Contains("char") || d.Contains("text") || d.Contains("xml")) return ColType.NVarChar;
            }
            // An expression: the type follows its values.
            bool any = false, allLong = true, allNum = true, allDate = true, small = true, blob = true;
            foreach (var row in rows)
            {
                object v = row[i];
                if (v == null || v is DBNull) continue;
                any = true;
                if (!(v is long)) allLong = false;
                else if ((long)v > int.MaxValue || (long)v < int.MinValue) small = false;
                if (!(v is long) && !(v is double)) allNum = false;
                if (!(v is string s) || !CanonDate.IsMatch(s)) allDate = false;
                if (!(v is byte[])) blob = false;
            }
            if (!any) return ColType.NVarChar;
            if (allLong) return small ? ColType.Int4 : ColType.Int8;
            if (allNum) return ColType.Float8;
            if (allDate) return ColType.DateTime;
            if (blob) return ColType.VarBinary;
            return ColType.NVarChar;
        }

        static object Conv(ColType t, object v)
        {
            if (v == null || v is DBNull) return null;
            switch (t)
            {
                case ColType.Int1: case ColType.Int2: case ColType.Int4: case ColType.Int8: case ColType.Bit:
                    {
                        if (v is long) return v;
                        if (v is double d) return (long)Math.Truncate(d);
                        string s = Convert.ToString(v, Inv).Trim();
                        if (long.TryParse(s, NumberStyles.Integer, Inv, out long l)) return l;
                        if (double.TryParse(s, NumberStyles.Float, Inv, out d)) return (long)Math.Truncate(d);
                        if (bool.TryParse(s, out bool b)) return b ? 1L : 0L;
                        return null;
                    }
                case ColType.Float4: case ColType.Float8:
                    {
                        if (v is long || v is double) return Convert.ToDouble(v);
                        return double.TryParse(Convert.ToString(v, Inv), NumberStyles.Float, Inv, out double d) ? (object)d : null;
                    }
                case ColType.DateTime: return ParseDate(v);
                case ColType.VarBinary: return v is byte[] ? v : Encoding.UTF8.GetBytes(Convert.ToString(v, Inv));
                default: return v is byte[] bb ? BitConverter.ToString(bb) : v is double dd ? dd.ToString("R", Inv) : Convert.ToString(v, Inv);
            }
        }

        // ---------- dates ----------

        static readonly Regex CanonDate = new Regex("^\\d{4}-\\d{2}-\\d{2} \\d{2}:\\d{2}:\\d{2}\\.\\d{3}$");
        static readonly Regex UsDate = new Regex("^\\s*(\\d{1,2})/(\\d{1,2})/(\\d{4})(?:\\s+(\\d{1,2}):(\\d{2})(?::(\\d{2})(?:\\.(\\d{1,7}))?)?\\s*([AaPp][Mm])?)?\\s*$");
        static readonly Regex IsoDate = new Regex("^\\s*(\\d{4})-(\\d{1,2})-(\\d{1,2})(?:[ T](\\d{1,2}):(\\d{2})(?::(\\d{2})(?:\\.(\\d{1,7}))?)?)?\\s*$");

        public static string FormatDate(DateTime d) { return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv); }

        // Datetimes are stored as text that sorts in time order; a string in the US or ISO form
        // (as the program writes them) is turned into that form, as SQL Server converts it.
        static string NormDate(string s)
        {
            if (s.Length < 8 || s.Length > 40 || !char.IsDigit(s.TrimStart()[0])) return s;
            DateTime? d = TryDate(s);
            return d.HasValue ? FormatDate(d.Value) : s;
        }

        static DateTime? TryDate(string s)
        {
            Match m = UsDate.Match(s);
            int y, mo, da;
            if (m.Success) { mo = int.Parse(m.Groups[1].Value); da = int.Parse(m.Groups[2].Value); y = int.Parse(m.Groups[3].Value); }
            else
            {
                m = IsoDate.Match(s);
                if (!m.Success) return null;
                y = int.Parse(m.Groups[1].Value); mo = int.Parse(m.Groups[2].Value); da = int.Parse(m.Groups[3].Value);
            }
            if (mo < 1 || mo > 12 || da < 1 || da > DateTime.DaysInMonth(y < 1 ? 1 : y, mo) || y < 1) return null;
            int h = m.Groups[4].Success ? int.Parse(m.Groups[4].Value) : 0;
            int mi = m.Groups[5].Success ? int.Parse(m.Groups[5].Value) : 0;
            int se = m.Groups[6].Success ? int.Parse(m.Groups[6].Value) : 0;
            double frac = m.Groups[7].Success ? double.Parse("0." + m.Groups[7].Value, Inv) : 0;
            if (m.Groups.Count > 8 && m.Groups[8].Success)
            {
                bool pm = char.ToUpperInvariant(m.Groups[8].Value[0]) == 'P';
                if (h > 12) return null;
                if (h == 12) h = 0;
                if (pm) h += 12;
            }
            if (h > 23 || mi > 59 || se > 59) return null;
            return new DateTime(y, mo, da, h, mi, se).AddTicks((long)Math.Round(frac * TimeSpan.TicksPerSecond));
        }

        static object ParseDate(object v)
        {
            if (v == null || v is DBNull) return null;
            if (v is DateTime) return v;
            if (v is long || v is double) return new DateTime(1900, 1, 1).AddDays(Convert.ToDouble(v));
            string s = Convert.ToString(v, Inv);
            DateTime? d = TryDate(s);
            if (d.HasValue) return d.Value;
            return DateTime.TryParse(s, Inv, DateTimeStyles.None, out DateTime x) ? (object)x : null;
        }

        static string Unit(object u)
        {
            switch (Convert.ToString(u, Inv).ToLowerInvariant())
            {
                case "year": case "yy": case "yyyy": return "y";
                case "quarter": case "qq": case "q": return "q";
                case "month": case "mm": case "m": return "mo";
                case "dayofyear": case "dy": case "y": return "dy";
                case "day": case "dd": case "d": return "d";
                case "week": case "wk": case "ww": return "wk";
                case "weekday": case "dw": case "w": return "dw";
                case "hour": case "hh": return "h";
                case "minute": case "mi": case "n": return "mi";
                case "second": case "ss": case "s": return "s";
                case "millisecond": case "ms": return "ms";
            }
            throw new SqliteException("'" + u + "' is not a recognized datepart option.", 1);
        }

        static object DateAdd(object unit, object n, object date)
        {
            object o = ParseDate(date);
            if (o == null || n == null || n is DBNull) return null;
            DateTime d = (DateTime)o;
            long k = Convert.ToInt64(n);
            switch (Unit(unit))
            {
                case "y": d = d.AddYears((int)k); break;
                case "q": d = d.AddMonths((int)k * 3); break;
                case "mo": d = d.AddMonths((int)k); break;
                case "dy": case "d": case "dw": d = d.AddDays(k); break;
                case "wk": d = d.AddDays(7 * k); break;
                case "h": d = d.AddHours(k); break;
                case "mi": d = d.AddMinutes(k); break;
                case "s": d = d.AddSeconds(k); break;
                case "ms": d = d.AddMilliseconds(k); break;
            }
            return FormatDate(d);
        }

        static object DateDiff(object unit, object a, object b)
        {
            object oa = ParseDate(a), ob = ParseDate(b);
            if (oa == null || ob == null) return null;
            DateTime x = (DateTime)oa, y = (DateTime)ob;
            DateTime basis = new DateTime(1900, 1, 1);
            switch (Unit(unit))
            {
                case "y": return (long)(y.Year - x.Year);
                case "q": return (long)((y.Year - x.Year) * 4 + (y.Month - 1) / 3 - (x.Month - 1) / 3);
                case "mo": return (long)((y.Year - x.Year) * 12 + y.Month - x.Month);
                case "dy": case "d": case "dw": return (long)(y.Date - x.Date).TotalDays;
                case "wk":
                    // Weeks are counted by the Sundays crossed; 1900-01-01 was a Monday.
                    return (long)(Math.Floor(((y.Date - basis).TotalDays + 1) / 7) - Math.Floor(((x.Date - basis).TotalDays + 1) / 7));
                case "h": return Floor(y, TimeSpan.TicksPerHour) - Floor(x, TimeSpan.TicksPerHour);
                case "mi": return Floor(y, TimeSpan.TicksPerMinute) - Floor(x, TimeSpan.TicksPerMinute);
                case "s": return Floor(y, TimeSpan.TicksPerSecond) - Floor(x, TimeSpan.TicksPerSecond);
                default: return Floor(y, TimeSpan.TicksPerMillisecond) - Floor(x, TimeSpan.TicksPerMillisecond);
            }
        }

        static long Floor(DateTime d, long unit) { return d.Ticks / unit; }

        static object DatePart(object unit, object date)
        {
            object o = ParseDate(date);
            if (o == null) return null;
            DateTime d = (DateTime)o;
            switch (Unit(unit))
            {
                case "y": return (long)d.Year;
                case "q": return (long)((d.Month - 1) / 3 + 1);
                case "mo": return (long)d.Month;
                case "dy": return (long)d.DayOfYear;
                case "d": return (long)d.Day;
                case "wk": return (long)((d.DayOfYear - 1 + (int)new DateTime(d.Year, 1, 1).DayOfWeek) / 7 + 1);
                case "dw": return (long)d.DayOfWeek + 1;
                case "h": return (long)d.Hour;
                case "mi": return (long)d.Minute;
                case "s": return (long)d.Second;
                default: return (long)d.Millisecond;
            }
        }

        // ---------- functions that T-SQL has and SQLite has not ----------

        [ThreadStatic] static Ctx current;

        static List<string> DatabaseNames(Server s)
        {
            return Directory.GetFiles(s.DataDir, "*.db").Select(Path.GetFileNameWithoutExtension)
                .OrderBy(n => n.Equals("master", StringComparison.OrdinalIgnoreCase) ? "" : n.ToLowerInvariant(), StringComparer.Ordinal).ToList();
        }

        static void Register(SqliteConnection c, Server s)
        {
            c.CreateFunction<object, object>("DB_ID", name =>
            {
                if (name == null || name is DBNull) return null;
                int i = DatabaseNames(s).FindIndex(n => n.Equals(Convert.ToString(name, Inv), StringComparison.OrdinalIgnoreCase));
                return i < 0 ? null : (object)(long)(i + 1);
            }, false);
            c.CreateFunction("GETDATE", () => FormatDate(DateTime.Now), false);
            c.CreateFunction("GETUTCDATE", () => FormatDate(DateTime.UtcNow), false);
            c.CreateFunction<object, object, object, object>("DATEADD", DateAdd, true);
            c.CreateFunction<object, object, object, object>("DATEDIFF", DateDiff, true);
            c.CreateFunction<object, object, object>("DATEPART", DatePart, true);
            c.CreateFunction<object, object>("OBJECT_ID", name =>
            {
                if (name == null || name is DBNull || current?.Schema == null) return null;
                string n = Convert.ToString(name, Inv).Trim();
                if (n.StartsWith("dbo.", StringComparison.OrdinalIgnoreCase)) n = n.Substring(4);
                n = n.Trim('[', ']', '"');
                return current.Schema.TryGetValue(n.ToLowerInvariant(), out string[] e) ? e[0] : null;
            }, false);
            c.CreateFunction<object, object, object, object>("COLUMNPROPERTY", (id, col, prop) =>
            {
                if (id == null || id is DBNull || current?.Schema == null) return null;
                if (!string.Equals(Convert.ToString(prop, Inv), "IsIdentity", StringComparison.OrdinalIgnoreCase)) return null;
                if (!current.Schema.TryGetValue(Convert.ToString(id, Inv).ToLowerInvariant(), out string[] e)) return null;
                return string.Equals(e[1], Convert.ToString(col, Inv), StringComparison.OrdinalIgnoreCase) ? 1L : 0L;
            }, false);
            c.CreateFunction<object, object, object>("SQLTYPE", (decl, pk) =>
            {
                string d = Convert.ToString(decl, Inv).Trim();
                if (d == "INTEGER" && Convert.ToInt64(pk) == 1) return "bigint";
                int p = d.IndexOf('(');
                return (p >= 0 ? d.Substring(0, p) : d).Trim().ToLowerInvariant();
            }, true);
            c.CreateFunction<object, object>("SQLTYPELEN", decl =>
            {
                Match m = Regex.Match(Convert.ToString(decl, Inv), "char\\s*\\(\\s*(\\d+)", RegexOptions.IgnoreCase);
                return m.Success ? (object)long.Parse(m.Groups[1].Value) : null;
            }, true);
        }

        static void LoadSchema(Ctx ctx)
        {
            current = ctx;
            var map = new Dictionary<string, string[]>();
            using (var cmd = new SqliteCommand("SELECT m.name, (SELECT p.name FROM pragma_table_info(m.name) p WHERE p.pk = 1 AND m.sql LIKE '%AUTOINCREMENT%') FROM sqlite_master m WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%'", ctx.C))
            using (var r = cmd.ExecuteReader())
                while (r.Read()) map[r.GetString(0).ToLowerInvariant()] = new[] { r.GetString(0), r.IsDBNull(1) ? null : r.GetString(1) };
            ctx.Schema = map;
        }

        // ---------- lexing, splitting, translating ----------

        static List<Tok> Lex(string s)
        {
            var t = new List<Tok>();
            int i = 0;
            while (i < s.Length)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < s.Length && s[i + 1] == '-') { while (i < s.Length && s[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < s.Length && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal); i = e < 0 ? s.Length : e + 2; continue; }
                if (c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : '"';
                    var sb = new StringBuilder();
                    i++;
                    while (i < s.Length)
                    {
                        if (s[i] == close) { if (i + 1 < s.Length && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    t.Add(new Tok(TK.Quoted, sb.ToString()));
                    continue;
                }
                if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < s.Length && s[i + 1] == '\''))
                {
                    if (c != '\'') i++;
                    var sb = new StringBuilder();
                    i++;
                    while (i < s.Length)
                    {
                        if (s[i] == '\'') { if (i + 1 < s.Length && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    t.Add(new Tok(TK.Str, sb.ToString()));
                    continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1])))
                {
                    int st = i;
                    if (c == '0' && i + 1 < s.Length && (s[i + 1] == 'x' || s[i + 1] == 'X')) { i += 2; while (i < s.Length && Uri.IsHexDigit(s[i])) i++; }
                    else
                    {
                        while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                        if (i < s.Length && (s[i] == 'e' || s[i] == 'E') && i + 1 < s.Length && (char.IsDigit(s[i + 1]) || ((s[i + 1] == '-' || s[i + 1] == '+') && i + 2 < s.Length && char.IsDigit(s[i + 2]))))
                        { i += 2; while (i < s.Length && char.IsDigit(s[i])) i++; }
                    }
                    t.Add(new Tok(TK.Num, s.Substring(st, i - st)));
                    continue;
                }
                if (c == '@' || char.IsLetter(c) || c == '_' || c == '#')
                {
                    int st = i;
                    i++;
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '#' || s[i] == '$')) i++;
                    string w = s.Substring(st, i - st);
                    t.Add(new Tok(c == '@' ? TK.Var : TK.Word, w));
                    continue;
                }
                string two = i + 1 < s.Length ? s.Substring(i, 2) : "";
                if (two == "<=" || two == ">=" || two == "<>" || two == "!=" || two == "||" || two == "!<" || two == "!>")
                {
                    t.Add(new Tok(TK.Sym, two == "!<" ? ">=" : two == "!>" ? "<=" : two)); i += 2; continue;
                }
                t.Add(new Tok(TK.Sym, c.ToString()));
                i++;
            }
            return t;
        }

        static readonly HashSet<string> Starters = new HashSet<string> { "USE", "DBCC", "DECLARE", "TRUNCATE", "CREATE", "ALTER", "DROP", "EXEC", "EXECUTE", "SET", "SELECT", "INSERT", "UPDATE", "DELETE" };
        static readonly HashSet<string> Commands = new HashSet<string> { "USE", "DBCC", "SET", "DECLARE", "TRUNCATE", "ALTER", "DROP", "EXEC", "EXECUTE" };

        static List<List<Tok>> Split(List<Tok> toks)
        {
            var res = new List<List<Tok>>();
            var cur = new List<Tok>();
            int depth = 0;
            foreach (var t in toks)
            {
                if (t.IsSym("(")) depth++;
                if (t.IsSym(")")) depth--;
                if (depth == 0 && t.IsSym(";")) { if (cur.Count > 0) res.Add(cur); cur = new List<Tok>(); continue; }
                if (depth == 0 && t.K == TK.Word && cur.Count > 0 && Starters.Contains(t.Up))
                {
                    string head = cur[0].K == TK.Word ? cur[0].Up : "";
                    string w = t.Up;
                    bool split;
                    if (w == "SELECT" || w == "INSERT" || w == "UPDATE" || w == "DELETE") split = Commands.Contains(head);
                    else if (w == "DROP") split = head != "ALTER";
                    else if (w == "SET") split = head != "UPDATE" && head != "ALTER";
                    else if (w == "EXEC" || w == "EXECUTE") split = head != "INSERT";
                    else split = true;
                    if (split) { res.Add(cur); cur = new List<Tok>(); }
                }
                cur.Add(t);
            }
            if (cur.Count > 0) res.Add(cur);
            return res;
        }

        static string Render(Tok t)
        {
            switch (t.K)
            {
                case TK.Quoted: return Q(t.V);
                case TK.Str: return "'" + NormDate(t.V).Replace("'", "''") + "'";
                default: return t.V;
            }
        }

        static readonly HashSet<string> Units = new HashSet<string> { "DATEADD", "DATEDIFF", "DATEPART", "DATENAME" };

        static string Schema(Ctx ctx, string catalog)
        {
            if (catalog == null || string.Equals(catalog, ctx.Session.Database, StringComparison.OrdinalIgnoreCase)) return "";
            string found = FindDatabase(ctx.Session.Server, catalog);
            if (found == null) throw new SqlError(911, "Database '" + catalog + "' does not exist. Make sure that the name is entered correctly.");
            string alias = "db_" + found.ToLowerInvariant().GetHashCode().ToString("x");
            if (!ctx.Attached.Contains(alias))
            {
                using (var cmd = new SqliteCommand("ATTACH DATABASE @f AS " + Q(alias), ctx.C))
                {
                    cmd.Parameters.AddWithValue("@f", PathOf(ctx.Session.Server, found));
                    cmd.ExecuteNonQuery();
                }
                ctx.Attached.Add(alias);
            }
            return alias;
        }

        static string InfoSchema(Ctx ctx, string view, string catalog)
        {
            string schema = Schema(ctx, catalog);
            string cat = "'" + (catalog ?? ctx.Session.Database).Replace("'", "''") + "'";
            string master = schema == "" ? "sqlite_master" : Q(schema) + ".sqlite_master";
            string info = schema == "" ? "pragma_table_info(m.name)" : "pragma_table_info(m.name, '" + schema + "')";
            switch (view)
            {
                case "TABLES":
                    return "(SELECT " + cat + " AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, 'BASE TABLE' AS TABLE_TYPE FROM " + master + " AS m WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' ORDER BY m.rowid)";
                case "COLUMNS":
                    return "(SELECT " + cat + " AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT, " +
                        "CASE WHEN p.\"notnull\" = 1 OR p.pk = 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, SQLTYPE(p.type, p.pk) AS DATA_TYPE, SQLTYPELEN(p.type) AS CHARACTER_MAXIMUM_LENGTH FROM " + master + " AS m, " + info + " AS p WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' ORDER BY m.rowid, p.cid)";
            }
            throw new SqlError(208, "Invalid object name 'INFORMATION_SCHEMA." + view + "'.");
        }

        static string Translate(Ctx ctx, List<Tok> t)
        {
            // SELECT alias = expression  ->  SELECT expression AS alias
            for (int i = 0; i + 2 < t.Count; i++)
            {
                if (!(t[i].Is("SELECT") && t[i + 1].K == TK.Word && t[i + 2].IsSym("="))) continue;
                int j = i + 3, d = 0;
                while (j < t.Count && !(d == 0 && (t[j].IsSym(",") || t[j].Is("FROM") || t[j].IsSym(")"))))
                {
                    if (t[j].IsSym("(")) d++;
                    if (t[j].IsSym(")")) d--;
                    j++;
                }
                var moved = t.GetRange(i + 3, j - i - 3);
                moved.Add(new Tok(TK.Word, "AS"));
                moved.Add(t[i + 1]);
                t = t.Take(i + 1).Concat(moved).Concat(t.Skip(j)).ToList();
            }
            int n = t.Count;
            var skip = new bool[n];
            var insert = new string[n + 1];
            int[] depth = new int[n + 1];
            for (int i = 0, d = 0; i < n; i++) { depth[i] = d; if (t[i].IsSym("(")) d++; if (t[i].IsSym(")")) d--; depth[i + 1] = d; }
            // TOP (n) / TOP n after SELECT [DISTINCT] becomes LIMIT n at the end of that SELECT.
            for (int i = 1; i < n; i++)
            {
                if (!(t[i].K == TK.Word && t[i].Up == "TOP" && (t[i - 1].Is("SELECT") || t[i - 1].Is("DISTINCT")))) continue;
                var val = new List<Tok>();
                int j = i + 1;
                if (j < n && t[j].IsSym("(")) { int dd = depth[j]; j++; while (j < n && !(t[j].IsSym(")") && depth[j + 1] == dd)) val.Add(t[j++]); }
                else if (j < n) val.Add(t[j]);
                if (j + 1 < n && t[j + 1].Is("PERCENT")) throw new SqlError(40000, "TOP ... PERCENT is not supported by this server.");
                for (int k = i; k <= j && k < n; k++) skip[k] = true;
                int end = j + 1;
                while (end < n && depth[end + 1] >= depth[i]) end++;
                insert[end] = (insert[end] ?? "") + " LIMIT " + string.Join(" ", val.Select(Render));
            }
            var o = new StringBuilder();
            for (int i = 0; i < n; i++)
            {
                if (insert[i] != null) o.Append(insert[i]);
                if (skip[i]) continue;
                Tok x = t[i];
                Tok next = i + 1 < n ? t[i + 1] : null;
                string up = x.K == TK.Word ? x.Up : null;
                // [catalog].INFORMATION_SCHEMA.X and INFORMATION_SCHEMA.X
                if ((x.K == TK.Word || x.K == TK.Quoted) && i + 4 < n && t[i + 1].IsSym(".") && t[i + 2].Is("INFORMATION_SCHEMA") && t[i + 3].IsSym("."))
                {
                    o.Append(' ').Append(InfoSchema(ctx, t[i + 4].Up, x.V));
                    i += 4; continue;
                }
                if (x.Is("INFORMATION_SCHEMA") && i + 2 < n && t[i + 1].IsSym("."))
                {
                    o.Append(' ').Append(InfoSchema(ctx, t[i + 2].Up, null));
                    i += 2; continue;
                }
                if (x.Is("sys") && i + 2 < n && t[i + 1].IsSym(".") && t[i + 2].Is("columns"))
                {
                    o.Append(" (SELECT m.name COLLATE NOCASE AS object_id, p.name COLLATE NOCASE AS name, p.cid + 1 AS column_id FROM sqlite_master AS m, pragma_table_info(m.name) AS p WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%')");
                    i += 2; continue;
                }
                if (x.Is("sys") && i + 2 < n && t[i + 1].IsSym(".") && t[i + 2].Is("tables"))
                {
                    o.Append(" (SELECT name COLLATE NOCASE AS name, name COLLATE NOCASE AS object_id FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%')");
                    i += 2; continue;
                }
                if (x.Is("dbo") && next != null && next.IsSym(".")) { i++; continue; }
                if (up == "CLUSTERED" || up == "NONCLUSTERED") continue;
                if (x.IsSym("(") && next != null && next.Is("max") && i + 2 < n && t[i + 2].IsSym(")") && i > 0 && t[i - 1].K == TK.Word) { i += 2; continue; }
                if (next != null && next.IsSym("(") && up != null)
                {
                    if (up == "ISNULL") { o.Append(" IFNULL"); continue; }
                    if (up == "LEN") { o.Append(" LENGTH"); continue; }
                    if (Units.Contains(up) && i + 2 < n && t[i + 2].K == TK.Word)
                    {
                        o.Append(' ').Append(up == "DATENAME" ? "DATEPART" : up).Append("('").Append(t[i + 2].V).Append('\'');
                        i += 2; continue;
                    }
                }
                if (x.K == TK.Var && x.V.StartsWith("@@"))
                {
                    string v = x.V.ToUpperInvariant();
                    if (v == "@@IDENTITY") { o.Append(" last_insert_rowid()"); continue; }
                    if (v == "@@ROWCOUNT") { o.Append(" changes()"); continue; }
                    if (v == "@@TRANCOUNT") { o.Append(" 0"); continue; } // no transaction is ever open here
                    if (v == "@@VERSION") { o.Append(" 'Microsoft SQL Server stand-in 10.50 on SQLite " + "' || sqlite_version()"); continue; }
                }
                if (x.IsSym("+") && ((i > 0 && t[i - 1].K == TK.Str) || (next != null && next.K == TK.Str))) { o.Append(" ||"); continue; }
                o.Append(' ').Append(Render(x));
            }
            if (insert[n] != null) o.Append(insert[n]);
            return o.ToString().Trim();
        }
    }
}
