// Stand-in for SQL Server (for the program's tests and start): one client connection: prelogin,
// login, SQL batches, RPC calls, transaction requests, bulk load and attention, answered in TDS.
using System.Net;
using System.Net.Sockets;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using Npgsql;

namespace SqlServerStandIn;

public sealed class Settings
{
    public int Port = 1433;
    public string Login = "sa";
    public string Password = "Zenbevel#2026";
    public string Pg = "Host=127.0.0.1;Port=55432;Username=postgres";
    public bool Verbose;
}

public static class PgConnections
{
    /// <summary>Opens a PostgreSQL connection to a database, making the database when it is missing.</summary>
    public static NpgsqlConnection Open(Settings s, string database, bool create)
    {
        string db = database.ToLowerInvariant();
        var csb = new NpgsqlConnectionStringBuilder(s.Pg) { Database = db, Pooling = true, MaxPoolSize = 200, NoResetOnClose = false, Timeout = 30, CommandTimeout = 0, IncludeErrorDetail = true };
        try
        {
            var c = new NpgsqlConnection(csb.ConnectionString);
            c.Open();
            return c;
        }
        catch (PostgresException e) when (e.SqlState == "3D000" && create)
        {
            var admin = new NpgsqlConnectionStringBuilder(s.Pg) { Database = "postgres", Pooling = false };
            using (var a = new NpgsqlConnection(admin.ConnectionString))
            {
                a.Open();
                using var cmd = new NpgsqlCommand($"CREATE DATABASE \"{db.Replace("\"", "\"\"")}\" ENCODING 'UTF8' LOCALE_PROVIDER icu ICU_LOCALE 'en-US' LOCALE 'C.UTF-8' TEMPLATE template0", a);
                try { cmd.ExecuteNonQuery(); } catch (PostgresException e2) when (e2.SqlState == "42P04") { }
            }
            var c = new NpgsqlConnection(csb.ConnectionString);
            c.Open();
            return c;
        }
    }
}

public sealed class Session
{
    readonly TcpClient client;
    readonly Settings settings;
    TdsStream io;
    Engine engine;
    NpgsqlConnection pg;
    uint tdsVersion = 0x74000004;
    string database = "master";
    static int spidCounter = 50;
    readonly int spid = Interlocked.Increment(ref spidCounter);

    public Session(TcpClient c, Settings s) { client = c; settings = s; }

    void Log(string m) { if (settings.Verbose) Console.Error.WriteLine($"[{spid}] {m}"); }

    public void Run()
    {
        try
        {
            client.NoDelay = true;
            io = new TdsStream(client.GetStream());
            while (true)
            {
                int type = io.ReadMessage(out var data);
                if (type < 0) break;
                if (io.ResetRequested && engine != null) { try { engine.ResetSession(); resetAck = true; } catch (Exception e) { Log("reset: " + e.Message); } }
                try { Handle(type, data); }
                catch (EndOfStreamException) { break; }
                catch (IOException) { break; }
            }
        }
        catch (Exception e) { Log("session ended: " + e.Message); }
        finally
        {
            try { if (pg != null && engine?.TranCount > 0) using (var c = new NpgsqlCommand("ROLLBACK", pg)) c.ExecuteNonQuery(); } catch { }
            try { pg?.Dispose(); } catch { }
            try { client.Close(); } catch { }
        }
    }

    bool resetAck;

    TdsWriter NewWriter()
    {
        var w = new TdsWriter();
        if (resetAck) { w.EnvChangeBytes(18, null, null); resetAck = false; }
        engine.W = w;
        return w;
    }

    void Handle(int type, byte[] data)
    {
        switch (type)
        {
            case 0x12: Prelogin(); return;
            case 0x10: Login(data); return;
            case 0x01: SqlBatch(data); return;
            case 0x03: Rpc(data); return;
            case 0x0E: TransactionManager(data); return;
            case 0x07: BulkLoad(data); return;
            case 0x06:
            {
                // An attention only gets back a DONE with its attention bit, and nothing is
                // cancelled, whereas SQL Server stops the request that is running.
                var w = new TdsWriter(); w.Done(0xFD, TdsWriter.DoneAttn, 0, 0);
                io.WriteMessage(0x04, w.ToArray());
                return;
            }
            default:
                Log($"packet type {type} not handled");
                var e = new TdsWriter(); e.Message(true, 50000, 1, 16, $"TDS request {type} not handled"); e.Done(0xFD, TdsWriter.DoneError, 0, 0);
                io.WriteMessage(0x04, e.ToArray());
                return;
        }
    }

    void Prelogin()
    {
        // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
        var opts = new (byte token, byte[] data)[]
        {
            (0x00, new byte[] { 14, 0, 0x0C, 0xA8, 0, 0 }),
            (0x01, new byte[] { 0x02 }),
            (0x02, new byte[] { 0x00 }),
            (0x03, Array.Empty<byte>()),
            (0x04, new byte[] { 0x00 }),
        };
        var ms = new MemoryStream();
        int off = opts.Length * 5 + 1;
        foreach (var o in opts) { ms.WriteByte(o.token); ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off); ms.WriteByte((byte)(o.data.Length >> 8)); ms.WriteByte((byte)o.data.Length); off += o.data.Length; }
        ms.WriteByte(0xFF);
        foreach (var o in opts) ms.Write(o.data);
        io.WriteMessage(0x04, ms.ToArray());
    }

    void Login(byte[] d)
    {
        var r = new TdsReader(d);
        r.I32(); tdsVersion = r.U32(); int packetSize = r.I32();
        string Str(int offPos)
        {
            int off = BitConverter.ToUInt16(d, offPos), len = BitConverter.ToUInt16(d, offPos + 2);
            return Encoding.Unicode.GetString(d, off, len * 2);
        }
        string user = Str(40);
        int poff = BitConverter.ToUInt16(d, 44), plen = BitConverter.ToUInt16(d, 46);
        var pw = new byte[plen * 2];
        for (int i = 0; i < pw.Length; i++) { byte b = (byte)(d[poff + i] ^ 0xA5); pw[i] = (byte)((b << 4) | (b >> 4)); }
        string password = Encoding.Unicode.GetString(pw);
        string db = Str(68);
        if (string.IsNullOrEmpty(db)) db = "master";
        var w = new TdsWriter();
        // Only the single login from Settings is accepted, with its user name compared
        // case-insensitively, whereas SQL Server checks against its own logins.
        if (!string.Equals(user, settings.Login, StringComparison.OrdinalIgnoreCase) || password != settings.Password)
        {
            w.Message(true, 18456, 1, 14, $"Login failed for user '{user}'.");
            w.Done(0xFD, TdsWriter.DoneError, 0, 0);
            io.WriteMessage(0x04, w.ToArray());
            return;
        }
        try
        {
            // For master, tempdb and the Distribution.Name database, a missing PostgreSQL database
            // is made at login; SQL Server creates no database when a login names one.
            pg = PgConnections.Open(settings, db, db.Equals("master", StringComparison.OrdinalIgnoreCase) || db.Equals("tempdb", StringComparison.OrdinalIgnoreCase) || db.Equals(Distribution.Name, StringComparison.OrdinalIgnoreCase));
            try { Engine.Prepare(pg); }
            catch (NpgsqlException e) when (e is not PostgresException || ((PostgresException)e).SqlState.StartsWith("57P"))
            {
                // A pooled connection whose database was dropped and made again (tools/services --fresh)
                // has lost its server: the pool's connections to it are dropped and a new one is opened.
                NpgsqlConnection.ClearPool(pg);
                try { pg.Dispose(); } catch { }
                pg = PgConnections.Open(settings, db, false);
                Engine.Prepare(pg);
            }
        }
        catch (PostgresException e) when (e.SqlState == "3D000")
        {
            w.Message(true, 4060, 1, 11, $"Cannot open database \"{db}\" requested by the login. The login failed.");
            w.Message(true, 18456, 1, 14, $"Login failed for user '{user}'.");
            w.Done(0xFD, TdsWriter.DoneError, 0, 0);
            io.WriteMessage(0x04, w.ToArray());
            return;
        }
        database = db;
        engine = new Engine(pg, db) { Log = settings.Verbose ? Log : null };
        Distribution.Ensure(engine, db);
        if (packetSize < 512 || packetSize > 32767) packetSize = 4096;
        w.EnvChange(1, db, "master");
        w.Message(false, 5701, 2, 0, $"Changed database context to '{db}'.");
        w.EnvChangeBytes(7, Wire.Collation, null);
        w.EnvChange(2, "us_english", "");
        w.Message(false, 5703, 1, 0, "Changed language setting to us_english.");
        w.EnvChange(4, packetSize.ToString(), "4096");
        uint ack = tdsVersion >= 0x74000004 ? 0x74000004 : tdsVersion;
        w.LoginAck(ack);
        w.Done(0xFD, 0, 0, 0);
        io.WriteMessage(0x04, w.ToArray());
        io.PacketSize = packetSize;
        Log($"login {user} to {db}, tds {tdsVersion:X8}");
    }

    int SkipHeaders(TdsReader r)
    {
        if (tdsVersion < 0x72000000 || r.B.Length < 4) return 0;
        int total = BitConverter.ToInt32(r.B, 0);
        if (total < 4 || total > r.B.Length) return 0;
        r.P = total;
        return total;
    }

    void SqlBatch(byte[] d)
    {
        var r = new TdsReader(d);
        SkipHeaders(r);
        string sql = Encoding.Unicode.GetString(d, r.P, d.Length - r.P);
        Log("batch: " + sql.Replace("\r", " ").Replace("\n", " "));
        var w = NewWriter();
        bool ok;
        try { ok = TryBulkPrep(sql, w) || engine.RunBatch(sql); }
        catch (Exception e) when (e is not IOException) { engine.ReportError(e); ok = false; }
        w.Done(0xFD, ok ? 0 : TdsWriter.DoneError, 0, 0);
        io.WriteMessage(0x04, w.ToArray());
    }

    void TransactionManager(byte[] d)
    {
        var r = new TdsReader(d);
        SkipHeaders(r);
        int req = r.U16();
        var w = new TdsWriter();
        engine.W = w;
        try
        {
            switch (req)
            {
                case 5: engine.Begin(); break;          // begin
                case 7:                                  // commit (optionally begin a new one)
                {
                    engine.TranCount = Math.Max(engine.TranCount, 1);
                    while (engine.TranCount > 1) engine.Commit();
                    engine.Commit();
                    if (r.P + 2 < d.Length) { r.U8(); if (r.P < d.Length && (r.U8() & 1) != 0) engine.Begin(); }
                    break;
                }
                case 8:                                  // rollback
                {
                    int nameLen = r.U8();
                    string name = r.UStr(nameLen);
                    if (name.Length > 0 && engine.TranCount > 0) { using var c = new NpgsqlCommand("ROLLBACK TO SAVEPOINT " + Translator.Q("u_" + name), pg); c.ExecuteNonQuery(); break; }
                    if (engine.TranCount > 0) engine.Rollback();
                    break;
                }
                case 9:                                  // save
                {
                    int nameLen = r.U8(); string name = r.UStr(nameLen);
                    using var c = new NpgsqlCommand("SAVEPOINT " + Translator.Q("u_" + name), pg); c.ExecuteNonQuery();
                    break;
                }
                // Requests other than begin, commit, rollback and save, such as DTC enlistment,
                // still get a DONE without the error bit, whereas SQL Server carries them out.
                default: break;                          // DTC requests: nothing to do here
            }
            w.Done(0xFD, 0, 0, 0);
        }
        catch (Exception e) when (e is TsqlError or PostgresException)
        {
            engine.ReportError(e);
            w.Done(0xFD, TdsWriter.DoneError, 0, 0);
        }
        io.WriteMessage(0x04, w.ToArray());
    }

    // ---------------- RPC ----------------

    sealed class RpcParam { public string Name; public bool Output; public WireType Type; public object Value; }

    void Rpc(byte[] d)
    {
        var r = new TdsReader(d);
        SkipHeaders(r);
        var w = NewWriter();
        while (!r.Eof)
        {
            string proc; int procId = 0;
            int nameLen = r.U16();
            if (nameLen == 0xFFFF) { procId = r.U16(); proc = procId switch { 10 => "sp_executesql", 11 => "sp_prepare", 12 => "sp_execute", 13 => "sp_prepexec", 15 => "sp_unprepare", _ => "sp_" + procId }; }
            else proc = r.UStr(nameLen);
            r.U16(); // option flags
            var ps = new List<RpcParam>();
            while (!r.Eof && r.B[r.P] != 0x80 && r.B[r.P] != 0xFF && r.B[r.P] != 0xFE)
            {
                var p = new RpcParam { Name = r.BVarChar() };
                byte status = r.U8();
                p.Output = (status & 1) != 0;
                p.Type = r.TypeInfo();
                p.Value = r.Value(p.Type);
                ps.Add(p);
            }
            Log($"rpc {proc}: " + string.Join(", ", ps.Select(p => $"{p.Name}={(p.Value is DBNull ? "NULL" : p.Value)}")));
            RunRpc(proc, ps, w);
            if (!r.Eof) r.U8(); // batch separator
        }
        io.WriteMessage(0x04, w.ToArray());
    }

    void RunRpc(string proc, List<RpcParam> ps, TdsWriter w)
    {
        bool ok = true;
        var outputs = new List<(int ordinal, RpcParam p, object value)>();
        int ret = 0;
        try
        {
            if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                string sql = Conv.ToStr(ps[0].Value);
                var decl = ps.Count > 1 ? Conv.ToStr(ps[1].Value) : "";
                var types = ParseParamDecl(decl);
                var vars = new Dictionary<string, Variable>(StringComparer.OrdinalIgnoreCase);
                for (int i = 2; i < ps.Count; i++)
                {
                    var p = ps[i];
                    types.TryGetValue(p.Name, out var declared);
                    var t = declared ?? p.Type.Sql;
                    vars[p.Name] = new Variable { Type = t, Value = Engine.ToVarValue(p.Value, t), Output = p.Output };
                }
                foreach (var kv in types) if (!vars.ContainsKey(kv.Key)) vars[kv.Key] = new Variable { Type = kv.Value };
                engine.ClearVariables();
                engine.SetParams(vars);
                Log("sql: " + sql.Replace("\r", " ").Replace("\n", " "));
                ok = engine.RunBatch(sql);
                for (int i = 2; i < ps.Count; i++) if (ps[i].Output) outputs.Add((i, ps[i], vars[ps[i].Name].Value));
                engine.ClearVariables();
            }
            else if (proc.Equals("sp_prepexec", StringComparison.OrdinalIgnoreCase) || proc.Equals("sp_prepare", StringComparison.OrdinalIgnoreCase))
            {
                // sp_prepare and sp_prepexec fail with error 50000 here, whereas SQL Server
                // prepares the statement and returns a handle; sp_execute and sp_unprepare are not
                // caught by this branch and go to CallProc like any other procedure name.
                throw new TsqlError(50000, "Prepared statements are not handled by this stand-in.");
            }
            else
            {
                var args = ps.Select(p => (p.Name == "" ? null : p.Name, p.Value, p.Type.Sql, p.Output)).ToList();
                ret = engine.CallProc(proc, args, out var outs);
                for (int i = 0; i < ps.Count; i++)
                    if (ps[i].Output) outputs.Add((i, ps[i], outs.TryGetValue(ps[i].Name, out var v) ? v : DBNull.Value));
            }
        }
        catch (Exception e) when (e is not IOException)
        {
            if (!(e is TsqlError or PostgresException or NpgsqlException or FormatException or InvalidCastException or OverflowException)) Log("internal error: " + e);
            engine.ReportError(e);
            ok = false;
        }
        w.U8(0x79); w.I32(ret);
        foreach (var (ordinal, p, value) in outputs)
        {
            w.U8(0xAC); w.U16(ordinal); w.BVarChar(p.Name); w.U8(0x01); w.U32(0); w.U16(0x09);
            var t = p.Type.Sql;
            w.TypeInfo(t);
            w.Value(t, value);
        }
        w.Done(0xFE, ok ? 0 : TdsWriter.DoneError, 0, 0);
    }

    public static Dictionary<string, SqlType> ParseParamDecl(string decl)
    {
        var res = new Dictionary<string, SqlType>(StringComparer.OrdinalIgnoreCase);
        if (string.IsNullOrWhiteSpace(decl)) return res;
        // @a int,@b nvarchar(50),@c decimal(18,2) output
        foreach (System.Text.RegularExpressions.Match m in System.Text.RegularExpressions.Regex.Matches(decl,
            @"(@[\w@#$]+)\s+([a-zA-Z_]+(?:\s*\(\s*(?:max|\d+)\s*(?:,\s*\d+\s*)?\))?)(\s+(?:out|output))?", System.Text.RegularExpressions.RegexOptions.IgnoreCase))
            res[m.Groups[1].Value] = Translator.ParseTypeText(m.Groups[2].Value);
        return res;
    }

    // ---------------- bulk copy ----------------

    string bulkTable; List<(string name, SqlType type)> bulkCols;

    /// <summary>The metadata query SqlBulkCopy sends first, and its "insert bulk" statement.</summary>
    bool TryBulkPrep(string sql, TdsWriter w)
    {
        var m = System.Text.RegularExpressions.Regex.Match(sql, @"^\s*insert\s+bulk\s+(\S+)\s*\((.*)\)", System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
        if (m.Success)
        {
            bulkTable = Translator.ObjNameKey(m.Groups[1].Value);
            bulkCols = new();
            foreach (System.Text.RegularExpressions.Match c in System.Text.RegularExpressions.Regex.Matches(m.Groups[2].Value, @"\[((?:[^\]]|\]\])+)\]\s+([\w]+(?:\(\s*(?:max|\d+)\s*(?:,\s*\d+)?\))?)"))
                bulkCols.Add((c.Groups[1].Value.Replace("]]", "]"), Translator.ParseTypeText(c.Groups[2].Value)));
            w.Done(0xFD, TdsWriter.DoneMore, 0, 0);
            return true;
        }
        var m2 = System.Text.RegularExpressions.Regex.Match(sql, @"select\s+@@trancount;\s*SET\s+FMTONLY\s+ON\s+select\s+\*\s+from\s+(.+?)\s+SET\s+FMTONLY\s+OFF", System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
        if (!m2.Success) return false;
        string key = Translator.ObjNameKey(m2.Groups[1].Value);
        var tab = engine.Lookup(key) ?? throw new TsqlError(208, $"Invalid object name '{m2.Groups[1].Value}'.");
        var one = new List<ResultColumn> { new() { Name = "", Type = SqlType.Int } };
        w.ColMetadata(one); w.Row(one, new object[] { engine.TranCount }); w.Done(0xFD, TdsWriter.DoneMore | TdsWriter.DoneCount, 0xC1, 1);
        var cols = tab.Columns.Select(c => new ResultColumn { Name = c.Name, Type = c.Type ?? SqlType.NVarChar(), Identity = c.Identity }).ToList();
        w.ColMetadata(cols); w.Done(0xFD, TdsWriter.DoneMore, 0xC1, 0);
        if (sql.IndexOf("sp_tablecollations", StringComparison.OrdinalIgnoreCase) >= 0)
        {
            var cc = new List<ResultColumn>
            {
                new() { Name = "colid", Type = SqlType.Int }, new() { Name = "name", Type = new SqlType("nvarchar", 128) },
                new() { Name = "tds_collation", Type = new SqlType("varbinary", 5) }, new() { Name = "collation", Type = new SqlType("nvarchar", 128) },
            };
            w.ColMetadata(cc);
            int i = 1;
            foreach (var c in tab.Columns)
            {
                // Every string column, and every column whose type is unknown, reports
                // SQL_Latin1_General_CP1_CI_AS with Wire.Collation, whereas SQL Server reports
                // each column's own collation.
                bool s = c.Type?.IsString ?? true;
                w.Row(cc, new object[] { i++, c.Name, s ? Wire.Collation : null, s ? "SQL_Latin1_General_CP1_CI_AS" : null });
            }
            w.Done(0xFF, TdsWriter.DoneMore | TdsWriter.DoneCount, 0xC1, tab.Columns.Count);
            w.U8(0x79); w.I32(0);
            w.Done(0xFE, TdsWriter.DoneMore, 0xE0, 0);
        }
        return true;
    }

    void BulkLoad(byte[] d)
    {
        var r = new TdsReader(d);
        var w = new TdsWriter();
        engine.W = w;
        long count = 0;
        try
        {
            var meta = new List<(string name, WireType t)>();
            while (!r.Eof)
            {
                byte tok = r.U8();
                if (tok == 0x81)
                {
                    int n = r.U16();
                    for (int i = 0; i < n; i++)
                    {
                        r.U32(); r.U16();
                        var t = r.TypeInfo();
                        if (t.Token is 0x23 or 0x63 or 0x22) { int parts = r.U8(); for (int k = 0; k < parts; k++) r.USVarChar(); }
                        meta.Add((r.BVarChar(), t));
                    }
                }
                else if (tok == 0xD1)
                {
                    // Each row is written with its own parameterized INSERT as soon as it is read,
                    // rather than in one bulk operation as SQL Server does.
                    var vals = meta.Select(m => r.Value(m.t, true)).ToArray();
                    var names = meta.Select(m => m.name).ToList();
                    var sql = $"INSERT INTO {Translator.Q(bulkTable)} ({string.Join(", ", names.Select(Translator.Q))}) VALUES ({string.Join(", ", names.Select((_, i) => "$" + (i + 1)))})";
                    using var cmd = new NpgsqlCommand(sql, pg);
                    var tab = engine.Lookup(bulkTable);
                    for (int i = 0; i < vals.Length; i++)
                    {
                        var ct = tab?.Find(names[i])?.Type ?? meta[i].t.Sql;
                        cmd.Parameters.Add(Engine.ToPgParam(ct, Engine.ToVarValue(vals[i], ct)));
                    }
                    cmd.ExecuteNonQuery();
                    count++;
                }
                else if (tok == 0xFD) { r.P += 12; }
                else break;
            }
            w.Done(0xFD, TdsWriter.DoneCount, 0xC3, count);
        }
        catch (Exception e) when (e is not IOException)
        {
            engine.ReportError(e);
            w.Done(0xFD, TdsWriter.DoneError, 0, 0);
        }
        io.WriteMessage(0x04, w.ToArray());
    }
}
