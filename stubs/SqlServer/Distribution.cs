// Stand-in for SQL Server (for the program's tests and start): the replication distributor's
// database, distribution, which the replication report (frmReplicationReport) reads: the merge
// agents and their sessions. No replication runs here (the merge agent is a plain stand-in that
// changes no data), so the database is made on first use with these two tables, empty.
namespace SqlServerStandIn;

public static class Distribution
{
    public const string Name = "distribution";

    static readonly string[] Batches =
    {
        "IF OBJECT_ID('MSmerge_agents') IS NULL CREATE TABLE MSmerge_agents (id int IDENTITY(1,1) NOT NULL PRIMARY KEY, name nvarchar(100) NULL, " +
        "publisher_db nvarchar(128) NULL, publication nvarchar(128) NULL, subscriber_name nvarchar(128) NULL, subscriber_db nvarchar(128) NULL)",
        "IF OBJECT_ID('MSmerge_sessions') IS NULL CREATE TABLE MSmerge_sessions (session_id int IDENTITY(1,1) NOT NULL PRIMARY KEY, agent_id int NOT NULL, " +
        "start_time datetime NULL, end_time datetime NULL, duration int NULL, delivery_time int NULL, delivery_rate decimal(12,2) NULL, " +
        "upload_inserts int NULL, upload_updates int NULL, upload_deletes int NULL, upload_conflicts int NULL, " +
        "download_inserts int NULL, download_updates int NULL, download_deletes int NULL, download_conflicts int NULL)",
    };

    /// <summary>Makes the two tables when the session's database is distribution.</summary>
    public static void Ensure(Engine engine, string database)
    {
        if (!database.Equals(Name, StringComparison.OrdinalIgnoreCase)) return;
        var w = engine.W;
        foreach (var sql in Batches) { engine.W = new TdsWriter(); engine.RunBatch(sql); }
        engine.W = w;
    }
}
