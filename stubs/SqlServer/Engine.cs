// Stand-in for SQL Server (for the program's tests and start): runs T-SQL batches on one
// PostgreSQL connection: plain statements are translated and sent; DECLARE/SET/IF/WHILE,
// EXEC of the schema's procedures and transactions are carried out here, statement by statement.
using System.Data;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using Npgsql;
using NpgsqlTypes;

namespace SqlServerStandIn;

/// <summary>
/// Runs T-SQL batches for one client session on a single PostgreSQL connection. RunBatch parses
/// with ScriptDom, and Exec carries out variables, control flow, cursors, transactions, EXEC and
/// routine definitions itself, evaluating each condition and expression as a separate PostgreSQL
/// query. Every other statement goes to Translator, and RunCmd sends the result and writes it back
/// as TDS tokens through W. Unlike SQL Server there is no compiled plan: a procedure is its stored
/// T-SQL text, parsed once per distinct text and then run statement by statement. PostgreSQL errors
/// are given SQL Server numbers from their SQLSTATE.
/// </summary>
public sealed class Variable { public SqlType Type; public object Value = DBNull.Value; public bool Output; }

sealed class ControlFlow : Exception { public readonly string Kind; public object Value; public ControlFlow(string k) { Kind = k; } }

public sealed class Engine : ITranslatorHost
{
    public NpgsqlConnection Pg;
    public string Database;
    public TdsWriter W;
    public int TranCount;
    public bool NoCount;
    public byte[] TxDescriptor = new byte[8];
    long txCounter;
    readonly Catalog cat;
    readonly Dictionary<string, CatTable> temps = new(StringComparer.OrdinalIgnoreCase);
    readonly List<Dictionary<string, Variable>> frames = new();
    readonly Dictionary<string, Variable> globals = new(StringComparer.OrdinalIgnoreCase);
    int procDepth;
    public bool ScriptMode;
    public Action<string> Log;

    public Engine(NpgsqlConnection pg, string database)
    {
        Pg = pg; Database = database; cat = Catalog.For(database);
        frames.Add(new(StringComparer.OrdinalIgnoreCase));
        globals["@@rowcount"] = new Variable { Type = SqlType.Int, Value = 0 };
        globals["@@error"] = new Variable { Type = SqlType.Int, Value = 0 };
        globals["@@trancount"] = new Variable { Type = SqlType.Int, Value = 0 };
        globals["@@fetch_status"] = new Variable { Type = SqlType.Int, Value = -1 };
        globals["@@error_message"] = new Variable { Type = SqlType.NVarChar(), Value = "" };
    }

    public static void Prepare(NpgsqlConnection pg)
    {
        using var c = new NpgsqlCommand("SELECT count(*) FROM pg_proc WHERE proname = 'tsql_patindex'", pg);
        bool has = Convert.ToInt64(c.ExecuteScalar()) > 0;
        string tz = TimeZoneInfo.Local.Id;
        // Windows time zone ids contain no '/', so on Windows the session's local time is UTC,
        // whereas SQL Server's current-time functions give the host's local time.
        if (!tz.Contains('/') && tz != "UTC") tz = "UTC";
        using (var s = new NpgsqlCommand("SET DateStyle = 'ISO, MDY'", pg)) s.ExecuteNonQuery();
        using (var s = new NpgsqlCommand($"SET TimeZone = '{tz.Replace("'", "")}'", pg)) s.ExecuteNonQuery();
        if (has && Catalog.Version >= 0 && setupDone.Contains(pg.Database)) return;
        lock (setupDone)
        {
            using (var l = new NpgsqlCommand("SELECT pg_advisory_lock(7340)", pg)) l.ExecuteNonQuery();
            try
            {
                foreach (var stmt in SplitSetup(Catalog.SetupSql))
                    using (var s = new NpgsqlCommand(stmt, pg))
                        try { s.ExecuteNonQuery(); }
                        catch (PostgresException e) { throw new Exception("setup failed: " + e.MessageText + " in\n" + stmt); }
            }
            finally { using var u = new NpgsqlCommand("SELECT pg_advisory_unlock(7340)", pg); u.ExecuteNonQuery(); }
            setupDone.Add(pg.Database);
        }
    }
    static readonly HashSet<string> setupDone = new();

    static IEnumerable<string> SplitSetup(string sql)
    {
        // statements end with ';' at a line end outside $$ bodies
        var cur = new System.Text.StringBuilder(); bool inBody = false;
        foreach (var line in sql.Split('\n'))
        {
            cur.Append(line).Append('\n');
            int n = 0; int i = -1; while ((i = line.IndexOf("$$", i + 1)) >= 0) n++;
            if (n % 2 == 1) inBody = !inBody;
            if (!inBody && line.TrimEnd().EndsWith(";")) { var s = cur.ToString().Trim(); if (s.Length > 1) yield return s; cur.Clear(); }
        }
        if (cur.ToString().Trim().Length > 0) yield return cur.ToString();
    }

    // ---------------- host ----------------

    public CatTable Lookup(string name)
    {
        if (temps.TryGetValue(name, out var t)) return t;
        return cat.Get(Pg, name);
    }

    public SqlType VarType(string name) => FindVar(name)?.Type;

    /// <summary>
    /// A table of another database named in three parts ([Db].dbo.Table). PostgreSQL reads no other
    /// database in a query, so the table is imported from it as a foreign table (postgres_fdw, which
    /// PostgreSQL ships) into a schema named after that database, afresh each time so that it has
    /// the table's columns as they are now; tab is that database's catalog entry for it (types).
    /// Null when the name is this connection's own database or a system database.
    /// </summary>
    public string OtherDatabaseTable(string database, string table, out CatTable tab)
    {
        tab = null;
        string db = database.ToLowerInvariant();
        if (db == Database.ToLowerInvariant() || db == Pg.Database.ToLowerInvariant()) return null;
        // The system databases are not separate here: a three-part name such as
        // master.dbo.sysobjects reads this connection's own views and tables.
        if (db is "master" or "tempdb" or "msdb" or "model") return null;   // the system views and temp tables are this connection's
        using (var c = new NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = " + Translator.Lit(db), Pg))
        {
            if (c.ExecuteScalar() == null) throw new TsqlError(911, $"Database '{database}' does not exist. Make sure that the name is entered correctly.");
        }
        var csb = new NpgsqlConnectionStringBuilder(Pg.ConnectionString);
        string srv = "zb_db_" + System.Text.RegularExpressions.Regex.Replace(db, "[^a-z0-9_]", "_");
        var steps = new[]
        {
            "CREATE EXTENSION IF NOT EXISTS postgres_fdw",
            $"DO $zb$ BEGIN IF NOT EXISTS (SELECT 1 FROM pg_foreign_server WHERE srvname = {Translator.Lit(srv)}) THEN" +
            $" CREATE SERVER {Translator.Q(srv)} FOREIGN DATA WRAPPER postgres_fdw OPTIONS (host {Translator.Lit(csb.Host ?? "127.0.0.1")}, port {Translator.Lit(csb.Port.ToString())}, dbname {Translator.Lit(db)});" +
            $" CREATE USER MAPPING FOR CURRENT_USER SERVER {Translator.Q(srv)} OPTIONS (user {Translator.Lit(csb.Username ?? "postgres")}); END IF; END $zb$",
            $"CREATE SCHEMA IF NOT EXISTS {Translator.Q(srv)}",
            $"DROP FOREIGN TABLE IF EXISTS {Translator.Q(srv)}.{Translator.Q(table)}",
            $"IMPORT FOREIGN SCHEMA public LIMIT TO ({Translator.Q(table)}) FROM SERVER {Translator.Q(srv)} INTO {Translator.Q(srv)}",
        };
        foreach (var step in steps)
            using (var c = new NpgsqlCommand(step, Pg)) c.ExecuteNonQuery();
        using (var c = new NpgsqlCommand($"SELECT count(*) FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace WHERE n.nspname = {Translator.Lit(srv)} AND c.relname = {Translator.Lit(table)}", Pg))
            if (Convert.ToInt64(c.ExecuteScalar()) == 0) throw new TsqlError(208, $"Invalid object name '{database}.dbo.{table}'.");
        try
        {
            csb.Database = db;
            using var oc = new NpgsqlConnection(csb.ConnectionString);
            oc.Open();
            var oCat = Catalog.For(db);
            oCat.Check(oc);
            tab = oCat.Get(oc, table);
        }
        catch (PostgresException) { tab = null; }   // a database not made through the stand-in: PostgreSQL's own types
        return Translator.Q(srv) + "." + Translator.Q(table);
    }

    Variable FindVar(string name)
    {
        if (name.StartsWith("@@")) return globals.TryGetValue(name, out var g) ? g : null;
        return frames[^1].TryGetValue(name, out var v) ? v : null;
    }

    public void SetParams(Dictionary<string, Variable> ps)
    {
        foreach (var kv in ps) frames[^1][kv.Key] = kv.Value;
    }

    public void ClearVariables() { frames.Clear(); frames.Add(new(StringComparer.OrdinalIgnoreCase)); }

    // ---------------- batches ----------------

    public static TSqlFragment Parse(string sql, out IList<ParseError> errors)
    {
        var parser = new TSql160Parser(true);
        return parser.Parse(new StringReader(sql), out errors);
    }

    byte DoneToken => procDepth > 0 ? (byte)0xFF : (byte)0xFD;

    /// <summary>Runs one batch; writes its results, counts and messages. Returns false on error.</summary>
    public bool RunBatch(string sql, int lineBase = 0)
    {
        var frag = Parse(sql, out var errors);
        if (errors.Count > 0)
        {
            var e = errors[0];
            Log?.Invoke($"error 102: line {e.Line + lineBase}: Incorrect syntax near '{Near(sql, e)}'. ({e.Message})");
            // Every parse error is reported as number 102, with the parser's own text added in
            // parentheses, which SQL Server's message does not carry.
            W.Message(true, 102, 1, 15, $"Incorrect syntax near '{Near(sql, e)}'. ({e.Message})", "", e.Line + lineBase);
            W.Done(DoneToken, TdsWriter.DoneError | TdsWriter.DoneMore, 0, 0);
            return false;
        }
        var script = (TSqlScript)frag;
        // The first error of any kind ends the rest of the batch, including errors such as a
        // duplicate key, after which SQL Server without XACT_ABORT goes on with the next
        // statement.
        try
        {
            if (procDepth == 0) cat.Check(Pg);
            foreach (var b in script.Batches)
                foreach (var st in b.Statements)
                    Exec(st, sql);
            return true;
        }
        catch (ControlFlow) { return true; }
        catch (Exception ex) when (ex is not IOException)
        {
            if (!(ex is TsqlError or PostgresException or NpgsqlException or FormatException or InvalidCastException or OverflowException or NotSupportedException))
                Log?.Invoke("internal error: " + ex);
            ReportError(ex, lineBase);
            return false;
        }
    }

    static string Near(string sql, ParseError e)
    {
        if (e.Offset >= 0 && e.Offset < sql.Length) { var rest = sql.Substring(e.Offset); return new string(rest.TakeWhile(c => !char.IsWhiteSpace(c)).Take(30).ToArray()); }
        return "";
    }

    int curLine;
    public void ReportError(Exception ex, int lineBase = 0)
    {
        int number = 50000; byte cls = 16; string msg = ex.Message;
        switch (ex)
        {
            case TsqlError t: number = t.Number; cls = t.Class; break;
            case PostgresException p:
                // Only some SQLSTATEs are rewritten to SQL Server's wording. For others, such as
                // 208 and 207, PostgreSQL's own text follows a fixed prefix, so the object name is
                // not quoted as SQL Server quotes it. The state is always sent as 1.
                msg = p.MessageText;
                (number, msg) = p.SqlState switch
                {
                    "23505" => (2627, $"Violation of {(p.ConstraintName?.EndsWith("_pkey") == true ? "PRIMARY KEY" : "UNIQUE KEY")} constraint '{p.ConstraintName}'. Cannot insert duplicate key in object 'dbo.{p.TableName}'.{DupValue(p.Detail)}"),
                    "23503" => (547, $"The statement conflicted with the FOREIGN KEY constraint \"{p.ConstraintName}\". The conflict occurred in database \"{Database}\", table \"dbo.{p.TableName}\"."),
                    "23502" => (515, $"Cannot insert the value NULL into column '{p.ColumnName}', table '{p.TableName}'; column does not allow nulls. INSERT fails."),
                    "22001" => (8152, "String or binary data would be truncated."),
                    "22P02" or "22018" => (245, msg),
                    "22007" or "22008" => (241, msg),
                    "22003" => (8115, "Arithmetic overflow error. " + msg),
                    "22012" => (8134, "Divide by zero error encountered."),
                    "42P01" => (208, "Invalid object name: " + msg),
                    "42703" => (207, "Invalid column name: " + msg),
                    "42883" => (195, msg),
                    "42601" => (102, msg),
                    "42P07" => (2714, "There is already an object named in the database: " + msg),
                    "21000" => (512, "Subquery returned more than 1 value. This is not permitted when the subquery follows =, !=, <, <= , >, >= or when the subquery is used as an expression."),
                    "P0001" => (50000, msg),
                    "57014" => (0, "Operation cancelled by user."),
                    _ => (50000, msg)
                };
                break;
            case FormatException or InvalidCastException: number = 245; break;
            case OverflowException: number = 8115; break;
        }
        globals["@@error"].Value = number;
        Log?.Invoke($"error {number}: {msg}" + (ex is PostgresException pe && lastSql != null ? "\n    sql: " + lastSql : ""));
        W.Message(true, number, 1, cls, msg, "", curLine + lineBase);
        W.Done(DoneToken, TdsWriter.DoneError | TdsWriter.DoneMore, 0, 0);
    }

    string lastSql;

    static string DupValue(string detail)
    {
        var m = System.Text.RegularExpressions.Regex.Match(detail ?? "", @"=\((.*)\) already exists");
        return m.Success ? $" The duplicate key value is ({m.Groups[1].Value})." : "";
    }

    // ---------------- statements ----------------

    void Exec(TSqlStatement st, string text)
    {
        curLine = st.StartLine;
        switch (st)
        {
            case DeclareVariableStatement d:
                foreach (var el in d.Declarations)
                {
                    var v = new Variable { Type = Translator.TypeOf(el.DataType) };
                    frames[^1][el.VariableName.Value] = v;
                    if (el.Value != null) v.Value = Eval(el.Value, v.Type, text);
                }
                return;
            case DeclareTableVariableStatement:
            {
                RunCmd(Translate(st, text));
                return;
            }
            case SetVariableStatement sv:
            {
                var v = FindVar(sv.Variable.Name) ?? throw new TsqlError(137, $"Must declare the scalar variable \"{sv.Variable.Name}\".", 15);
                ScalarExpression e = sv.Expression;
                if (sv.AssignmentKind != AssignmentKind.Equals)
                    e = new BinaryExpression
                    {
                        FirstExpression = sv.Variable, SecondExpression = sv.Expression,
                        BinaryExpressionType = sv.AssignmentKind switch
                        {
                            AssignmentKind.AddEquals => BinaryExpressionType.Add, AssignmentKind.SubtractEquals => BinaryExpressionType.Subtract,
                            AssignmentKind.MultiplyEquals => BinaryExpressionType.Multiply, _ => BinaryExpressionType.Divide
                        }
                    };
                v.Value = Eval(e, v.Type, text);
                return;
            }
            case IfStatement i:
                if (Cond(i.Predicate, text)) Exec(i.ThenStatement, text);
                else if (i.ElseStatement != null) Exec(i.ElseStatement, text);
                return;
            case WhileStatement w:
            {
                int guard = 0;
                while (Cond(w.Predicate, text))
                {
                    // A loop is stopped with error 50000 after 10,000,000 iterations; SQL Server
                    // sets no such limit.
                    if (++guard > 10_000_000) throw new TsqlError(50000, "WHILE loop ran too long");
                    try { Exec(w.Statement, text); }
                    catch (ControlFlow cf) when (cf.Kind == "break") { break; }
                    catch (ControlFlow cf) when (cf.Kind == "continue") { }
                }
                return;
            }
            case BeginEndBlockStatement be:
                foreach (var s in be.StatementList.Statements) Exec(s, text);
                return;
            case BreakStatement: throw new ControlFlow("break");
            case ContinueStatement: throw new ControlFlow("continue");
            case ReturnStatement r:
            {
                var cf = new ControlFlow("return");
                if (r.Expression != null) cf.Value = Eval(r.Expression, SqlType.Int, text);
                throw cf;
            }
            case PrintStatement p:
            {
                var v = Eval(p.Expression, SqlType.NVarChar(), text);
                W.Message(false, 0, 1, 0, Conv.ToStr(v is DBNull ? "" : v));
                Log?.Invoke("print: " + v);
                return;
            }
            case RaiseErrorStatement re:
            {
                var msg = Conv.ToStr(Eval(re.FirstParameter, SqlType.NVarChar(), text));
                var sev = Convert.ToInt32(Eval(re.SecondParameter, SqlType.Int, text));
                var args = re.OptionalParameters.Select(o => Eval(o, null, text)).ToArray();
                int ai = 0;
                // Each % format specification takes the next argument as plain text, so width,
                // precision, flags and the x and o kinds are not applied as SQL Server applies
                // them. A message number given instead of a text is used as the text itself rather
                // than looked up.
                msg = System.Text.RegularExpressions.Regex.Replace(msg, @"%[-+ 0#]*\d*(?:\.\d+)?[dsiuxXo]", m => ai < args.Length ? Conv.ToStr(args[ai++]) : m.Value);
                if (sev <= 10) { W.Message(false, 50000, 1, (byte)sev, msg); return; }
                // Severities above 16 are raised as 16, so nothing here ends the connection or
                // needs WITH LOG, as SQL Server's high severities do.
                throw new TsqlError(50000, msg, (byte)Math.Min(sev, 16));
            }
            case ThrowStatement th:
            {
                // A bare THROW outside a CATCH block still raises here, with whatever @@error and
                // @@error_message hold, whereas SQL Server rejects it.
                if (th.ErrorNumber == null) throw new TsqlError(Convert.ToInt32(globals["@@error"].Value), Conv.ToStr(globals["@@error_message"].Value));
                throw new TsqlError(Convert.ToInt32(Eval(th.ErrorNumber, SqlType.Int, text)), Conv.ToStr(Eval(th.Message, SqlType.NVarChar(), text)));
            }
            case TryCatchStatement tc:
            {
                var mark = W.Length;
                // Only the exception kinds named in the filter below reach the CATCH statements;
                // any other, such as a broken connection, goes on to RunBatch. Output the TRY part
                // already wrote stays sent.
                try
                {
                    foreach (var s in tc.TryStatements.Statements) Exec(s, text);
                }
                catch (Exception ex) when (ex is TsqlError or PostgresException or FormatException or InvalidCastException or OverflowException)
                {
                    globals["@@error_message"].Value = ex is PostgresException pe ? pe.MessageText : ex.Message;
                    globals["@@error"].Value = ex is TsqlError te ? te.Number : 50000;
                    if (TranCount > 0 && ex is PostgresException) { }
                    foreach (var s in tc.CatchStatements.Statements) Exec(s, text);
                }
                return;
            }
            // Of the ON/OFF options only NOCOUNT has an effect; ANSI_NULLS, QUOTED_IDENTIFIER,
            // XACT_ABORT and the rest are accepted and ignored.
            case PredicateSetStatement ps:
                if ((ps.Options & SetOptions.NoCount) != 0) NoCount = ps.IsOn;
                return;
            // USE does not switch databases, SET ROWCOUNT does not cap rows, and GOTO does not
            // jump: the next statement simply runs.
            case SetCommandStatement:
            case SetTransactionIsolationLevelStatement:
            case SetRowCountStatement:
            case SetTextSizeStatement:
            case UseStatement:
            case SetErrorLevelStatement:
            case GoToStatement:
            case LabelStatement:
                return;
            case SetIdentityInsertStatement ii:
            {
                string key = Translator.ObjKey(ii.Table);
                // IDENTITY_INSERT ON does nothing here; whether an explicit identity value is
                // accepted depends on the PostgreSQL column. Turning it OFF moves the table's
                // sequence up to its highest value, so later inserts do not collide.
                if (!ii.IsOn) SyncIdentity(key);
                return;
            }
            case BeginTransactionStatement:
                Begin(); return;
            case CommitTransactionStatement:
                Commit(); return;
            case RollbackTransactionStatement rb:
                if (rb.Name != null && TranCount > 0 && savepoints.Contains(rb.Name.Value.ToLowerInvariant()))
                { NonQuery("ROLLBACK TO SAVEPOINT " + Translator.Q("u_" + rb.Name.Value)); return; }
                Rollback(); return;
            case SaveTransactionStatement sv2:
                if (TranCount > 0) { savepoints.Add(sv2.Name.Value.ToLowerInvariant()); NonQuery("SAVEPOINT " + Translator.Q("u_" + sv2.Name.Value)); }
                return;
            case DeclareCursorStatement dc:
                cursors[dc.Name.Value] = new Cursor { Query = dc.CursorDefinition.Select, Text = text };
                return;
            case OpenCursorStatement oc:
            {
                var cur = GetCursor(oc.Cursor);
                var tr = new Translator(this) { Database = Database, Text = cur.Text };
                var pc = tr.Statement(cur.Query);
                // OPEN reads every row at once, so the cursor is a fixed snapshot, like a STATIC
                // cursor, whatever options the DECLARE gave.
                cur.Rows = Query(pc, out _);
                cur.Pos = 0;
                return;
            }
            case FetchCursorStatement fc:
            {
                var cur = GetCursor(fc.Cursor);
                if (cur.Rows == null) throw new TsqlError(16917, "Cursor is not open.");
                var kind = fc.FetchType?.Orientation ?? FetchOrientation.Next;
                int idx = kind switch { FetchOrientation.First => 0, FetchOrientation.Last => cur.Rows.Count - 1, FetchOrientation.Prior => cur.Pos - 2, _ => cur.Pos };
                if (idx < 0 || idx >= cur.Rows.Count) { globals["@@fetch_status"].Value = -1; cur.Pos = Math.Clamp(idx, -1, cur.Rows.Count) + 1; return; }
                var row = cur.Rows[idx];
                cur.Pos = idx + 1;
                // Extra INTO variables or extra columns are passed over silently, where SQL Server
                // raises an error when the counts differ.
                for (int i = 0; i < fc.IntoVariables.Count && i < row.Length; i++)
                {
                    var v = FindVar(fc.IntoVariables[i].Name) ?? throw new TsqlError(137, $"Must declare the scalar variable \"{fc.IntoVariables[i].Name}\".", 15);
                    v.Value = ToVarValue(row[i], v.Type);
                }
                globals["@@fetch_status"].Value = 0;
                return;
            }
            case CloseCursorStatement cc: GetCursor(cc.Cursor).Rows = null; return;
            case DeallocateCursorStatement dc2: cursors.Remove(dc2.Cursor.Name.Value); return;
            case ExecuteStatement ex:
                ExecProc(ex.ExecuteSpecification, text);
                return;
            case ProcedureStatementBody pb:
                StoreRoutine(pb, "P", text);
                return;
            case FunctionStatementBody fb:
                CreateFunction(fb, text);
                return;
            case DropProcedureStatement dp:
                foreach (var o in dp.Objects) DropRoutine(Translator.ObjKey(o), dp.IsIfExists);
                return;
            case DropFunctionStatement df:
                foreach (var o in df.Objects) { DropRoutine(Translator.ObjKey(o), df.IsIfExists); NonQuery($"DROP FUNCTION IF EXISTS {Translator.Q(Translator.ObjKey(o))} CASCADE"); }
                return;
            case TriggerStatementBody tb:
                StoreRoutine(tb, "TR", text, Translator.ObjKey(tb.Name));
                return;
            case DbccStatement dbcc:
                Dbcc(dbcc, text);
                return;
            case CreateDatabaseStatement cdb:
            {
                string db = cdb.DatabaseName.Value.ToLowerInvariant().Replace("\"", "");
                using (var chk = new NpgsqlCommand("SELECT count(*) FROM pg_database WHERE datname = $1", Pg) { Parameters = { new NpgsqlParameter { Value = db } } })
                    if (Convert.ToInt64(chk.ExecuteScalar()) > 0) throw new TsqlError(1801, $"Database '{cdb.DatabaseName.Value}' already exists. Choose a different database name.");
                // The database name is lower-cased and the statement's own options are ignored:
                // every database is made UTF8 with the ICU en-US locale.
                NonQuery($"CREATE DATABASE \"{db}\" ENCODING 'UTF8' LOCALE_PROVIDER icu ICU_LOCALE 'en-US' LOCALE 'C.UTF-8' TEMPLATE template0");
                W.Done(DoneToken, TdsWriter.DoneMore, 0, 0);
                return;
            }
            case AlterDatabaseStatement:
            case BackupStatement:
            case RestoreStatement:
            case CheckpointStatement:
            case GrantStatement:
            case DenyStatement:
            case RevokeStatement:
            case CreateStatisticsStatement:
            case UpdateStatisticsStatement:
            case CreateSchemaStatement:
            case CreateUserStatement:
            case CreateLoginStatement:
            case AlterIndexStatement:
                // These statements change nothing here; the client only gets a DONE token, as if
                // they had succeeded.
                W.Done(DoneToken, TdsWriter.DoneMore, 0, 0);
                return;
        }
        var c = Translate(st, text);
        RunCmd(c);
    }

    readonly HashSet<string> savepoints = new();

    sealed class Cursor { public SelectStatement Query; public string Text; public List<object[]> Rows; public int Pos; }
    readonly Dictionary<string, Cursor> cursors = new(StringComparer.OrdinalIgnoreCase);
    Cursor GetCursor(CursorId id) => cursors.TryGetValue(id.Name.Value, out var c) ? c : throw new TsqlError(16916, $"A cursor with the name '{id.Name.Value}' does not exist.");

    /// <summary>The client's pooled connection is reused: temp tables, cursors and options go.</summary>
    public void ResetSession()
    {
        try { if (TranCount > 0) { TranCount = 0; NonQuery("ROLLBACK"); } } catch { }
        NonQuery("DISCARD TEMP");
        temps.Clear(); cursors.Clear(); NoCount = false; ClearVariables();
    }

    PgCmd Translate(TSqlStatement st, string text)
    {
        var tr = new Translator(this) { Database = Database, Text = text };
        var c = tr.Statement(st);
        if (tr.NewTempTable != null) pendingTemp = (Translator.ObjKey0(tr.NewTempTable.Name), tr.NewTempTable);
        if (tr.DroppedTemp != null) temps.Remove(tr.DroppedTemp);
        if ((tr.NewTempTable != null || tr.DroppedTemp != null) && c.After.Count == 0) c.IsDdl = false; // the session's own tables: no catalog change
        return c;
    }
    (string key, CatTable t)? pendingTemp;

    void SyncIdentity(string key) => NonQuery($"SELECT tsql_sync_identity({Translator.Lit(key)})");

    void Dbcc(DbccStatement d, string text)
    {
        if (d.Command == DbccCommand.CheckIdent && d.Literals.Count > 0)
        {
            static string L(ScalarExpression e) => e switch { StringLiteral s => s.Value, IntegerLiteral i => i.Value, ColumnReferenceExpression c => c.MultiPartIdentifier.Identifiers[^1].Value, UnaryExpression u when u.Expression is IntegerLiteral il => "-" + il.Value, _ => e?.ToString() };
            string tbl = Translator.ObjNameKey(L(d.Literals[0].Value));
            string q = Translator.Lit(Translator.Q(tbl));
            string seq = $"pg_get_serial_sequence({q}, (SELECT a.attname FROM pg_attribute a WHERE a.attrelid = {q}::regclass AND a.attidentity <> '' LIMIT 1))";
            if (d.Literals.Count >= 3)
            {
                var v = L(d.Literals[2].Value);
                // RESEED n: the next row gets n + 1 (or n on a table that never had rows, as SQL Server does)
                NonQuery($"SELECT setval({seq}, {v}, true)");
            }
            else if (d.Literals.Count == 2) SyncIdentity(tbl);
        }
        // Any DBCC command other than CHECKIDENT with arguments only reports DONE.
        W.Done(DoneToken, TdsWriter.DoneMore, 0, 0);
    }

    // ---------------- transactions ----------------

    public void Begin()
    {
        if (TranCount == 0)
        {
            NonQuery("BEGIN");
            TxDescriptor = BitConverter.GetBytes(++txCounter + 0x1000);
            W.EnvChangeBytes(8, TxDescriptor, null);
        }
        TranCount++;
        globals["@@trancount"].Value = TranCount;
    }

    public void Commit()
    {
        if (TranCount == 0) throw new TsqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        TranCount--;
        if (TranCount == 0)
        {
            NonQuery("COMMIT");
            W.EnvChangeBytes(9, null, TxDescriptor);
            TxDescriptor = new byte[8];
            savepoints.Clear();
        }
        globals["@@trancount"].Value = TranCount;
    }

    public void Rollback()
    {
        if (TranCount == 0) throw new TsqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        TranCount = 0;
        NonQuery("ROLLBACK");
        W.EnvChangeBytes(10, null, TxDescriptor);
        TxDescriptor = new byte[8];
        savepoints.Clear();
        globals["@@trancount"].Value = 0;
    }

    void NonQuery(string sql)
    {
        lastSql = sql;
        using var c = new NpgsqlCommand(sql, Pg);
        c.ExecuteNonQuery();
    }

    // ---------------- running translated commands ----------------

    bool Cond(BooleanExpression b, string text)
    {
        var tr = new Translator(this) { Database = Database, Text = text };
        var c = tr.Condition(b);
        var rows = Query(c, out _);
        return rows.Count > 0 && Convert.ToInt32(rows[0][0]) == 1;
    }

    object Eval(ScalarExpression e, SqlType target, string text)
    {
        var tr = new Translator(this) { Database = Database, Text = text };
        var c = tr.Scalar(e, target);
        var rows = Query(c, out _);
        var v = rows.Count > 0 ? rows[0][0] : DBNull.Value;
        return target != null ? ToVarValue(v, target) : v;
    }

    List<object[]> Query(PgCmd c, out List<(string name, string pgType)> fields)
    {
        fields = new();
        using var cmd = MakeCommand(c.Sql, c.Params);
        using var r = cmd.ExecuteReader();
        var rows = new List<object[]>();
        for (int i = 0; i < r.FieldCount; i++) fields.Add((r.GetName(i), r.GetDataTypeName(i)));
        while (r.Read())
        {
            var row = new object[r.FieldCount];
            for (int i = 0; i < row.Length; i++) row[i] = ReadValue(r, i);
            rows.Add(row);
        }
        return rows;
    }

    static object ReadValue(NpgsqlDataReader r, int i)
    {
        if (r.IsDBNull(i)) return DBNull.Value;
        try { return r.GetValue(i); }
        catch (OverflowException) { return decimal.Parse(Math.Round(double.Parse(r.GetFieldValue<string>(i) ?? "0", System.Globalization.CultureInfo.InvariantCulture), 10).ToString(System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.InvariantCulture); }
        catch (InvalidCastException) { return r.GetFieldValue<string>(i); }
    }

    NpgsqlCommand MakeCommand(string sql, List<string> pars)
    {
        lastSql = sql;
        var cmd = new NpgsqlCommand(sql, Pg);
        foreach (var p in pars)
        {
            var v = FindVar(p) ?? throw new TsqlError(137, $"Must declare the scalar variable \"{p}\".", 15);
            cmd.Parameters.Add(ToPgParam(v.Type, v.Value));
        }
        return cmd;
    }

    public static NpgsqlParameter ToPgParam(SqlType t, object v)
    {
        var p = new NpgsqlParameter();
        bool isNull = v == null || v is DBNull;
        switch (t.Name)
        {
            case "int": p.NpgsqlDbType = NpgsqlDbType.Integer; p.Value = isNull ? DBNull.Value : Convert.ToInt32(Conv.Num(v)); break;
            case "bigint": p.NpgsqlDbType = NpgsqlDbType.Bigint; p.Value = isNull ? DBNull.Value : Convert.ToInt64(Conv.Num(v)); break;
            // tinyint goes as a PostgreSQL smallint, so its 0 to 255 range is not enforced here.
            case "smallint": case "tinyint": p.NpgsqlDbType = NpgsqlDbType.Smallint; p.Value = isNull ? DBNull.Value : Convert.ToInt16(Conv.Num(v)); break;
            case "bit": p.NpgsqlDbType = NpgsqlDbType.Smallint; p.Value = isNull ? DBNull.Value : (short)(Conv.ToBool(v) ? 1 : 0); break;
            case "decimal": case "numeric": case "money": case "smallmoney": p.NpgsqlDbType = NpgsqlDbType.Numeric; p.Value = isNull ? DBNull.Value : Convert.ToDecimal(Conv.Num(v)); break;
            case "float": p.NpgsqlDbType = NpgsqlDbType.Double; p.Value = isNull ? DBNull.Value : Convert.ToDouble(Conv.Num(v)); break;
            case "real": p.NpgsqlDbType = NpgsqlDbType.Real; p.Value = isNull ? DBNull.Value : Convert.ToSingle(Conv.Num(v)); break;
            case "datetime": case "smalldatetime": case "datetime2": p.NpgsqlDbType = NpgsqlDbType.Timestamp; p.Value = isNull ? DBNull.Value : DateTime.SpecifyKind(Conv.ToDate(v), DateTimeKind.Unspecified); break;
            case "date": p.NpgsqlDbType = NpgsqlDbType.Date; p.Value = isNull ? DBNull.Value : DateOnly.FromDateTime(Conv.ToDate(v)); break;
            case "time": p.NpgsqlDbType = NpgsqlDbType.Time; p.Value = isNull ? DBNull.Value : v is TimeSpan ts ? ts : Conv.ToDate(v).TimeOfDay; break;
            case "uniqueidentifier": p.NpgsqlDbType = NpgsqlDbType.Uuid; p.Value = isNull ? DBNull.Value : v is Guid g ? g : Guid.Parse(Conv.ToStr(v)); break;
            case "varbinary": case "binary": case "image": p.NpgsqlDbType = NpgsqlDbType.Bytea; p.Value = isNull ? DBNull.Value : Conv.ToBytes(v); break;
            default: p.NpgsqlDbType = NpgsqlDbType.Text; p.Value = isNull ? DBNull.Value : (object)Conv.ToStr(v); break;
        }
        return p;
    }

    /// <summary>A value stored into a variable of the given type.</summary>
    public static object ToVarValue(object v, SqlType t)
    {
        if (v == null || v is DBNull) return DBNull.Value;
        if (t == null) return v;
        if (t.IsString)
        {
            var s = Conv.ToStr(v);
            if (t.Length > 0 && s.Length > t.Length) s = s.Substring(0, t.Length);
            return s;
        }
        try
        {
            switch (t.Name)
            {
                case "int": return Convert.ToInt32(Conv.Num(v));
                case "bigint": return Convert.ToInt64(Conv.Num(v));
                case "smallint": case "tinyint": return Convert.ToInt16(Conv.Num(v));
                case "bit": return (short)(Conv.ToBool(v) ? 1 : 0);
                case "decimal": case "numeric": case "money": case "smallmoney": return Math.Round(Convert.ToDecimal(Conv.Num(v)), t.Name is "money" or "smallmoney" ? 4 : t.Scale, MidpointRounding.AwayFromZero);
                // A real variable holds a double, so it keeps more precision than SQL Server's
                // four-byte real.
                case "float": case "real": return Convert.ToDouble(Conv.Num(v));
                case "datetime": case "smalldatetime": case "date": case "datetime2": return Conv.ToDate(v);
            }
        }
        catch (FormatException) { throw new TsqlError(245, $"Conversion failed when converting the value '{v}' to data type {t.Name}."); }
        return v;
    }

    void RunCmd(PgCmd c)
    {
        foreach (var b in c.Before) NonQuery(b);
        // Inside a transaction each statement gets its own savepoint, so a failing statement is
        // undone alone and the transaction stays usable, as in SQL Server without XACT_ABORT. In
        // ScriptMode there is no savepoint, and after a failure PostgreSQL refuses every further
        // statement of the transaction until it is rolled back.
        bool sp = TranCount > 0 && !ScriptMode;
        if (sp) NonQuery("SAVEPOINT _stmt");
        try
        {
            RunCmdInner(c);
            if (sp) NonQuery("RELEASE SAVEPOINT _stmt");
        }
        catch (PostgresException)
        {
            if (sp) { try { NonQuery("ROLLBACK TO SAVEPOINT _stmt"); } catch { } }
            throw;
        }
        globals["@@error"].Value = 0;
        if (c.IsDdl) Catalog.Invalidate(Pg);
        foreach (var a in c.After) NonQuery(a);
        if (c.After.Count > 0) Catalog.Invalidate(Pg);
        if (pendingTemp != null) { temps[pendingTemp.Value.key] = pendingTemp.Value.t; pendingTemp = null; }
    }

    /// <summary>
    /// Carries out an UPDATE that also sets variables one row at a time, in the table's physical
    /// ctid order, with each SET step as its own query. The row order is therefore fixed here,
    /// where SQL Server defines none for such an update.
    /// </summary>
    void RunQuirky(PgCmd c)
    {
        var q = c.Quirky;
        var ids = new List<string>();
        using (var cmd = MakeCommand($"SELECT ctid::text FROM {q.Rel}{(q.Where != null ? " WHERE " + q.Where : "")} ORDER BY ctid", c.Params))
        using (var r = cmd.ExecuteReader())
            while (r.Read()) ids.Add(r.GetString(0));
        foreach (var id in ids)
        {
            var colVals = new List<(string col, SqlType type, object value)>();
            foreach (var st in q.Steps)
            {
                object v;
                using (var cmd = MakeCommand($"SELECT {st.sql} FROM {q.Rel} WHERE ctid = '{id}'::tid", c.Params))
                    v = cmd.ExecuteScalar() ?? DBNull.Value;
                if (st.var != null) { var fv = FindVar(st.var); if (fv != null) fv.Value = ToVarValue(v, fv.Type); }
                else colVals.Add((st.col, st.type, v));
            }
            if (colVals.Count == 0) continue;
            using var up = new NpgsqlCommand($"UPDATE {q.Rel} SET {string.Join(", ", colVals.Select((cv, i) => Translator.Q(cv.col) + " = $" + (i + 1)))} WHERE ctid = '{id}'::tid", Pg);
            foreach (var cv in colVals) up.Parameters.Add(ToPgParam(cv.type ?? SqlType.NVarChar(), cv.type != null ? ToVarValue(cv.value, cv.type) : cv.value));
            up.ExecuteNonQuery();
        }
        globals["@@rowcount"].Value = ids.Count;
        W.Done(DoneToken, TdsWriter.DoneMore | (NoCount ? 0 : TdsWriter.DoneCount), 0xC5, ids.Count);
    }

    void RunCmdInner(PgCmd c)
    {
        if (c.Quirky != null) { RunQuirky(c); return; }
        using var cmd = MakeCommand(c.Sql, c.Params);
        using var r = cmd.ExecuteReader();
        if (r.FieldCount == 0)
        {
            long n = r.RecordsAffected < 0 ? 0 : r.RecordsAffected;
            r.Close();
            globals["@@rowcount"].Value = (int)n;
            if (c.IdentityTable != null) SyncIdentity(c.IdentityTable);
            int st = TdsWriter.DoneMore | (NoCount || c.CurCmd == 0 ? 0 : TdsWriter.DoneCount);
            W.Done(DoneToken, st, c.CurCmd == 0 ? 0xC1 : c.CurCmd, n);
            return;
        }
        var rows = new List<object[]>();
        while (r.Read())
        {
            var row = new object[r.FieldCount];
            for (int i = 0; i < row.Length; i++) row[i] = ReadValue(r, i);
            rows.Add(row);
        }
        var cols = new List<ResultColumn>();
        for (int i = 0; i < r.FieldCount; i++)
        {
            CatColumn known = c.Cols != null && c.Cols.Count == r.FieldCount ? c.Cols[i] : null;
            string name = known?.Name ?? r.GetName(i);
            if (name == "?column?" || (name.StartsWith("_c") && int.TryParse(name[2..], out _))) name = "";
            var t = known?.Type?.Clone() ?? SqlType.FromPg(r.GetDataTypeName(i));
            if (known?.Type == null && c.Cols == null && r.GetDataTypeName(i) is "smallint") t = new SqlType("smallint");
            FixType(t, rows, i);
            cols.Add(new ResultColumn { Name = name, Type = t, Identity = known?.Identity ?? false });
        }
        r.Close();
        globals["@@rowcount"].Value = rows.Count;
        if (c.AssignVars != null)
        {
            if (rows.Count > 0)
            {
                var last = rows[^1];
                for (int i = 0; i < c.AssignVars.Count; i++)
                {
                    var v = FindVar(c.AssignVars[i]);
                    if (v != null) v.Value = ToVarValue(last[i], v.Type);
                }
            }
            return;
        }
        if (c.IdentityTable != null) SyncIdentity(c.IdentityTable);
        // the whole result is made first, so that a value that can't be sent leaves no half result behind
        var rw = new TdsWriter();
        rw.ColMetadata(cols);
        foreach (var row in rows) rw.Row(cols, row);
        W.Bytes(rw.ToArray());
        W.Done(DoneToken, TdsWriter.DoneMore | (NoCount ? 0 : TdsWriter.DoneCount), c.CurCmd, rows.Count);
    }

    void pendingTempCheck() { }

    /// <summary>Settles the types whose size only the values tell (PostgreSQL numeric and text).</summary>
    static void FixType(SqlType t, List<object[]> rows, int i)
    {
        // Unlike SQL Server, where a result column's type is fixed by the query, an unsized
        // numeric is sent as decimal(38, s). Here s is the most decimal places found in the rows,
        // at most 20, and it leaves room for the widest integer part. For example, values 1.5 and
        // 123.25 give s = 2, so the column goes as decimal(38,2).
        if (t.Name is "decimal" or "numeric" && (t.Scale == 255 || t.Precision == 255))
        {
            int sc = 0, ip = 1;
            foreach (var row in rows)
                if (row[i] is decimal d)
                {
                    int s = (decimal.GetBits(d)[3] >> 16) & 0xFF;
                    var norm = d / 1.0000000000000000000000000000m;
                    s = Math.Min(s, 20);
                    sc = Math.Max(sc, s);
                    ip = Math.Max(ip, Math.Truncate(Math.Abs(d)).ToString(System.Globalization.CultureInfo.InvariantCulture).Length);
                }
            t.Precision = 38; t.Scale = (byte)Math.Min(sc, 38 - Math.Min(ip, 28));
        }
        // An unsized string column is sent as nvarchar(4000), or as max when a value is longer
        // than 4000, rather than the length SQL Server would report.
        if (t.IsString && t.Length <= 0 && t.Length != -1 || (t.IsString && t.Length == -2))
        {
            int max = 1;
            foreach (var row in rows) if (row[i] is string s) max = Math.Max(max, s.Length);
            t.Length = max > 4000 ? -1 : 4000;
        }
        if (t.IsString && t.Length > 0)
        {
            // a value longer than the declared size (PostgreSQL text) goes as max
            foreach (var row in rows) if (row[i] is string s && s.Length > t.Length) { t.Length = s.Length > 4000 ? -1 : 4000; break; }
        }
    }

    // ---------------- procedures and functions ----------------

    void StoreRoutine(TSqlFragment body, string kind, string text, string key = null)
    {
        SchemaObjectName name = body switch
        {
            ProcedureStatementBody p => p.ProcedureReference.Name,
            FunctionStatementBody f => f.Name,
            _ => null
        };
        key ??= Translator.ObjKey(name);
        string def = text.Substring(body.StartOffset, body.FragmentLength);
        string spelled = name?.BaseIdentifier.Value ?? key;
        NonQuery($"INSERT INTO _tsql_objects (name, spelled, kind, definition) VALUES ({Translator.Lit(key)}, {Translator.Lit(spelled)}, {Translator.Lit(kind)}, {Translator.Lit(def)}) " +
                 "ON CONFLICT (name) DO UPDATE SET spelled = EXCLUDED.spelled, kind = EXCLUDED.kind, definition = EXCLUDED.definition");
        Catalog.Invalidate(Pg);
        W.Done(DoneToken, TdsWriter.DoneMore, 0, 0);
    }

    void DropRoutine(string key, bool ifExists)
    {
        // The IF EXISTS flag is not read: dropping a procedure that does not exist succeeds
        // silently, where SQL Server raises error 3701 unless IF EXISTS is given.
        NonQuery($"DELETE FROM _tsql_objects WHERE name = {Translator.Lit(key)}");
        Catalog.Invalidate(Pg);
    }

    void CreateFunction(FunctionStatementBody fb, string text)
    {
        StoreRoutine(fb, fb.ReturnType switch { ScalarFunctionReturnType => "FN", SelectFunctionReturnType => "IF", _ => "TF" }, text);
        var key = Translator.ObjKey(fb.Name);
        var fx = new FunctionWriter(this, Database, text);
        var after = new List<string> { $"DELETE FROM _tsql_columns WHERE tbl = {Translator.Lit(key)}" };
        foreach (var sql in fx.Write(fb, key, after)) NonQuery(sql);
        foreach (var sql in after) NonQuery(sql);
        Catalog.Invalidate(Pg);
    }

    /// <summary>EXEC of a stored procedure (from a batch or an RPC). Output parameters are written back.</summary>
    public int ExecProc(ExecuteSpecification spec, string text)
    {
        if (spec.ExecutableEntity is ExecutableProcedureReference pr)
        {
            string name = pr.ProcedureReference?.ProcedureReference?.Name?.BaseIdentifier.Value ?? pr.ProcedureReference?.ProcedureVariable?.Name;
            var args = new List<(string name, object value, SqlType type, string outVar)>();
            foreach (var p in pr.Parameters)
            {
                object val; SqlType t = null; string outVar = null;
                if (p.ParameterValue is VariableReference vr && p.IsOutput) { outVar = vr.Name; var fv = FindVar(vr.Name); val = fv?.Value; t = fv?.Type; }
                else if (p.ParameterValue is ColumnReferenceExpression cre && cre.MultiPartIdentifier.Count == 1 && cre.ColumnType == ColumnType.Regular)
                { val = cre.MultiPartIdentifier.Identifiers[0].Value; t = SqlType.NVarChar(); } // bare word argument
                else if (p.ParameterValue is IdentifierLiteral il) { val = il.Value; t = SqlType.NVarChar(); } // bare word as the parser gives it
                else if (p.ParameterValue is DefaultLiteral) { val = null; t = null; }
                else { val = Eval(p.ParameterValue, null, text); }
                args.Add((p.Variable?.Name, val, t, outVar));
            }
            int rs = CallProc(name, args.Select(a => (a.name, a.value, a.type, a.outVar != null)).ToList(), out var outs);
            foreach (var a in args.Where(a => a.outVar != null))
            {
                var v = FindVar(a.outVar);
                if (v != null && outs.TryGetValue(a.name ?? "", out var ov)) v.Value = ToVarValue(ov, v.Type);
            }
            if (spec.Variable != null) { var rv = FindVar(spec.Variable.Name); if (rv != null) rv.Value = rs; }
            return rs;
        }
        if (spec.ExecutableEntity is ExecutableStringList sl)
        {
            var sql = string.Concat(sl.Strings.Select(s => Conv.ToStr(Eval(s, SqlType.NVarChar(-1), text))));
            var frame = frames[^1];
            frames.Add(new(StringComparer.OrdinalIgnoreCase));
            try
            {
                var frag = Parse(sql, out var errors);
                if (errors.Count > 0) throw new TsqlError(102, $"Incorrect syntax near '{Near(sql, errors[0])}'.", 15);
                foreach (var b in ((TSqlScript)frag).Batches) foreach (var st in b.Statements) Exec(st, sql);
            }
            finally { frames.RemoveAt(frames.Count - 1); }
            return 0;
        }
        // Any EXEC form other than a procedure call or a string list fails here with 2812.
        throw new TsqlError(2812, "EXEC form not handled");
    }

    static readonly Dictionary<string, ProcedureStatementBody> procCache = new();

    /// <summary>Calls a procedure with named or positional arguments; returns its RETURN value.</summary>
    public int CallProc(string name, List<(string name, object value, SqlType type, bool output)> args, out Dictionary<string, object> outputs)
    {
        outputs = new(StringComparer.OrdinalIgnoreCase);
        if (procDepth == 0) cat.Check(Pg);
        string key = Translator.ObjNameKey(name);
        if (key == "sp_executesql")
        {
            // EXEC sp_executesql @sql, N'@a int, ...', @a = 1, ...
            string sql = Conv.ToStr(args[0].value);
            var decl = args.Count > 1 ? Conv.ToStr(args[1].value ?? "") : "";
            var frame0 = new Dictionary<string, Variable>(StringComparer.OrdinalIgnoreCase);
            var declared = Session.ParseParamDecl(decl);
            foreach (var kv in declared) frame0[kv.Key] = new Variable { Type = kv.Value };
            int pi = 0; var names = declared.Keys.ToList();
            for (int i = 2; i < args.Count; i++)
            {
                // Arguments after the declaration list are matched by name, or else by position
                // against the declared parameters. An argument naming no declared parameter is
                // dropped, where SQL Server raises an error.
                string pn = args[i].name ?? (pi < names.Count ? names[pi] : null); pi++;
                if (pn != null && frame0.TryGetValue(pn, out var v)) v.Value = ToVarValue(args[i].value ?? DBNull.Value, v.Type);
            }
            frames.Add(frame0);
            procDepth++;
            try
            {
                var frag = Parse(sql, out var errors);
                if (errors.Count > 0) throw new TsqlError(102, $"Incorrect syntax near '{Near(sql, errors[0])}'.", 15);
                foreach (var b in ((TSqlScript)frag).Batches) foreach (var st in b.Statements) Exec(st, sql);
            }
            catch (ControlFlow cf) when (cf.Kind == "return") { }
            finally { procDepth--; frames.RemoveAt(frames.Count - 1); }
            // Only named output arguments are written back; a positional output argument gets
            // nothing.
            foreach (var a in args.Skip(2).Where(a => a.output && a.name != null)) outputs[a.name] = frame0.TryGetValue(a.name, out var ov) ? ov.Value : DBNull.Value;
            return 0;
        }
        var sys = SystemProc(key, args);
        if (sys != null) return sys.Value;
        var obj = Lookup(key);
        if (obj == null || obj.Kind != "P" || obj.Definition == null) throw new TsqlError(2812, $"Could not find stored procedure '{name}'.");
        ProcedureStatementBody body;
        lock (procCache)
        {
            if (!procCache.TryGetValue(obj.Definition, out body))
            {
                var frag = Parse(obj.Definition, out var errs);
                body = ((TSqlScript)frag).Batches.SelectMany(b => b.Statements).OfType<ProcedureStatementBody>().FirstOrDefault()
                       ?? throw new TsqlError(2812, $"Procedure '{name}' cannot be read.");
                procCache[obj.Definition] = body;
            }
        }
        var frame = new Dictionary<string, Variable>(StringComparer.OrdinalIgnoreCase);
        int pos = 0;
        var outMap = new List<(string param, string argName)>();
        foreach (var p in body.Parameters)
        {
            var t = Translator.TypeOf(p.DataType);
            var v = new Variable { Type = t };
            string pn = p.VariableName.Value;
            (string name, object value, SqlType type, bool output)? arg = null;
            var named = args.FirstOrDefault(a => a.name != null && a.name.Equals(pn, StringComparison.OrdinalIgnoreCase));
            if (named.name != null) arg = named;
            else if (pos < args.Count && args[pos].name == null) arg = args[pos];
            pos++;
            if (arg != null && !(arg.Value.value == null && arg.Value.type == null && p.Value != null)) v.Value = ToVarValue(arg.Value.value ?? DBNull.Value, t);
            else if (p.Value != null) v.Value = ToVarValue(EvalConst(p.Value, t, obj.Definition), t);
            else if (arg == null) throw new TsqlError(201, $"Procedure or function '{name}' expects parameter '{pn}', which was not supplied.");
            frame[pn] = v;
            if (p.Modifier == ParameterModifier.Output) outMap.Add((pn, arg?.name ?? pn));
        }
        frames.Add(frame);
        procDepth++;
        int ret = 0;
        bool savedNoCount = NoCount;
        try
        {
            foreach (var st in body.StatementList?.Statements ?? new List<TSqlStatement>()) Exec(st, obj.Definition);
        }
        catch (ControlFlow cf) when (cf.Kind == "return") { ret = cf.Value == null || cf.Value is DBNull ? 0 : Convert.ToInt32(cf.Value); }
        finally
        {
            procDepth--;
            frames.RemoveAt(frames.Count - 1);
            NoCount = savedNoCount;
        }
        foreach (var (param, argName) in outMap) outputs[argName] = frame[param].Value;
        return ret;
    }

    object EvalConst(ScalarExpression e, SqlType t, string text) => Eval(e, t, text);

    /// <summary>The few system procedures the program calls.</summary>
    int? SystemProc(string key, List<(string name, object value, SqlType type, bool output)> args)
    {
        switch (key)
        {
            case "sp_executesql": return null; // handled by the server
            case "sp_rename":
            {
                // The object-type argument of sp_rename is not read: a name with a dot renames a
                // column, one without renames a table. No caution message is sent, as SQL Server
                // sends one.
                var obj = Conv.ToStr(args[0].value); var nn = Conv.ToStr(args[1].value);
                var parts = obj.Split('.');
                if (parts.Length >= 2)
                {
                    var tbl = Translator.ObjNameKey(parts[^2]); var col = parts[^1].Trim('[', ']');
                    NonQuery($"ALTER TABLE {Translator.Q(tbl)} RENAME COLUMN {Translator.Q(col)} TO {Translator.Q(nn)}");
                    NonQuery($"UPDATE _tsql_columns SET col = {Translator.Lit(nn.ToLowerInvariant())}, spelled = {Translator.Lit(nn)} WHERE tbl = {Translator.Lit(tbl)} AND col = {Translator.Lit(col.ToLowerInvariant())}");
                }
                else
                {
                    var tbl = Translator.ObjNameKey(obj);
                    NonQuery($"ALTER TABLE {Translator.Q(tbl)} RENAME TO {Translator.Q(nn)}");
                    NonQuery($"UPDATE _tsql_columns SET tbl = {Translator.Lit(nn.ToLowerInvariant())} WHERE tbl = {Translator.Lit(tbl)}");
                    NonQuery($"UPDATE _tsql_objects SET name = {Translator.Lit(nn.ToLowerInvariant())}, spelled = {Translator.Lit(nn)} WHERE name = {Translator.Lit(tbl)}");
                }
                Catalog.Invalidate(Pg);
                return 0;
            }
            case "sp_helptext":
            {
                var o = Lookup(Translator.ObjNameKey(Conv.ToStr(args[0].value)));
                var cols = new List<ResultColumn> { new() { Name = "Text", Type = new SqlType("nvarchar", 255) } };
                W.ColMetadata(cols);
                // An unknown object, or one with no stored text, gives a single empty line here
                // instead of SQL Server's error.
                foreach (var line in (o?.Definition ?? "").Split('\n')) W.Row(cols, new object[] { line + "\n" });
                W.Done(DoneToken, TdsWriter.DoneMore | TdsWriter.DoneCount, 0xC1, 0);
                return 0;
            }
            // These system procedures do nothing and return 0; sp_who and the like send no result
            // set.
            case "sp_who": case "sp_who2": case "sp_lock": case "sp_configure": case "sp_addlogin": case "sp_adduser": case "sp_grantdbaccess":
            case "sp_dboption": case "sp_changedbowner": case "sp_addrolemember": case "sp_droplogin": case "sp_dropuser": case "sp_updatestats":
            case "sp_recompile": case "sp_refreshview": case "sp_msforeachtable": case "sp_reset_connection":
                return 0;
        }
        // Any other sp_ name not in the catalog returns 0 without error, where SQL Server raises
        // 2812.
        if (key.StartsWith("sp_") && Lookup(key) == null) return 0;
        return null;
    }
}
