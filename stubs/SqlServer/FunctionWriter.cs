// Stand-in for SQL Server (for the program's tests and start): user functions of the schema
// written out as PostgreSQL functions (PL/pgSQL), so that queries can call them.
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public sealed class FunctionWriter
{
    readonly Engine engine; readonly string database; readonly string text;
    public FunctionWriter(Engine e, string db, string text) { engine = e; database = db; this.text = text; }

    public IEnumerable<string> Write(FunctionStatementBody fb, string key)
    {
        yield break;
    }
}
