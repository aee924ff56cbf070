// Stand-in for SQL Server (for the program's tests and start): T-SQL statements, parsed with
// ScriptDom, written out as PostgreSQL with SQL Server's names, types and implicit conversions.
using System.Globalization;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public sealed class TsqlError : Exception
{
    public int Number; public byte Class;
    public TsqlError(int number, string msg, byte cls = 16) : base(msg) { Number = number; Class = cls; }
}

/// <summary>A translated expression: its PostgreSQL text and SQL Server type (null = unknown).</summary>
public sealed class Ex
{
    public string Sql; public SqlType Type; public bool IsNull; public string StrLit; public string Name;
    public Ex(string sql, SqlType type = null) { Sql = sql; Type = type; }
    public override string ToString() => Sql;
}

public sealed class Src
{
    public string Alias; public List<CatColumn> Cols; public bool Known => Cols != null; public string PgAlias;
}

public sealed class Scope
{
    public readonly List<Src> Sources = new(); public Scope Parent;
    public Scope(Scope parent) { Parent = parent; }
}

/// <summary>A query's output columns and text.</summary>
public sealed class QueryOut
{
    public string Sql; public List<CatColumn> Cols; // Cols null when not known (SELECT * from an unknown source)
    public List<(string var, Ex ex)> Assign;          // SELECT @v = expr
}

/// <summary>One PostgreSQL command made from one T-SQL statement.</summary>
public sealed class PgCmd
{
    public string Sql;
    public List<string> Params = new();  // T-SQL variable names for $1, $2, ...
    public List<CatColumn> Cols;         // result columns as SQL Server gives them
    public List<string> AssignVars;      // SELECT @a = ..., @b = ...: variables taking the last row
    public int CurCmd = 0xC1;            // DONE curcmd: 0xC1 select, 0xC3 insert, 0xC4 delete, 0xC5 update
    public bool IsDdl;
    public string IdentityTable;         // insert that names the identity column: sequence moves past it
    public List<string> After = new();   // follow-up commands (catalog side table rows)
    public List<string> Before = new();  // commands run first (drop before re-create)
    public QuirkyUpdate Quirky;          // UPDATE ... SET @v = ..., col = @v: run row by row

}

/// <summary>An UPDATE that assigns variables row by row (running totals), in the table's row order.</summary>
public sealed class QuirkyUpdate
{
    public string Rel, Where;
    public List<(string var, string col, string sql, SqlType type)> Steps = new();
}

public interface ITranslatorHost
{
    CatTable Lookup(string name);         // tables, views, temp tables, functions
    SqlType VarType(string name);         // declared T-SQL variable (with @), null if none
    string OtherDatabaseTable(string database, string table, out CatTable tab); // [Db].dbo.Table of another database, null for this one
}

public sealed partial class Translator
{
    readonly ITranslatorHost host;
    PgCmd cmd;
    public Translator(ITranslatorHost host) { this.host = host; }

    // SQL Server compares names without trailing blanks ([Avg_Cost_Price ] is Avg_Cost_Price)
    public static string Q(string name) => "\"" + name.TrimEnd().ToLowerInvariant().Replace("\"", "\"\"") + "\"";
    public static string ObjKey0(string name) => name.ToLowerInvariant();
    public static string Lit(string s) => "'" + s.Replace("'", "''") + "'";

    // ---------------- names ----------------

    /// <summary>The PostgreSQL relation for a T-SQL object name (drops dbo., maps system views).</summary>
    public static string RelName(SchemaObjectName n) => Q(ObjKey(n));

    public static string ObjKey(SchemaObjectName n)
    {
        string b = n.BaseIdentifier.Value;
        string sch = n.SchemaIdentifier?.Value?.ToLowerInvariant();
        if (sch == "sys" || sch == "information_schema") return sch + "." + b.ToLowerInvariant();
        return b.ToLowerInvariant();
    }

    CatTable LookupTable(SchemaObjectName n) => host.Lookup(ObjKey(n));

    // ---------------- types ----------------

    public static SqlType TypeOf(DataTypeReference d)
    {
        if (d is SqlDataTypeReference s)
        {
            string name = s.SqlDataTypeOption.ToString().ToLowerInvariant();
            int a = -1, b = -1;
            if (s.Parameters.Count > 0) a = s.Parameters[0] is MaxLiteral ? -1 : int.Parse(s.Parameters[0].Value);
            if (s.Parameters.Count > 1) b = int.Parse(s.Parameters[1].Value);
            if (name is "nvarchar" or "varchar" or "nchar" or "char" or "varbinary" or "binary")
                return SqlType.Parse(name, s.Parameters.Count == 0 ? 0 : a);
            if (name is "decimal" or "numeric") return SqlType.Parse(name, -1, a, b);
            if (name == "float" && a > 0 && a <= 24) return new SqlType("real");
            return SqlType.Parse(name);
        }
        if (d is UserDataTypeReference u)
        {
            var n = u.Name.BaseIdentifier.Value.ToLowerInvariant();
            if (n == "sysname") return new SqlType("nvarchar", 128);
            return SqlType.Parse(n);
        }
        // The xml type is treated as ntext here, so xml values behave as plain Unicode text. In
        // SQL Server, xml is a distinct type of its own.
        if (d is XmlDataTypeReference) return new SqlType("ntext");
        throw new TsqlError(2715, "Column, parameter, or variable: cannot find data type " + d.GetType().Name);
    }

    public static SqlType ParseTypeText(string t)
    {
        var m = System.Text.RegularExpressions.Regex.Match(t.Trim().ToLowerInvariant(), @"^([a-z_0-9 ]+?)\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+)\s*)?\))?$");
        if (!m.Success) return SqlType.NVarChar();
        string n = m.Groups[1].Value;
        int a = -1, b = -1;
        if (m.Groups[2].Success) a = m.Groups[2].Value == "max" ? -1 : int.Parse(m.Groups[2].Value);
        if (m.Groups[3].Success) b = int.Parse(m.Groups[3].Value);
        if (n is "decimal" or "numeric") return SqlType.Parse(n, -1, a, b);
        if (n is "nvarchar" or "varchar" or "nchar" or "char" or "varbinary" or "binary") return SqlType.Parse(n, m.Groups[2].Success ? a : 0);
        return SqlType.Parse(n);
    }

    static readonly string[] Precedence = { "datetimeoffset", "datetime2", "datetime", "smalldatetime", "date", "time", "float", "real", "decimal", "numeric", "money", "smallmoney",
        "bigint", "int", "smallint", "tinyint", "bit", "ntext", "text", "image", "uniqueidentifier", "nvarchar", "nchar", "varchar", "char", "varbinary", "binary" };
    static int Prec(SqlType t) { int i = Array.IndexOf(Precedence, t.Name); return i < 0 ? 100 : i; }

    /// <summary>The type SQL Server gives to a mix (CASE, UNION, COALESCE): the highest precedence.</summary>
    public static SqlType Unify(IEnumerable<SqlType> types)
    {
        SqlType best = null;
        foreach (var t in types)
        {
            if (t == null) continue;
            if (best == null || Prec(t) < Prec(best)) best = t.Clone();
            else if (best.IsString && t.IsString && best.Length >= 0 && (t.Length < 0 || t.Length > best.Length)) best = best.Clone().With(l: t.Length);
            else if (best.Name is "decimal" or "numeric" && t.Name is "decimal" or "numeric")
            {
                int s = Math.Max(best.Scale, t.Scale), ip = Math.Max(best.Precision - best.Scale, t.Precision - t.Scale);
                // When the combined digits pass 38, this code cuts the precision to 38 and keeps
                // the scale. For example, decimal(30,10) with decimal(36,2) gives scale 10 and 34
                // integer digits (44 in all), which becomes decimal(38,10) and holds only 28
                // integer digits. SQL Server instead lowers the scale to keep the integer part.
                best = SqlType.Decimal(Math.Min(38, ip + s), s);
            }
        }
        return best;
    }

    // ---------------- coercion ----------------

    /// <summary>Converts an expression to a type the way SQL Server does implicitly.</summary>
    public string Coerce(Ex e, SqlType target, int style = -1)
    {
        if (target == null || e.IsNull) return e.Sql;
        var from = e.Type;
        if (e.StrLit != null && !target.IsString) return LitTo(e.StrLit, target, style) ?? e.Sql;
        if (from == null) return e.Sql;
        if (target.IsString)
        {
            if (from.IsString) return e.Sql;
            if (from.IsDate) return $"tsql_datestr({e.Sql}, {(style < 0 ? 0 : style)})";
            if (from.Name == "uniqueidentifier") return $"upper(({e.Sql})::text)";
            if (from.Name is "money" or "smallmoney") return $"round({e.Sql}, 2)::text";
            return $"({e.Sql})::text";
        }
        if (from.IsString)
        {
            if (target.Name == "bit") return $"tsql_bit({e.Sql})";
            if (target.IsDate) return style >= 0 ? $"tsql_date({e.Sql}, {style})" : $"tsql_date({e.Sql})";
            if (target.IsNumeric) return $"tsql_num({e.Sql})::{target.PgType}";
            if (target.Name == "uniqueidentifier") return $"({e.Sql})::uuid";
            return e.Sql;
        }
        // Any numeric value going to any date type is sent through tsql_date here, including date,
        // time and datetime2. SQL Server converts numbers only to datetime and smalldatetime, and
        // gives an error for the other date types.
        if (target.IsDate && from.IsNumeric) return $"tsql_date(({e.Sql})::numeric)";
        if (target.Name == "bit" && from.IsNumeric && from.Name != "bit") return $"tsql_bit(({e.Sql})::numeric)";
        return e.Sql;
    }

    /// <summary>A string literal converted at translation time.</summary>
    static string LitTo(string s, SqlType t, int style = -1)
    {
        var v = s.Trim();
        if (t.Name == "bit")
        {
            if (v.Equals("true", StringComparison.OrdinalIgnoreCase)) return "1";
            if (v.Equals("false", StringComparison.OrdinalIgnoreCase) || v == "") return "0";
            if (decimal.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, out var d)) return d != 0 ? "1" : "0";
            return null;
        }
        if (t.IsNumeric)
        {
            // An empty or blank string becomes 0 for every numeric target here, decimal and
            // numeric included. SQL Server turns '' into 0 for the integer types but raises a
            // conversion error for decimal and numeric.
            if (v == "") return "0";
            if (decimal.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, out var d))
                return t.IsInteger && d != decimal.Truncate(d) ? null : d.ToString(CultureInfo.InvariantCulture);
            return null;
        }
        if (t.IsDate)
        {
            var d = style >= 0 ? TsqlDates.Parse(v, style) : TsqlDates.Parse(v);
            if (d == null) return null;
            if (t.Name == "date") return "'" + d.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) + "'::date";
            return "'" + d.Value.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) + "'::timestamp";
        }
        if (t.Name == "uniqueidentifier") return Lit(v) + "::uuid";
        return null;
    }

    /// <summary>Both sides of a comparison brought to one type, as SQL Server's precedence says.</summary>
    (string, string) Compare(Ex a, Ex b)
    {
        if (a.Type != null && b.Type != null)
        {
            // a string column read as a number for the comparison: rows that don't read as one don't match
            if (a.Type.IsString && !b.Type.IsString) return (Coerce(a, b.Type).Replace("tsql_num(", "tsql_num_try("), b.Sql);
            if (b.Type.IsString && !a.Type.IsString) return (a.Sql, Coerce(b, a.Type).Replace("tsql_num(", "tsql_num_try("));
            if (a.Type.IsDate && b.Type.IsNumeric) return (a.Sql, Coerce(b, a.Type));
            if (b.Type.IsDate && a.Type.IsNumeric) return (Coerce(a, b.Type), b.Sql);
        }
        else if (a.Type == null && b.StrLit != null && b.StrLit.Trim() == "" && a.StrLit == null) return (a.Sql, b.Sql);
        return (a.Sql, b.Sql);
    }

    // ---------------- statements ----------------

    public PgCmd Statement(TSqlStatement st)
    {
        cmd = new PgCmd();
        switch (st)
        {
            case SelectStatement s: SelectStmt(s); break;
            case InsertStatement s: InsertStmt(s.InsertSpecification, s.WithCtesAndXmlNamespaces); break;
            case UpdateStatement s: UpdateStmt(s.UpdateSpecification, s.WithCtesAndXmlNamespaces); break;
            case DeleteStatement s: DeleteStmt(s.DeleteSpecification, s.WithCtesAndXmlNamespaces); break;
            case TruncateTableStatement s: cmd.Sql = "TRUNCATE TABLE " + RelName(s.TableName) + " RESTART IDENTITY"; cmd.CurCmd = 0; break;
            default: Ddl(st); break;
        }
        return cmd;
    }

    /// <summary>Translates a scalar expression alone (for SET, IF, WHILE, RETURN).</summary>
    public PgCmd Scalar(ScalarExpression e, SqlType target = null)
    {
        cmd = new PgCmd();
        var x = E(e, new Scope(null));
        cmd.Sql = "SELECT " + (target != null ? Cast(x, target) : x.Sql);
        cmd.Cols = new() { new CatColumn { Name = "", Type = target ?? x.Type } };
        return cmd;
    }

    public PgCmd Condition(BooleanExpression b)
    {
        cmd = new PgCmd();
        cmd.Sql = "SELECT CASE WHEN " + B(b, new Scope(null)) + " THEN 1 ELSE 0 END";
        return cmd;
    }

    string With(WithCtesAndXmlNamespaces w, Scope s)
    {
        if (w == null || w.CommonTableExpressions.Count == 0) return "";
        var parts = new List<string>();
        foreach (var c in w.CommonTableExpressions)
        {
            var q = Query(c.QueryExpression, s, true);
            string name = c.ExpressionName.Value;
            var cols = q.Cols;
            if (c.Columns.Count > 0 && cols != null)
                cols = cols.Select((cc, i) => new CatColumn { Name = i < c.Columns.Count ? c.Columns[i].Value : cc.Name, Type = cc.Type }).ToList();
            ctes[name.ToLowerInvariant()] = cols;
            parts.Add(Q(name) + (c.Columns.Count > 0 ? "(" + string.Join(", ", c.Columns.Select(x => Q(x.Value))) + ")" : "") + " AS (" + q.Sql + ")");
        }
        return "WITH " + string.Join(", ", parts) + " ";
    }
    readonly Dictionary<string, List<CatColumn>> ctes = new();

    void SelectStmt(SelectStatement s)
    {
        var scope = new Scope(null);
        string with = With(s.WithCtesAndXmlNamespaces, scope);
        var q = Query(s.QueryExpression, scope, false);
        if (s.Into != null)
        {
            bool temp = s.Into.BaseIdentifier.Value.StartsWith("#");
            cmd.Sql = "CREATE " + (temp ? "TEMP " : "") + "TABLE " + RelName(s.Into) + " AS " + with + q.Sql;
            cmd.CurCmd = 0xC3;
            cmd.IsDdl = true;
            if (q.Cols != null) RecordColumns(ObjKey(s.Into), q.Cols, temp);
            return;
        }
        cmd.Sql = with + q.Sql;
        cmd.Cols = q.Cols;
        if (q.Assign != null) cmd.AssignVars = q.Assign.Select(a => a.var).ToList();
    }

    // ---------------- queries ----------------

    public QueryOut Query(QueryExpression qe, Scope outer, bool inner)
    {
        switch (qe)
        {
            case QuerySpecification qs: return Spec(qs, outer, inner);
            case QueryParenthesisExpression p:
            {
                var q = Query(p.QueryExpression, outer, inner);
                var r = new QueryOut { Sql = "(" + q.Sql + ")", Cols = q.Cols, Assign = q.Assign };
                r.Sql += OrderOffset(p.OrderByClause, p.OffsetClause, new Scope(outer), q.Cols);
                return r;
            }
            case BinaryQueryExpression b:
            {
                var l = Query(b.FirstQueryExpression, outer, true);
                var rr = Query(b.SecondQueryExpression, outer, true);
                string op = b.BinaryQueryExpressionType switch
                {
                    BinaryQueryExpressionType.Union => "UNION",
                    BinaryQueryExpressionType.Except => "EXCEPT",
                    _ => "INTERSECT"
                } + (b.All ? " ALL" : "");
                List<CatColumn> cols = null;
                string ls = l.Sql, rs = rr.Sql;
                if (l.Cols != null && rr.Cols != null && l.Cols.Count == rr.Cols.Count)
                {
                    cols = new();
                    bool wrapL = false, wrapR = false;
                    var le = new List<string>(); var re = new List<string>();
                    for (int i = 0; i < l.Cols.Count; i++)
                    {
                        var t = Unify(new[] { l.Cols[i].Type, rr.Cols[i].Type });
                        cols.Add(new CatColumn { Name = l.Cols[i].Name, Type = t });
                        string ln = "_u." + PgAliasOf(l.Cols[i], i), rn = "_u." + PgAliasOf(rr.Cols[i], i);
                        string lc = CoerceCol(ln, l.Cols[i].Type, t), rc = CoerceCol(rn, rr.Cols[i].Type, t);
                        if (lc != ln) wrapL = true;
                        if (rc != rn) wrapR = true;
                        le.Add(lc + " AS " + PgAliasOf(l.Cols[i], i)); re.Add(rc + " AS " + PgAliasOf(rr.Cols[i], i));
                    }
                    if (wrapL) ls = "SELECT " + string.Join(", ", le) + " FROM (" + l.Sql + ") AS _u";
                    if (wrapR) rs = "SELECT " + string.Join(", ", re) + " FROM (" + rr.Sql + ") AS _u";
                }
                var res = new QueryOut { Sql = "(" + ls + ") " + op + " (" + rs + ")", Cols = cols };
                QueryExpression first = b.FirstQueryExpression;
                while (first is BinaryQueryExpression || first is QueryParenthesisExpression)
                    first = first is BinaryQueryExpression fb2 ? fb2.FirstQueryExpression : ((QueryParenthesisExpression)first).QueryExpression;
                res.Sql += OrderOffset(b.OrderByClause, b.OffsetClause, new Scope(outer), cols, first as QuerySpecification);
                return res;
            }
        }
        throw new TsqlError(102, "Query form not handled: " + qe.GetType().Name);
    }

    static string PgAliasOf(CatColumn c, int i) => string.IsNullOrEmpty(c.Name) ? "\"_c" + i + "\"" : Q(c.Name);

    string CoerceCol(string sql, SqlType from, SqlType to)
    {
        if (from == null || to == null) return sql;
        if (from.IsString && !to.IsString) return Coerce(new Ex(sql, from), to);
        if (!from.IsString && to.IsString) return Coerce(new Ex(sql, from), to);
        if (from.IsNumeric && to.IsDate) return Coerce(new Ex(sql, from), to);
        return sql;
    }

    string OrderOffset(OrderByClause ob, OffsetClause off, Scope s, List<CatColumn> outCols, QuerySpecification firstSpec = null)
    {
        var sb = new StringBuilder();
        if (ob != null) sb.Append(" ORDER BY " + string.Join(", ", ob.OrderByElements.Select(o => OrderItem(o, s, outCols, firstSpec))));
        if (off != null)
        {
            sb.Append(" OFFSET " + E(off.OffsetExpression, s).Sql);
            if (off.FetchExpression != null) sb.Append(" LIMIT " + E(off.FetchExpression, s).Sql);
        }
        return sb.ToString();
    }

    string OrderItem(ExpressionWithSortOrder o, Scope s, List<CatColumn> outCols, QuerySpecification firstSpec = null)
    {
        string x;
        int pos;
        // an output column named as written (alias) takes precedence when the sources lack it
        if (o.Expression is ColumnReferenceExpression cr && cr.MultiPartIdentifier?.Identifiers.Count == 1 && outCols != null
            && outCols.Count(c => string.Equals(c.Name, cr.MultiPartIdentifier.Identifiers[0].Value, StringComparison.OrdinalIgnoreCase)) == 1)
            x = Q(cr.MultiPartIdentifier.Identifiers[0].Value);
        // after a UNION, a column of the first select named by its source name (table-qualified or not)
        else if ((pos = FirstSelectColumn(o.Expression, firstSpec, outCols)) >= 0)
            x = PgAliasOf(outCols[pos], pos);
        else x = E(o.Expression, s).Sql;
        return x + (o.SortOrder == SortOrder.Descending ? " DESC" : " ASC") + (o.SortOrder == SortOrder.Descending ? " NULLS LAST" : " NULLS FIRST");
    }

    static int FirstSelectColumn(ScalarExpression e, QuerySpecification first, List<CatColumn> outCols)
    {
        if (first == null || outCols == null || e is not ColumnReferenceExpression cr || cr.MultiPartIdentifier == null) return -1;
        if (first.SelectElements.Count != outCols.Count || first.SelectElements.Any(el => el is not SelectScalarExpression)) return -1;
        var want = cr.MultiPartIdentifier.Identifiers.Select(i => i.Value).Reverse().ToList();
        for (int i = 0; i < first.SelectElements.Count; i++)
        {
            if (((SelectScalarExpression)first.SelectElements[i]).Expression is not ColumnReferenceExpression sc || sc.MultiPartIdentifier == null) continue;
            var have = sc.MultiPartIdentifier.Identifiers.Select(x => x.Value).Reverse().ToList();
            if (have.Count >= want.Count && want.Select((w, k) => string.Equals(w.TrimEnd(), have[k].TrimEnd(), StringComparison.OrdinalIgnoreCase)).All(m => m)) return i;
        }
        return -1;
    }

    QueryOut Spec(QuerySpecification qs, Scope outer, bool inner)
    {
        var s = new Scope(outer);
        string from = qs.FromClause != null ? " FROM " + string.Join(", ", qs.FromClause.TableReferences.Select(t => TableRef(t, s))) : "";
        var cols = new List<CatColumn>();
        bool known = true;
        var items = new List<string>();
        List<(string, Ex)> assign = null;
        int idx = 0;
        foreach (var el in qs.SelectElements)
        {
            switch (el)
            {
                case SelectScalarExpression se:
                {
                    var x = E(se.Expression, s);
                    string name = se.ColumnName?.Value ?? x.Name ?? "";
                    var t = x.Type;
                    cols.Add(new CatColumn { Name = name, Type = t });
                    items.Add(x.Sql + " AS " + (name == "" ? "\"_c" + idx + "\"" : Q(name)));
                    idx++;
                    break;
                }
                case SelectStarExpression star:
                {
                    string qual = star.Qualifier?.Identifiers.Last().Value;
                    var srcs = s.Sources.Where(x => qual == null || string.Equals(x.Alias, qual, StringComparison.OrdinalIgnoreCase)).ToList();
                    if (srcs.Count == 0 || srcs.Any(x => !x.Known))
                    {
                        known = false;
                        items.Add(qual == null ? "*" : Q(qual) + ".*");
                        break;
                    }
                    foreach (var src in srcs)
                        foreach (var c in src.Cols)
                        {
                            cols.Add(new CatColumn { Name = c.Name, Type = c.Type, Identity = c.Identity });
                            items.Add(src.PgAlias + "." + Q(c.Name) + " AS " + Q(c.Name));
                            idx++;
                        }
                    break;
                }
                case SelectSetVariable sv:
                {
                    var x = E(sv.Expression, s);
                    var vt = host.VarType(sv.Variable.Name);
                    string v = x.Sql;
                    if (sv.AssignmentKind != AssignmentKind.Equals)
                    {
                        var cur = Var(sv.Variable.Name);
                        v = Arith(sv.AssignmentKind switch
                        {
                            AssignmentKind.AddEquals => BinaryExpressionType.Add,
                            AssignmentKind.SubtractEquals => BinaryExpressionType.Subtract,
                            AssignmentKind.MultiplyEquals => BinaryExpressionType.Multiply,
                            _ => BinaryExpressionType.Divide
                        }, cur, x).Sql;
                        x = new Ex(v, vt);
                    }
                    (assign ??= new()).Add((sv.Variable.Name, x));
                    items.Add((vt != null ? Cast(x, vt) : x.Sql) + " AS \"_c" + idx + "\"");
                    cols.Add(new CatColumn { Name = sv.Variable.Name, Type = vt ?? x.Type });
                    idx++;
                    break;
                }
                default: throw new TsqlError(102, "Select element not handled: " + el.GetType().Name);
            }
        }
        var sb = new StringBuilder("SELECT ");
        if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
        sb.Append(string.Join(", ", items));
        sb.Append(from);
        if (qs.WhereClause != null) sb.Append(" WHERE " + B(qs.WhereClause.SearchCondition, s));
        if (qs.GroupByClause != null)
            sb.Append(" GROUP BY " + string.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(g => g is ExpressionGroupingSpecification eg ? E(eg.Expression, s).Sql : throw new TsqlError(102, "GROUP BY form not handled"))));
        if (qs.HavingClause != null) sb.Append(" HAVING " + B(qs.HavingClause.SearchCondition, s));
        var outCols = known ? cols : null;
        sb.Append(OrderOffset(qs.OrderByClause, qs.OffsetClause, s, outCols));
        if (qs.TopRowFilter != null)
        {
            var top = E(qs.TopRowFilter.Expression, s);
            if (qs.TopRowFilter.Percent)
            {
                // Only TOP 100 PERCENT is accepted, and it adds no LIMIT. SQL Server accepts any
                // percent from 0 to 100 and returns that share of the rows, rounded up.
                if (top.Sql.Trim('(', ')', ' ') != "100") throw new TsqlError(102, "TOP PERCENT not handled");
            }
            else sb.Append(" LIMIT " + top.Sql);
        }
        return new QueryOut { Sql = sb.ToString(), Cols = outCols, Assign = assign };
    }

    // ---------------- FROM ----------------

    string TableRef(TableReference t, Scope s)
    {
        switch (t)
        {
            case NamedTableReference n:
            {
                string key = ObjKey(n.SchemaObject);
                string alias = n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value;
                List<CatColumn> cols = null;
                string rel;
                if (n.SchemaObject.SchemaIdentifier == null && ctes.TryGetValue(key, out var cc)) { cols = cc; rel = Q(key); }
                else if (n.SchemaObject.DatabaseIdentifier != null && host.OtherDatabaseTable(n.SchemaObject.DatabaseIdentifier.Value, key, out var other) is string orel)
                {
                    s.Sources.Add(new Src { Alias = alias, Cols = other?.Columns, PgAlias = Q(alias) });
                    return orel + " AS " + Q(alias);
                }
                else
                {
                    var tab = host.Lookup(key);
                    cols = tab?.Columns;
                    rel = Q(key);
                    if (tab != null && tab.Kind == "IF" && tab.Definition != null) { }
                }
                var src = new Src { Alias = alias, Cols = cols, PgAlias = Q(alias) };
                s.Sources.Add(src);
                return rel + (n.Alias != null || key.Contains('.') ? " AS " + Q(alias) : "");
            }
            case QualifiedJoin j:
            {
                string l = TableRef(j.FirstTableReference, s);
                string r = TableRef(j.SecondTableReference, s);
                string kind = j.QualifiedJoinType switch
                {
                    QualifiedJoinType.Inner => "INNER JOIN",
                    QualifiedJoinType.LeftOuter => "LEFT JOIN",
                    QualifiedJoinType.RightOuter => "RIGHT JOIN",
                    _ => "FULL JOIN"
                };
                return l + " " + kind + " " + r + " ON " + B(j.SearchCondition, s);
            }
            case UnqualifiedJoin u:
            {
                string l = TableRef(u.FirstTableReference, s);
                string r = TableRef(u.SecondTableReference, s);
                return u.UnqualifiedJoinType switch
                {
                    UnqualifiedJoinType.CrossJoin => l + " CROSS JOIN " + r,
                    UnqualifiedJoinType.CrossApply => l + " CROSS JOIN LATERAL " + r,
                    _ => l + " LEFT JOIN LATERAL " + r + " ON true"
                };
            }
            case JoinParenthesisTableReference p: return "(" + TableRef(p.Join, s) + ")";
            case QueryDerivedTable d:
            {
                var q = Query(d.QueryExpression, s.Parent, true);
                string alias = d.Alias?.Value ?? "_d" + s.Sources.Count;
                var cols = q.Cols;
                if (d.Columns.Count > 0 && cols != null)
                    cols = cols.Select((c, i) => new CatColumn { Name = i < d.Columns.Count ? d.Columns[i].Value : c.Name, Type = c.Type }).ToList();
                s.Sources.Add(new Src { Alias = alias, Cols = cols, PgAlias = Q(alias) });
                return "(" + q.Sql + ") AS " + Q(alias) + (d.Columns.Count > 0 ? "(" + string.Join(", ", d.Columns.Select(c => Q(c.Value))) + ")" : "");
            }
            case PivotedTableReference pv: return Pivot(pv, s);
            case InlineDerivedTable idt:
            {
                string alias = idt.Alias?.Value ?? "_v" + s.Sources.Count;
                var rows = idt.RowValues.Select(r => r.ColumnValues.Select(v => E(v, s)).ToList()).ToList();
                var names = idt.Columns.Select(c => c.Value).ToList();
                var cols = new List<CatColumn>();
                for (int i = 0; i < names.Count; i++)
                    cols.Add(new CatColumn { Name = names[i], Type = Unify(rows.Select(r => i < r.Count ? r[i].Type : null)) });
                string vals = string.Join(", ", rows.Select(r => "(" + string.Join(", ", r.Select((x, i) => i < cols.Count && cols[i].Type != null ? Cast(x, cols[i].Type) : x.Sql)) + ")"));
                s.Sources.Add(new Src { Alias = alias, Cols = cols, PgAlias = Q(alias) });
                return "(VALUES " + vals + ") AS " + Q(alias) + "(" + string.Join(", ", names.Select(Q)) + ")";
            }
            case SchemaObjectFunctionTableReference f:
            {
                string key = ObjKey(f.SchemaObject);
                var fn = host.Lookup(key);
                string alias = f.Alias?.Value ?? f.SchemaObject.BaseIdentifier.Value;
                var args = f.Parameters.Select(p => E(p, s)).ToList();
                s.Sources.Add(new Src { Alias = alias, Cols = fn?.Columns, PgAlias = Q(alias) });
                return Q(key) + "(" + string.Join(", ", args.Select(a => a.Sql)) + ") AS " + Q(alias);
            }
            case VariableTableReference vt:
            {
                string key = "@" + vt.Variable.Name.TrimStart('@');
                var tab = host.Lookup(key);
                string alias = vt.Alias?.Value ?? key;
                s.Sources.Add(new Src { Alias = alias, Cols = tab?.Columns, PgAlias = Q(alias) });
                return Q(key) + " AS " + Q(alias);
            }
        }
        throw new TsqlError(102, "FROM form not handled: " + t.GetType().Name);
    }

    string Pivot(PivotedTableReference pv, Scope s)
    {
        var inner = new Scope(s.Parent);
        string src = TableRef(pv.TableReference, inner);
        var srcCols = inner.Sources.Count == 1 ? inner.Sources[0].Cols : null;
        if (srcCols == null) throw new TsqlError(102, "PIVOT over a source whose columns are unknown");
        string pivotCol = pv.PivotColumn.MultiPartIdentifier.Identifiers.Last().Value;
        var valueCols = pv.ValueColumns.Select(v => v.MultiPartIdentifier.Identifiers.Last().Value).ToList();
        string agg = pv.AggregateFunctionIdentifier.Identifiers.Last().Value.ToLowerInvariant();
        var group = srcCols.Where(c => !c.Name.Equals(pivotCol, StringComparison.OrdinalIgnoreCase) && !valueCols.Any(v => v.Equals(c.Name, StringComparison.OrdinalIgnoreCase))).ToList();
        var pc = srcCols.First(c => c.Name.Equals(pivotCol, StringComparison.OrdinalIgnoreCase));
        var vc = srcCols.First(c => c.Name.Equals(valueCols[0], StringComparison.OrdinalIgnoreCase));
        var items = group.Select(g => "_p." + Q(g.Name) + " AS " + Q(g.Name)).ToList();
        var outCols = group.Select(g => new CatColumn { Name = g.Name, Type = g.Type }).ToList();
        foreach (var inCol in pv.InColumns)
        {
            string v = inCol.Value;
            var lit = new Ex(Lit(v), SqlType.NVarChar()) { StrLit = v };
            var (l, r) = Compare(new Ex("_p." + Q(pc.Name), pc.Type), lit);
            string aggSql = agg == "count" ? $"count(CASE WHEN {l} = {r} THEN _p.{Q(vc.Name)} END)::int" : $"{agg}(CASE WHEN {l} = {r} THEN _p.{Q(vc.Name)} END)";
            items.Add(aggSql + " AS " + Q(v));
            outCols.Add(new CatColumn { Name = v, Type = agg == "count" ? SqlType.Int : AggType(agg, vc.Type) });
        }
        string alias = pv.Alias?.Value ?? "_pvt";
        s.Sources.Add(new Src { Alias = alias, Cols = outCols, PgAlias = Q(alias) });
        return "(SELECT " + string.Join(", ", items) + " FROM (SELECT * FROM " + src + ") AS _p" +
               (group.Count > 0 ? " GROUP BY " + string.Join(", ", group.Select(g => "_p." + Q(g.Name))) : "") + ") AS " + Q(alias);
    }

    static SqlType AggType(string agg, SqlType t)
    {
        if (t == null) return null;
        switch (agg)
        {
            case "sum": case "avg":
                if (t.Name is "tinyint" or "smallint" or "bit") return SqlType.Int;
                // AVG and SUM of a decimal both keep the input scale at precision 38 here. SQL
                // Server gives AVG of decimal(p,s) the type decimal(38, max(s,6)), so AVG of
                // decimal(10,2) has scale 6 there but scale 2 here.
                if (t.Name is "decimal" or "numeric") return SqlType.Decimal(38, t.Scale);
                if (t.Name == "real") return SqlType.Float;
                return t;
            default: return t;
        }
    }

    // ---------------- column resolution ----------------

    (Src src, CatColumn col)? Resolve(Scope s, string qual, string col)
    {
        for (var sc = s; sc != null; sc = sc.Parent)
        {
            foreach (var src in sc.Sources)
            {
                if (qual != null && !string.Equals(src.Alias?.TrimEnd(), qual.TrimEnd(), StringComparison.OrdinalIgnoreCase)) continue;
                if (src.Cols == null) { if (qual != null) return (src, null); continue; }
                var c = src.Cols.FirstOrDefault(x => string.Equals(x.Name?.TrimEnd(), col.TrimEnd(), StringComparison.OrdinalIgnoreCase));
                if (c != null) return (src, c);
                if (qual != null) return (src, null);
            }
        }
        return null;
    }

    Ex Column(ColumnReferenceExpression c, Scope s)
    {
        if (c.ColumnType == ColumnType.Wildcard) return new Ex("*");
        var ids = c.MultiPartIdentifier.Identifiers;
        string col = ids[^1].Value;
        string qual = ids.Count >= 2 ? ids[^2].Value : null;
        var r = Resolve(s, qual, col);
        string sql = (qual != null ? Q(qual) + "." : "") + Q(col);
        if (r?.col != null)
        {
            if (qual == null) sql = r.Value.src.PgAlias + "." + Q(col);
            return new Ex(sql, r.Value.col.Type) { Name = r.Value.col.Name };
        }
        if (qual == null && ids.Count == 1)
        {
            // a bare word that no source has: a few SQL Server keywords parse as columns
            switch (col.ToLowerInvariant())
            {
                case "current_timestamp": return new Ex("localtimestamp(3)", SqlType.DateTime);
            }
        }
        return new Ex(sql) { Name = col };
    }

    // ---------------- expressions ----------------

    public Ex E(ScalarExpression e, Scope s)
    {
        switch (e)
        {
            case ColumnReferenceExpression c: return Column(c, s);
            case IntegerLiteral i:
            {
                long v = long.Parse(i.Value, CultureInfo.InvariantCulture);
                return new Ex(i.Value, v > int.MaxValue || v < int.MinValue ? new SqlType("decimal", -1, Math.Max(i.Value.Length, 1), 0) : SqlType.Int);
            }
            case NumericLiteral n:
            {
                string v = n.Value; int dot = v.IndexOf('.');
                int scale = dot < 0 ? 0 : v.Length - dot - 1;
                int prec = Math.Max(v.Replace(".", "").TrimStart('-', '0').Length, scale + 1);
                return new Ex(v.StartsWith(".") ? "0" + v : v, SqlType.Decimal(Math.Min(38, Math.Max(prec, 1)), scale));
            }
            case RealLiteral r: return new Ex(r.Value + "::double precision", SqlType.Float);
            case MoneyLiteral m: return new Ex(m.Value.TrimStart('$'), new SqlType("money"));
            case StringLiteral sl:
            {
                var t = new SqlType(sl.IsNational ? "nvarchar" : "varchar", Math.Max(sl.Value.Length, 1));
                return new Ex(Lit(sl.Value), t) { StrLit = sl.Value };
            }
            case NullLiteral: return new Ex("NULL") { IsNull = true };
            case IdentifierLiteral il: return new Ex(Q(il.Value)) { Name = il.Value };
            case BinaryLiteral bl:
            {
                var hex = bl.Value.StartsWith("0x", StringComparison.OrdinalIgnoreCase) ? bl.Value[2..] : bl.Value;
                return new Ex("'\\x" + hex + "'::bytea", new SqlType("varbinary", Math.Max(1, hex.Length / 2)));
            }
            case DefaultLiteral: return new Ex("DEFAULT");
            case VariableReference v: return Var(v.Name);
            case GlobalVariableExpression g: return Global(g.Name);
            case ParenthesisExpression p: { var x = E(p.Expression, s); return new Ex("(" + x.Sql + ")", x.Type) { StrLit = x.StrLit, IsNull = x.IsNull, Name = x.Name }; }
            case UnaryExpression u:
            {
                var x = E(u.Expression, s);
                var t = x.Type;
                string sql = x.Sql;
                if (x.StrLit != null) { sql = LitTo(x.StrLit, SqlType.Decimal(38, 10)) ?? sql; t = SqlType.Decimal(38, 10); }
                return u.UnaryExpressionType switch
                {
                    UnaryExpressionType.Negative => new Ex("-" + sql, t),
                    UnaryExpressionType.Positive => new Ex(sql, t),
                    _ => new Ex("~" + sql, t)
                };
            }
            case BinaryExpression b: return Arith(b.BinaryExpressionType, E(b.FirstExpression, s), E(b.SecondExpression, s));
            case FunctionCall f: return Func(f, s);
            case CastCall cc: { var x = E(cc.Parameter, s); var t = TypeOf(cc.DataType); return new Ex(Cast(x, t), t); }
            // TRY_CAST gets exactly the translation CAST gets, with no step that turns a failed
            // conversion into NULL. In SQL Server, TRY_CAST returns NULL when the conversion
            // fails.
            case TryCastCall tc: { var x = E(tc.Parameter, s); var t = TypeOf(tc.DataType); return new Ex(Cast(x, t), t); }
            case ConvertCall cv:
            {
                var x = E(cv.Parameter, s); var t = TypeOf(cv.DataType);
                int style = -1;
                if (cv.Style != null) { var st = E(cv.Style, s); int.TryParse(st.Sql, out style); }
                return new Ex(Cast(x, t, style), t);
            }
            // TRY_CONVERT is translated like a plain CAST. Unlike CONVERT above, it drops any
            // style argument, and a failed conversion is not turned into NULL as SQL Server's
            // TRY_CONVERT does.
            case TryConvertCall tcv: { var x = E(tcv.Parameter, s); var t = TypeOf(tcv.DataType); return new Ex(Cast(x, t), t); }
            case SearchedCaseExpression sc:
            {
                var thens = sc.WhenClauses.Select(w => E(w.ThenExpression, s)).ToList();
                var els = sc.ElseExpression != null ? E(sc.ElseExpression, s) : null;
                var t = Unify(thens.Append(els).Where(x => x != null && !x.IsNull && x.StrLit == null).Select(x => x.Type)) ?? Unify(thens.Append(els).Where(x => x != null).Select(x => x.Type));
                var sb = new StringBuilder("CASE");
                for (int i = 0; i < thens.Count; i++) sb.Append(" WHEN " + B(sc.WhenClauses[i].WhenExpression, s) + " THEN " + Coerce(thens[i], t));
                if (els != null) sb.Append(" ELSE " + Coerce(els, t));
                sb.Append(" END");
                return new Ex(sb.ToString(), t);
            }
            case SimpleCaseExpression sc:
            {
                var input = E(sc.InputExpression, s);
                var thens = sc.WhenClauses.Select(w => E(w.ThenExpression, s)).ToList();
                var els = sc.ElseExpression != null ? E(sc.ElseExpression, s) : null;
                var t = Unify(thens.Append(els).Where(x => x != null && !x.IsNull && x.StrLit == null).Select(x => x.Type)) ?? Unify(thens.Append(els).Where(x => x != null).Select(x => x.Type));
                var sb = new StringBuilder("CASE");
                for (int i = 0; i < thens.Count; i++)
                {
                    var (l, r) = Compare(input, E(sc.WhenClauses[i].WhenExpression, s));
                    sb.Append(" WHEN " + l + " = " + r + " THEN " + Coerce(thens[i], t));
                }
                if (els != null) sb.Append(" ELSE " + Coerce(els, t));
                sb.Append(" END");
                return new Ex(sb.ToString(), t);
            }
            case CoalesceExpression co:
            {
                var xs = co.Expressions.Select(x => E(x, s)).ToList();
                var t = Unify(xs.Where(x => x.StrLit == null).Select(x => x.Type)) ?? Unify(xs.Select(x => x.Type));
                return new Ex("COALESCE(" + string.Join(", ", xs.Select(x => Coerce(x, t))) + ")", t);
            }
            case NullIfExpression ni:
            {
                var a = E(ni.FirstExpression, s); var b = E(ni.SecondExpression, s);
                var (l, r) = Compare(a, b);
                return new Ex("NULLIF(" + l + ", " + r + ")", a.Type);
            }
            case IIfCall iif:
            {
                var a = E(iif.ThenExpression, s); var b = E(iif.ElseExpression, s);
                var t = Unify(new[] { a.Type, b.Type });
                return new Ex("CASE WHEN " + B(iif.Predicate, s) + " THEN " + Coerce(a, t) + " ELSE " + Coerce(b, t) + " END", t);
            }
            case ScalarSubquery sq:
            {
                var q = Query(sq.QueryExpression, s, true);
                var t = q.Cols != null && q.Cols.Count == 1 ? q.Cols[0].Type : null;
                return new Ex("(" + q.Sql + ")", t);
            }
            case LeftFunctionCall lf:
            {
                var a = E(lf.Parameters[0], s); var n = E(lf.Parameters[1], s);
                return new Ex("left(" + Coerce(a, SqlType.NVarChar()) + ", (" + n.Sql + ")::int)", StrType(a));
            }
            case RightFunctionCall rf:
            {
                var a = E(rf.Parameters[0], s); var n = E(rf.Parameters[1], s);
                return new Ex("right(" + Coerce(a, SqlType.NVarChar()) + ", (" + n.Sql + ")::int)", StrType(a));
            }
            case ParameterlessCall pc:
                return pc.ParameterlessCallType switch
                {
                    ParameterlessCallType.CurrentTimestamp => new Ex("statement_timestamp()::timestamp(3)", SqlType.DateTime),
                    ParameterlessCallType.CurrentUser or ParameterlessCallType.SessionUser or ParameterlessCallType.SystemUser or ParameterlessCallType.User
                        => new Ex("'dbo'::text", new SqlType("nvarchar", 128)),
                    _ => throw new TsqlError(102, "Function not handled: " + pc.ParameterlessCallType)
                };
            // The seed, increment and data type written in IDENTITY(...) are ignored: numbering
            // always starts at 1, steps by 1 and is typed int. SQL Server uses the given type,
            // seed and increment.
            case IdentityFunctionCall idf: return new Ex("row_number() OVER ()", SqlType.Int);
        }
        throw new TsqlError(102, "Expression form not handled: " + e.GetType().Name);
    }

    static SqlType StrType(Ex a) => a.Type != null && a.Type.IsString ? a.Type : new SqlType("varchar", 8000);

    public bool PlVars; // variables are PL/pgSQL names (function bodies), not $n parameters

    Ex Var(string name)
    {
        var t = host.VarType(name);
        if (t == null) throw new TsqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
        if (PlVars) return new Ex(Q(name), t);
        string key = name.ToLowerInvariant();
        int i = cmd.Params.IndexOf(key);
        if (i < 0) { cmd.Params.Add(key); i = cmd.Params.Count - 1; }
        return new Ex("$" + (i + 1) + "::" + t.PgType.Replace("(3)", ""), t);
    }

    Ex Global(string name)
    {
        switch (name.ToUpperInvariant())
        {
            case "@@IDENTITY": return new Ex("tsql_lastval()", SqlType.Decimal(38, 0));
            case "@@ROWCOUNT": return Var("@@rowcount");
            case "@@ERROR": return Var("@@error");
            case "@@TRANCOUNT": return Var("@@trancount");
            case "@@FETCH_STATUS": return Var("@@fetch_status");
            // @@SERVERNAME is a fixed text here. SQL Server returns the name of the instance it
            // runs on.
            case "@@SERVERNAME": return new Ex("'ZENBEVEL'::text", new SqlType("nvarchar", 128));
            // @@VERSION is a fixed product string with the PostgreSQL version() text joined on.
            // SQL Server returns its own build, edition and operating-system text.
            case "@@VERSION": return new Ex("'Microsoft SQL Server 2017 (stand-in on ' || version() || ')'", new SqlType("nvarchar", 300));
            // @@SPID gives the PostgreSQL backend process id typed as smallint. This is not the
            // session id SQL Server would report.
            case "@@SPID": return new Ex("pg_backend_pid()", new SqlType("smallint"));
            // @@DATEFIRST is always 7 here. SQL Server reports the session's current SET DATEFIRST
            // value, which also depends on the session language.
            case "@@DATEFIRST": return new Ex("7", new SqlType("tinyint"));
        }
        throw new TsqlError(102, "Global variable not handled: " + name);
    }

    public string Cast(Ex x, SqlType t, int style = -1)
    {
        if (x.IsNull) return "NULL::" + t.PgType;
        var from = x.Type;
        string inner;
        if (t.IsString)
        {
            inner = Coerce(x, t, style);
            // Without a style, float and real become PostgreSQL's text form, which can show up to
            // about 15 to 17 significant digits. SQL Server's default style 0 uses at most six
            // digits and switches to scientific notation for large or small values, so
            // CAST(1234567.0E0 AS varchar) differs between the two.
            if (from != null && from.Name is "float" or "real" && style < 0) inner = $"({x.Sql})::text";
            if (t.Length > 0) return $"({inner})::varchar({t.Length})";
            return $"({inner})::text";
        }
        if (t.IsInteger)
        {
            if (x.StrLit != null) inner = LitTo(x.StrLit, SqlType.Decimal(38, 10)) ?? $"tsql_num({x.Sql})";
            else if (from != null && from.IsString) inner = $"tsql_num({x.Sql})";
            else if (from != null && from.IsDate) inner = $"round(extract(epoch from ({x.Sql}) - '1900-01-01'::timestamp) / 86400)";
            else inner = x.Sql;
            if (from == null || from.IsInteger || from.Name == "bit") return $"({inner})::{t.PgType}";
            return $"trunc({inner})::{t.PgType}";
        }
        if (t.Name == "bit") return Coerce(x, t);
        if (t.IsNumeric)
        {
            inner = Coerce(x, t);
            return $"({inner})::{t.PgType}";
        }
        if (t.IsDate)
        {
            inner = Coerce(x, SqlType.DateTime, style);
            if (from != null && from.IsDate && !(x.StrLit != null)) inner = x.Sql;
            return t.Name == "date" ? $"({inner})::date" : t.Name == "time" ? $"({inner})::time" : $"({inner})::timestamp(3)";
        }
        if (t.Name == "uniqueidentifier") return $"({x.Sql})::uuid";
        if (t.IsBinary) return from != null && from.IsString ? $"convert_to({x.Sql}, 'UTF8')" : $"({x.Sql})::bytea";
        return $"({x.Sql})::{t.PgType}";
    }

    Ex Arith(BinaryExpressionType op, Ex a, Ex b)
    {
        string o = op switch
        {
            BinaryExpressionType.Add => "+", BinaryExpressionType.Subtract => "-", BinaryExpressionType.Multiply => "*",
            BinaryExpressionType.Divide => "/", BinaryExpressionType.Modulo => "%", BinaryExpressionType.BitwiseAnd => "&",
            BinaryExpressionType.BitwiseOr => "|", _ => "#"
        };
        var ta = a.Type; var tb = b.Type;
        bool sa = a.StrLit != null || (ta != null && ta.IsString), sb = b.StrLit != null || (tb != null && tb.IsString);
        if (op == BinaryExpressionType.Add)
        {
            if ((sa && (sb || tb == null)) || (sb && ta == null) || (a.IsNull && sb) || (b.IsNull && sa))
            {
                var t = new SqlType((ta?.IsUnicode ?? false) || (tb?.IsUnicode ?? false) ? "nvarchar" : "varchar",
                    (ta?.Length ?? -1) < 0 || (tb?.Length ?? -1) < 0 ? -1 : Math.Min(8000, ta.Length + tb.Length));
                string l = a.Sql, r = b.Sql;
                if (ta == null && !a.IsNull) l = $"tsql_text({l})";
                if (tb == null && !b.IsNull) r = $"tsql_text({r})";
                return new Ex("(" + l + " || " + r + ")", t);
            }
            if (ta != null && ta.IsDate && (tb?.IsNumeric ?? false)) return new Ex($"({a.Sql} + ({b.Sql}) * interval '1 day')", ta);
            if (tb != null && tb.IsDate && (ta?.IsNumeric ?? false)) return new Ex($"({b.Sql} + ({a.Sql}) * interval '1 day')", tb);
        }
        if (op == BinaryExpressionType.Subtract)
        {
            if (ta != null && ta.IsDate && (tb?.IsNumeric ?? false)) return new Ex($"({a.Sql} - ({b.Sql}) * interval '1 day')", ta);
            if (ta != null && ta.IsDate && tb != null && tb.IsDate) return new Ex($"('1900-01-01'::timestamp + ({a.Sql} - {b.Sql}))", SqlType.DateTime);
        }
        // numbers: strings convert to the other side's type
        SqlType rt;
        string ls = a.Sql, rs = b.Sql;
        if (sa && !sb && tb != null) { ls = Coerce(a, tb); ta = tb; }
        else if (sb && !sa && ta != null) { rs = Coerce(b, ta); tb = ta; }
        else if (sa && sb) { ls = Coerce(a, SqlType.Decimal(38, 10)); rs = Coerce(b, SqlType.Decimal(38, 10)); ta = tb = SqlType.Decimal(38, 10); }
        if (ta != null && ta.Name == "bit" && tb != null && tb.Name == "bit" && o is "&" or "|" or "#") rt = SqlType.Bit;
        else rt = Unify(new[] { ta, tb });
        if (rt != null && (rt.Name == "bit" || rt.Name == "tinyint") && o is "+" or "-" or "*" or "/") rt = SqlType.Int;
        if (rt != null && rt.Name is "decimal" or "numeric" && ta != null && tb != null)
        {
            // SQL Server's result precision/scale, roughly
            int s1 = ta.Name is "decimal" or "numeric" ? ta.Scale : ta.Name == "money" ? 4 : 0;
            int s2 = tb.Name is "decimal" or "numeric" ? tb.Scale : tb.Name == "money" ? 4 : 0;
            int sc = o switch { "*" => Math.Min(s1 + s2, 12), "/" => Math.Max(6, s1 + 6), _ => Math.Max(s1, s2) };
            // The decimal result is always given precision 38, with the scale capped at 20. SQL
            // Server computes the precision from the operands; for example, decimal(5,2) +
            // decimal(5,2) gives decimal(6,2) there but decimal(38,2) here.
            rt = SqlType.Decimal(38, Math.Min(sc, 20));
        }
        if (o == "/" && rt != null && rt.Name is "decimal" or "numeric") return new Ex($"round(({ls})::numeric / ({rs}), {rt.Scale})", rt);
        if (o == "%" && (ta?.Name is "float" or "real" || tb?.Name is "float" or "real")) return new Ex($"mod(({ls})::numeric, ({rs})::numeric)", rt);
        return new Ex("(" + ls + " " + o + " " + rs + ")", rt);
    }

    // ---------------- boolean ----------------

    public string B(BooleanExpression b, Scope s)
    {
        switch (b)
        {
            case BooleanComparisonExpression c:
            {
                var a = E(c.FirstExpression, s); var d = E(c.SecondExpression, s);
                var (l, r) = Compare(a, d);
                string op = c.ComparisonType switch
                {
                    BooleanComparisonType.Equals => "=", BooleanComparisonType.NotEqualToBrackets => "<>", BooleanComparisonType.NotEqualToExclamation => "<>",
                    BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<", BooleanComparisonType.GreaterThanOrEqualTo => ">=",
                    BooleanComparisonType.LessThanOrEqualTo => "<=", BooleanComparisonType.NotLessThan => ">=", BooleanComparisonType.NotGreaterThan => "<=",
                    _ => "="
                };
                // SQL Server's collation compares strings without regard to case
                if (op is "=" or "<>" && IsStr(a) && IsStr(d) && !(a.StrLit != null && d.StrLit != null))
                    return CiSide(a, l) + " " + op + " " + CiSide(d, r);
                // Only = and <> between strings get lower() on both sides. Ordering comparisons
                // (<, >, <=, >=), and BETWEEN below, follow PostgreSQL's collation and are
                // case-sensitive, where SQL Server's case-insensitive collation applies to them as
                // well. Neither kind ignores trailing blanks on varchar or text, though SQL Server
                // treats 'a' and 'a ' as equal.
                return l + " " + op + " " + r;
            }
            case BooleanBinaryExpression bb:
                return B(bb.FirstExpression, s) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + B(bb.SecondExpression, s);
            case BooleanNotExpression n: return "NOT (" + B(n.Expression, s) + ")";
            case BooleanParenthesisExpression p: return "(" + B(p.Expression, s) + ")";
            case BooleanIsNullExpression i: return E(i.Expression, s).Sql + (i.IsNot ? " IS NOT NULL" : " IS NULL");
            case LikePredicate lk:
            {
                var a = E(lk.FirstExpression, s); var p = E(lk.SecondExpression, s);
                string l = a.Type != null && !a.Type.IsString ? Coerce(a, SqlType.NVarChar()) : (a.Type == null ? $"tsql_text({a.Sql})" : a.Sql);
                if (p.StrLit != null && lk.EscapeExpression == null && System.Text.RegularExpressions.Regex.IsMatch(p.StrLit, @"\[[^\]]{2,}\]"))
                    return l + (lk.NotDefined ? " !~* " : " ~* ") + Lit(LikeRegex(p.StrLit));
                string pat = p.StrLit != null ? Lit(LikePattern(p.StrLit)) : p.Sql;
                string esc = lk.EscapeExpression != null ? " ESCAPE " + E(lk.EscapeExpression, s).Sql : "";
                return l + (lk.NotDefined ? " NOT ILIKE " : " ILIKE ") + pat + esc;
            }
            case InPredicate ip:
            {
                var a = E(ip.Expression, s);
                string list;
                if (ip.Subquery != null)
                {
                    var q = Query(ip.Subquery.QueryExpression, s, true);
                    var st = q.Cols != null && q.Cols.Count == 1 ? q.Cols[0].Type : null;
                    string l0 = a.Sql;
                    if (st != null && a.Type != null && a.Type.IsString != st.IsString)
                    {
                        if (a.Type.IsString) l0 = Coerce(a, st);
                        else q.Sql = "SELECT " + Coerce(new Ex("_in.\"" + (q.Cols[0].Name == "" ? "_c0" : q.Cols[0].Name.ToLowerInvariant()) + "\"", st), a.Type) + " FROM (" + q.Sql + ") AS _in";
                    }
                    list = "(" + q.Sql + ")";
                    return l0 + (ip.NotDefined ? " NOT IN " : " IN ") + list;
                }
                var vals = ip.Values.Select(v => E(v, s)).ToList();
                var conv = vals.Select(v => Compare(a, v)).ToList();
                string left = conv.Count > 0 ? conv[0].Item1 : a.Sql;
                if (IsStr(a) && a.StrLit == null && vals.All(IsStr))
                    return CiSide(a, left) + (ip.NotDefined ? " NOT IN (" : " IN (") + string.Join(", ", vals.Select((v, i) => CiSide(v, conv[i].Item2))) + ")";
                return left + (ip.NotDefined ? " NOT IN (" : " IN (") + string.Join(", ", conv.Select(c => c.Item2)) + ")";
            }
            case ExistsPredicate ex: return "EXISTS (" + Query(ex.Subquery.QueryExpression, s, true).Sql + ")";
            case BooleanTernaryExpression t:
            {
                var a = E(t.FirstExpression, s); var lo = E(t.SecondExpression, s); var hi = E(t.ThirdExpression, s);
                var (l1, r1) = Compare(a, lo); var (_, r2) = Compare(a, hi);
                return l1 + (t.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? " NOT BETWEEN " : " BETWEEN ") + r1 + " AND " + r2;
            }
            case SubqueryComparisonPredicate sq:
            {
                var a = E(sq.Expression, s);
                var q = Query(sq.Subquery.QueryExpression, s, true);
                string op = sq.ComparisonType switch
                {
                    BooleanComparisonType.Equals => "=", BooleanComparisonType.NotEqualToBrackets => "<>", BooleanComparisonType.NotEqualToExclamation => "<>",
                    BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<", BooleanComparisonType.GreaterThanOrEqualTo => ">=",
                    _ => "<="
                };
                string k = sq.SubqueryComparisonPredicateType == SubqueryComparisonPredicateType.All ? "ALL" : "ANY";
                return a.Sql + " " + op + " " + k + " (" + q.Sql + ")";
            }
        }
        throw new TsqlError(102, "Condition form not handled: " + b.GetType().Name);
    }

    static bool IsStr(Ex e) => e.StrLit != null || (e.Type != null && e.Type.IsString);
    static string CiSide(Ex e, string sql) => e.StrLit != null ? Lit(e.StrLit.ToLowerInvariant()) : "lower(" + sql + ")";

    /// <summary>A LIKE pattern with character classes ([a-z], [^0-9]) as an anchored regular expression.</summary>
    static string LikeRegex(string p)
    {
        var sb = new StringBuilder("^");
        for (int i = 0; i < p.Length; i++)
        {
            char ch = p[i];
            if (ch == '%') sb.Append(".*");
            else if (ch == '_') sb.Append('.');
            else if (ch == '[')
            {
                int j = p.IndexOf(']', i + 1);
                if (j < 0) { sb.Append("\\["); continue; }
                sb.Append('[').Append(p.Substring(i + 1, j - i - 1).Replace("\\", "\\\\")).Append(']');
                i = j;
            }
            else if ("\\.^$|?*+(){}".IndexOf(ch) >= 0) sb.Append('\\').Append(ch);
            else sb.Append(ch);
        }
        return sb.Append('$').ToString();
    }

    /// <summary>SQL Server LIKE brackets ([abc], [0-9]) become a PostgreSQL LIKE where they are plain.</summary>
    static string LikePattern(string p)
    {
        if (!p.Contains('[')) return p;
        // [x] with a single char is that char; a class stays as is (rare in this program)
        return System.Text.RegularExpressions.Regex.Replace(p, @"\[(.)\]", m => m.Groups[1].Value is "%" or "_" ? "\\" + m.Groups[1].Value : m.Groups[1].Value);
    }
}
