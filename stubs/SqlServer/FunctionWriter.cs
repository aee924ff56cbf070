// Stand-in for SQL Server (for the program's tests and start): user functions of the schema
// written out as PostgreSQL functions (scalar ones in PL/pgSQL, inline table functions in SQL),
// so that queries can call them.
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using Npgsql;

namespace SqlServerStandIn;

public sealed class FunctionWriter : ITranslatorHost
{
    readonly Engine engine; readonly string database; readonly string text;
    readonly Dictionary<string, SqlType> vars = new(StringComparer.OrdinalIgnoreCase);
    public FunctionWriter(Engine e, string db, string text) { engine = e; database = db; this.text = text; }

    public CatTable Lookup(string name) => engine.Lookup(name);
    public SqlType VarType(string name) => vars.TryGetValue(name, out var t) ? t : null;

    Translator T() => new Translator(this) { Database = database, Text = text, PlVars = true };

    public IEnumerable<string> Write(FunctionStatementBody fb, string key, List<string> after)
    {
        var pars = new List<string>();
        foreach (var p in fb.Parameters)
        {
            var t = Translator.TypeOf(p.DataType);
            vars[p.VariableName.Value] = t;
            pars.Add(Translator.Q(p.VariableName.Value) + " " + PgParamType(t));
        }
        string head = $"CREATE FUNCTION {Translator.Q(key)}({string.Join(", ", pars)})";
        var list = new List<string> { $"DROP FUNCTION IF EXISTS {Translator.Q(key)} CASCADE" };
        switch (fb.ReturnType)
        {
            case ScalarFunctionReturnType sr:
            {
                var rt = Translator.TypeOf(sr.DataType);
                var decls = new StringBuilder();
                Collect(fb.StatementList.Statements, decls);
                var body = new StringBuilder();
                foreach (var st in fb.StatementList.Statements) Stmt(st, body, "  ");
                list.Add($"{head} RETURNS {PgParamType(rt)} LANGUAGE plpgsql AS $fn$\nDECLARE\n{decls}BEGIN\n{body}  RETURN NULL;\nEND $fn$");
                after.Add(ColRow(key, "", rt, 0));
                break;
            }
            case SelectFunctionReturnType sel:
            {
                var tr = T();
                var q = tr.Query(sel.SelectStatement.QueryExpression, new Scope(null), true);
                var with = sel.SelectStatement.WithCtesAndXmlNamespaces;
                var cols = q.Cols ?? throw new TsqlError(102, "Table function whose columns are not known: " + key);
                var pgTypes = Probe(q.Sql, fb, cols);
                var outCols = cols.Select((c, i) => (name: string.IsNullOrEmpty(c.Name) ? "_c" + i : c.Name, type: pgTypes[i])).ToList();
                string sel2 = "SELECT " + string.Join(", ", outCols.Select((c, i) => $"_f.{Alias(cols[i], i)}::{c.type}")) + " FROM (" + q.Sql + ") AS _f";
                list.Add($"{head} RETURNS TABLE ({string.Join(", ", outCols.Select(c => Translator.Q(c.name) + " " + c.type))}) LANGUAGE sql STABLE AS $fn$ {sel2} $fn$");
                for (int i = 0; i < cols.Count; i++) after.Add(ColRow(key, outCols[i].name, cols[i].Type ?? Catalog.TypeOfPg(pgTypes[i]), i + 1));
                break;
            }
            default:
                throw new TsqlError(102, "Multi-statement table functions are not handled: " + key);
        }
        return list;
    }

    static string Alias(CatColumn c, int i) => string.IsNullOrEmpty(c.Name) ? "\"_c" + i + "\"" : Translator.Q(c.Name);

    static string ColRow(string key, string col, SqlType t, int ord) =>
        $"INSERT INTO _tsql_columns (tbl, col, spelled, sqltype, ident, ord) VALUES ({Translator.Lit(key)}, {Translator.Lit(col.ToLowerInvariant())}, {Translator.Lit(col)}, {Translator.Lit(t.ToString())}, false, {ord}) " +
        "ON CONFLICT (tbl, col) DO UPDATE SET spelled = EXCLUDED.spelled, sqltype = EXCLUDED.sqltype, ord = EXCLUDED.ord";

    static string PgParamType(SqlType t) => t.PgType switch
    {
        "timestamp(3)" => "timestamp",
        var s when s.StartsWith("varchar(") || s.StartsWith("char(") => "text",
        var s when s.StartsWith("numeric(") => "numeric",
        var s => s
    };

    /// <summary>The PostgreSQL types of a query's columns, asked of PostgreSQL with the parameters as typed NULLs.</summary>
    List<string> Probe(string sql, FunctionStatementBody fb, List<CatColumn> cols)
    {
        var res = new List<string>();
        string probe = sql;
        foreach (var p in fb.Parameters)
            probe = probe.Replace(Translator.Q(p.VariableName.Value), "NULL::" + PgParamType(Translator.TypeOf(p.DataType)));
        try
        {
            using var c = new NpgsqlCommand("SELECT * FROM (" + probe + ") AS _p LIMIT 0", engine.Pg);
            using var r = c.ExecuteReader();
            for (int i = 0; i < r.FieldCount; i++)
            {
                var known = i < cols.Count ? cols[i].Type : null;
                res.Add(known != null ? PgParamType(known) : r.GetDataTypeName(i) switch { "character varying" => "text", "unknown" => "text", var x => x });
            }
        }
        catch (PostgresException)
        {
            foreach (var c in cols) res.Add(c.Type != null ? PgParamType(c.Type) : "text");
        }
        return res;
    }

    void Collect(IList<TSqlStatement> sts, StringBuilder decls)
    {
        foreach (var st in sts)
            switch (st)
            {
                case DeclareVariableStatement d:
                    foreach (var el in d.Declarations)
                    {
                        var t = Translator.TypeOf(el.DataType);
                        vars[el.VariableName.Value] = t;
                        decls.Append($"  {Translator.Q(el.VariableName.Value)} {PgParamType(t)};\n");
                    }
                    break;
                case BeginEndBlockStatement b: Collect(b.StatementList.Statements, decls); break;
                case IfStatement i:
                    Collect(new[] { i.ThenStatement }, decls);
                    if (i.ElseStatement != null) Collect(new[] { i.ElseStatement }, decls);
                    break;
                case WhileStatement w: Collect(new[] { w.Statement }, decls); break;
            }
    }

    void Stmt(TSqlStatement st, StringBuilder b, string ind)
    {
        switch (st)
        {
            case DeclareVariableStatement d:
                foreach (var el in d.Declarations)
                    if (el.Value != null) b.Append($"{ind}{Translator.Q(el.VariableName.Value)} := {Val(el.Value, vars[el.VariableName.Value])};\n");
                return;
            case SetVariableStatement sv:
            {
                var t = vars[sv.Variable.Name];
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
                b.Append($"{ind}{Translator.Q(sv.Variable.Name)} := {Val(e, t)};\n");
                return;
            }
            case SelectStatement s when s.QueryExpression is QuerySpecification qs && qs.SelectElements.All(x => x is SelectSetVariable):
            {
                var tr = T();
                var q = tr.Query(s.QueryExpression, new Scope(null), true);
                var names = qs.SelectElements.Cast<SelectSetVariable>().Select(x => Translator.Q(x.Variable.Name)).ToList();
                b.Append($"{ind}SELECT {string.Join(", ", names.Select((_, i) => "_q.\"_c" + i + "\""))} INTO {string.Join(", ", names)} FROM ({q.Sql}) AS _q;\n");
                return;
            }
            case IfStatement i:
                b.Append($"{ind}IF {Cond(i.Predicate)} THEN\n");
                Stmt(i.ThenStatement, b, ind + "  ");
                if (i.ElseStatement != null) { b.Append($"{ind}ELSE\n"); Stmt(i.ElseStatement, b, ind + "  "); }
                b.Append($"{ind}END IF;\n");
                return;
            case WhileStatement w:
                b.Append($"{ind}WHILE {Cond(w.Predicate)} LOOP\n");
                Stmt(w.Statement, b, ind + "  ");
                b.Append($"{ind}END LOOP;\n");
                return;
            case BeginEndBlockStatement be:
                foreach (var s in be.StatementList.Statements) Stmt(s, b, ind);
                return;
            case BreakStatement: b.Append($"{ind}EXIT;\n"); return;
            case ContinueStatement: b.Append($"{ind}CONTINUE;\n"); return;
            case ReturnStatement r:
                b.Append(r.Expression != null ? $"{ind}RETURN {T().E(r.Expression, new Scope(null)).Sql};\n" : $"{ind}RETURN NULL;\n");
                return;
            case PredicateSetStatement: return;
        }
        var c = T().Statement(st);
        b.Append(ind + c.Sql + ";\n");
    }

    string Cond(BooleanExpression p) => T().B(p, new Scope(null));

    string Val(ScalarExpression e, SqlType t)
    {
        var tr = T();
        var x = tr.E(e, new Scope(null));
        return "(" + tr.Cast(x, t) + ")";
    }
}
