// Stand-in for SQL Server (for the program's tests and start): listens for the program's
// SqlClient connections and hands every statement on to PostgreSQL; with --script it runs a
// T-SQL file of GO batches against a database (made when missing).
using System.Net;
using System.Net.Sockets;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

public static class Program
{
    public static int Main(string[] args)
    {
        AppContext.SetSwitch("Npgsql.EnableSqlRewriting", false);
        var s = new Settings();
        string script = null, database = "Zenbevel";
        for (int i = 0; i < args.Length; i++)
        {
            string a = args[i];
            string Next() => i + 1 < args.Length ? args[++i] : throw new ArgumentException("value missing after " + a);
            switch (a)
            {
                case "--port": s.Port = int.Parse(Next()); break;
                case "--login": s.Login = Next(); break;
                case "--password": s.Password = Next(); break;
                case "--pg": s.Pg = Next(); break;
                case "--script": script = Next(); break;
                case "--database": database = Next(); break;
                case "--verbose": case "-v": s.Verbose = true; break;
                default: Console.Error.WriteLine("unknown option " + a); return 2;
            }
        }
        if (script != null) return RunScript(s, script, database);
        var listener = new TcpListener(IPAddress.Loopback, s.Port);
        listener.Start(200);
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{s.Port} (PostgreSQL: {s.Pg})");
        while (true)
        {
            var c = listener.AcceptTcpClient();
            var session = new Session(c, s);
            new Thread(session.Run) { IsBackground = true }.Start();
        }
    }

    /// <summary>Runs the GO batches of a file; prints each failing batch's error with its line.</summary>
    static int RunScript(Settings s, string file, string database)
    {
        var text = File.ReadAllText(file);
        using var pg = PgConnections.Open(s, database, true);
        Engine.Prepare(pg);
        int errors = 0, batchLine = 1, batches = 0;
        var engine = new Engine(pg, database) { ScriptMode = true };
        engine.Log = m => { if (m.StartsWith("error")) Console.Error.WriteLine($"{file}:{batchLine}: {m}"); else if (s.Verbose) Console.Error.WriteLine(m); };
        var lines = text.Replace("\r\n", "\n").Split('\n');
        var cur = new System.Text.StringBuilder();
        int start = 1;
        void Flush()
        {
            var sql = cur.ToString();
            cur.Clear();
            if (string.IsNullOrWhiteSpace(sql)) return;
            batchLine = start;
            engine.W = new TdsWriter();
            batches++;
            if (!engine.RunBatch(sql, start - 1)) errors++;
        }
        for (int i = 0; i < lines.Length; i++)
        {
            // A repeat count after GO is matched but never used, so each batch runs once, whereas
            // sqlcmd runs a batch followed by GO n that many times.
            var m = Regex.Match(lines[i], @"^\s*GO(?:\s+(\d+))?\s*(--.*)?$", RegexOptions.IgnoreCase);
            if (m.Success) { Flush(); start = i + 2; continue; }
            cur.Append(lines[i]).Append('\n');
        }
        Flush();
        Console.WriteLine($"{file}: {batches} batches, {errors} failed");
        return errors == 0 ? 0 : 1;
    }
}
