// Stand-in for SQL Server (for the program's tests and start): built-in functions, INSERT,
// UPDATE and DELETE written out as PostgreSQL.
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public sealed partial class Translator
{
    /// <summary>
    /// Rewrites parsed T-SQL into PostgreSQL text. Func turns built-in and user function calls into
    /// SQL expressions, each with a result type. InsertStmt, UpdateStmt and DeleteStmt each fill
    /// the shared cmd with the statement text and a command code, plus OUTPUT columns or a stepwise
    /// plan for variable-assigning UPDATEs. For UPDATE and DELETE with a FROM clause, SourceNameOf
    /// and FindAliasTable pick the target row source, which is then joined back by ctid.
    /// </summary>
    public string Database = "Zenbevel";
    public string Text; // the batch the statements come from

    static string DatePart(ScalarExpression e)
    {
        string p = e switch
        {
            ColumnReferenceExpression c => c.MultiPartIdentifier.Identifiers[^1].Value,
            IdentifierLiteral il => il.Value,
            StringLiteral sl => sl.Value,
            _ => e.ToString()
        };
        return p.ToLowerInvariant() switch
        {
            "yy" or "yyyy" or "year" => "year",
            "qq" or "q" or "quarter" => "quarter",
            "mm" or "m" or "month" => "month",
            "dy" or "y" or "dayofyear" => "dayofyear",
            "dd" or "d" or "day" => "day",
            "wk" or "ww" or "week" or "iso_week" or "isowk" or "isoww" => "week",
            "dw" or "w" or "weekday" => "weekday",
            "hh" or "hour" => "hour",
            "mi" or "n" or "minute" => "minute",
            "ss" or "s" or "second" => "second",
            "ms" or "millisecond" => "millisecond",
            var x => x
        };
    }

    string Over(OverClause o, Scope s)
    {
        if (o == null) return "";
        var parts = new List<string>();
        if (o.Partitions.Count > 0) parts.Add("PARTITION BY " + string.Join(", ", o.Partitions.Select(p => E(p, s).Sql)));
        if (o.OrderByClause != null) parts.Add("ORDER BY " + string.Join(", ", o.OrderByClause.OrderByElements.Select(x => OrderItem(x, s, null))));
        return " OVER (" + string.Join(" ", parts) + ")";
    }

    string Str(Ex x) => x.Type == null ? (x.StrLit != null || x.IsNull ? x.Sql : $"tsql_text({x.Sql})") : Coerce(x, SqlType.NVarChar());
    string Int(Ex x) => x.Type != null && x.Type.IsInteger ? x.Sql : x.StrLit != null ? (LitTo(x.StrLit, SqlType.Int) ?? x.Sql) : $"({Coerce(x, SqlType.Int)})::int";
    string Dt(Ex x) => x.Type != null && x.Type.IsDate ? (x.Type.Name == "date" ? $"({x.Sql})::timestamp" : x.Sql) : x.StrLit != null ? (LitTo(x.StrLit, SqlType.DateTime) ?? $"tsql_date({x.Sql})") : x.Type == null ? $"({x.Sql})::timestamp" : Coerce(x, SqlType.DateTime);
    string NumS(Ex x) => x.Type != null && x.Type.IsNumeric ? x.Sql : x.StrLit != null ? (LitTo(x.StrLit, SqlType.Decimal(38, 10)) ?? x.Sql) : x.Type == null ? x.Sql : Coerce(x, SqlType.Decimal(38, 10));

    Ex Func(FunctionCall f, Scope s)
    {
        string name = f.FunctionName.Value.ToLowerInvariant();
        var P = f.Parameters;
        Ex A(int i) => E(P[i], s);
        string distinct = f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "";
        string over = Over(f.OverClause, s);
        if (f.CallTarget == null)
        {
            switch (name)
            {
                case "count":
                    if (P.Count == 1 && P[0] is ColumnReferenceExpression cr && cr.ColumnType == ColumnType.Wildcard) return new Ex("count(*)" + over + "::int", SqlType.Int);
                    return new Ex("count(" + distinct + A(0).Sql + ")" + over + "::int", SqlType.Int);
                case "count_big":
                    if (P.Count == 1 && P[0] is ColumnReferenceExpression cr2 && cr2.ColumnType == ColumnType.Wildcard) return new Ex("count(*)" + over, SqlType.BigInt);
                    return new Ex("count(" + distinct + A(0).Sql + ")" + over, SqlType.BigInt);
                case "sum": case "avg": case "max": case "min": case "stdev": case "stdevp": case "var": case "varp":
                {
                    var x = A(0);
                    string arg = x.Type != null && x.Type.IsString && name is "sum" or "avg" ? $"tsql_num({x.Sql})" : x.Sql;
                    string pgName = name switch { "stdev" => "stddev_samp", "stdevp" => "stddev_pop", "var" => "var_samp", "varp" => "var_pop", _ => name };
                    var t = name is "stdev" or "stdevp" or "var" or "varp" ? SqlType.Float : AggType(name, x.Type);
                    if (name == "avg" && x.Type != null && (x.Type.IsInteger || x.Type.Name == "bit")) return new Ex($"trunc(avg({distinct}{arg}){over})::int", SqlType.Int);
                    if (x.StrLit != null && name is "max" or "min") t = x.Type;
                    return new Ex($"{pgName}({distinct}{arg}){over}", t);
                }
                case "row_number": case "rank": case "dense_rank": case "ntile":
                    return new Ex(name + "(" + string.Join(", ", P.Select(p => E(p, s).Sql)) + ")" + over, SqlType.BigInt);
                case "lag": case "lead": case "first_value": case "last_value":
                { var x = A(0); return new Ex(name + "(" + string.Join(", ", P.Select(p => E(p, s).Sql)) + ")" + over, x.Type); }
                case "isnull":
                {
                    var a = A(0); var b = A(1);
                    var t = a.Type ?? (a.IsNull ? b.Type : null);
                    if (a.Type == null && !a.IsNull && b.Type != null && b.StrLit == null) return new Ex($"COALESCE({a.Sql}, {b.Sql})", b.Type);
                    if (a.Type == null && b.StrLit != null) return new Ex($"COALESCE(tsql_text({a.Sql}), {b.Sql})", b.Type);
                    return new Ex($"COALESCE({a.Sql}, {Coerce(b, t)})", t) { Name = null };
                }
                case "getdate": case "sysdatetime": case "current_timestamp": return new Ex("statement_timestamp()::timestamp(3)", SqlType.DateTime);
                case "getutcdate": case "sysutcdatetime": return new Ex("(now() at time zone 'utc')::timestamp(3)", SqlType.DateTime);
                case "dateadd":
                {
                    var d = A(2);
                    var t = d.Type != null && d.Type.Name == "date" ? d.Type : SqlType.DateTime;
                    string r = $"tsql_dateadd('{DatePart(P[0])}', {NumS(A(1))}, {Dt(d)})";
                    return new Ex(t.Name == "date" ? r + "::date" : r, t);
                }
                case "datediff": return new Ex($"tsql_datediff('{DatePart(P[0])}', {Dt(A(1))}, {Dt(A(2))})", SqlType.Int);
                case "datepart": return new Ex($"tsql_datepart('{DatePart(P[0])}', {Dt(A(1))})", SqlType.Int);
                case "datename": return new Ex($"tsql_datename('{DatePart(P[0])}', {Dt(A(1))})", new SqlType("nvarchar", 30));
                case "year": return new Ex($"extract(year from {Dt(A(0))})::int", SqlType.Int);
                case "month": return new Ex($"extract(month from {Dt(A(0))})::int", SqlType.Int);
                case "day": return new Ex($"extract(day from {Dt(A(0))})::int", SqlType.Int);
                // EOMONTH's optional second argument (months to add) is ignored here, while SQL
                // Server shifts the month by it before taking the month's last day.
                case "eomonth": return new Ex($"(date_trunc('month', {Dt(A(0))}) + interval '1 month - 1 day')::date", new SqlType("date"));
                case "isdate": { var x = A(0); return new Ex($"CASE WHEN tsql_isnumeric({Str(x)}) = 1 THEN 0 ELSE 1 END", SqlType.Int); }
                case "len": { var x = A(0); return new Ex($"length(rtrim({Str(x)}))", SqlType.Int); }
                case "datalength": { var x = A(0); return new Ex(x.Type != null && x.Type.IsUnicode ? $"(octet_length({x.Sql}) * 2)" : $"octet_length({Str(x)})", SqlType.Int); }
                case "charindex": return new Ex($"tsql_charindex({Str(A(0))}, {Str(A(1))}" + (P.Count > 2 ? $", {Int(A(2))}" : "") + ")", SqlType.Int);
                case "patindex": return new Ex($"tsql_patindex({Str(A(0))}, {Str(A(1))})", SqlType.Int);
                case "substring": { var x = A(0); return new Ex($"substring({Str(x)}, {Int(A(1))}, {Int(A(2))})", StrType(x)); }
                case "upper": case "lower": case "ltrim": case "rtrim": case "reverse": case "trim":
                { var x = A(0); return new Ex($"{(name == "trim" ? "btrim" : name)}({Str(x)})", StrType(x)); }
                case "replace": { var x = A(0); return new Ex($"replace({Str(x)}, {Str(A(1))}, {Str(A(2))})", new SqlType(x.Type?.IsUnicode ?? true ? "nvarchar" : "varchar", -1)); }
                case "replicate": return new Ex($"repeat({Str(A(0))}, {Int(A(1))})", new SqlType("varchar", -1));
                case "space": return new Ex($"repeat(' ', {Int(A(0))})", new SqlType("varchar", -1));
                case "stuff": return new Ex($"tsql_stuff({Str(A(0))}, {Int(A(1))}, {Int(A(2))}, {Str(A(3))})", new SqlType("nvarchar", -1));
                case "str":
                    return new Ex($"tsql_str(({NumS(A(0))})::numeric" + (P.Count > 1 ? $", {Int(A(1))}" : "") + (P.Count > 2 ? $", {Int(A(2))}" : "") + ")", new SqlType("varchar", 10));
                // SQL Server's QUOTENAME doubles any ']' inside the name, takes an optional quote
                // character and returns NULL for input longer than 128 characters. This stub only
                // wraps the text in square brackets and ignores a second argument.
                case "quotename": return new Ex($"('[' || {Str(A(0))} || ']')", new SqlType("nvarchar", 258));
                case "ascii": case "unicode": return new Ex($"ascii({Str(A(0))})", SqlType.Int);
                case "char": case "nchar": return new Ex($"chr({Int(A(0))})", new SqlType("varchar", 1));
                case "concat": return new Ex("concat(" + string.Join(", ", P.Select(p => E(p, s).Sql)) + ")", new SqlType("nvarchar", -1));
                case "round":
                {
                    var x = A(0);
                    string n = P.Count > 1 ? Int(A(1)) : "0";
                    bool trunc = P.Count > 2 && A(2).Sql != "0";
                    var t = x.Type ?? SqlType.Decimal(38, 10);
                    if (x.StrLit != null) t = SqlType.Float;
                    string r = $"{(trunc ? "trunc" : "round")}(({NumS(x)})::numeric, {n})";
                    if (t.Name is "float" or "real") r += "::double precision";
                    else if (t.IsInteger) r += "::" + t.PgType;
                    return new Ex(r, t);
                }
                case "abs": case "sign": { var x = A(0); return new Ex($"{name}({NumS(x)})", x.Type); }
                case "ceiling": case "floor": { var x = A(0); return new Ex($"{(name == "ceiling" ? "ceil" : "floor")}({NumS(x)})", x.Type != null && x.Type.Name is "decimal" or "numeric" ? SqlType.Decimal(38, 0) : x.Type); }
                case "power": { var x = A(0); return new Ex($"power({NumS(x)}, {NumS(A(1))})", x.Type != null && x.Type.IsInteger ? SqlType.Int : SqlType.Float); }
                case "sqrt": case "exp": case "log": case "log10": case "sin": case "cos": case "tan":
                    return new Ex($"{(name == "log" ? "ln" : name)}(({NumS(A(0))})::double precision)", SqlType.Float);
                case "pi": return new Ex("pi()", SqlType.Float);
                // In SQL Server, RAND with a seed argument returns a repeatable value. Here any
                // argument is ignored and random() is always emitted.
                case "rand": return new Ex("random()", SqlType.Float);
                case "newid": return new Ex("gen_random_uuid()", new SqlType("uniqueidentifier"));
                case "isnumeric": { var x = A(0); return new Ex($"tsql_isnumeric({(x.Type != null && x.Type.IsNumeric ? "(" + x.Sql + ")::numeric" : Str(x))})", SqlType.Int); }
                case "ident_current": return new Ex($"tsql_ident_current({Str(A(0))})", SqlType.Decimal(38, 0));
                case "scope_identity": return new Ex("tsql_lastval()", SqlType.Decimal(38, 0));
                // SQL Server returns the table's own identity seed or increment, and NULL when the
                // table has no identity column. This stub gives 1 for every argument.
                case "ident_seed": case "ident_incr": return new Ex("1", SqlType.Decimal(38, 0));
                case "object_id":
                {
                    var x = A(0);
                    string n2 = x.StrLit != null ? Lit(ObjNameKey(x.StrLit)) : $"lower(regexp_replace({x.Sql}, '^.*\\.|\\[|\\]', '', 'g'))";
                    return new Ex($"(SELECT c.oid::int FROM pg_class c WHERE c.relname = {n2} AND (c.relnamespace = 'public'::regnamespace OR c.relnamespace = pg_my_temp_schema()) " +
                                  $"UNION ALL SELECT k.oid::int FROM pg_constraint k WHERE k.conname = {n2} AND k.connamespace = 'public'::regnamespace " +
                                  $"UNION ALL SELECT (hashtext(o.name) & 2147483647)::int FROM _tsql_objects o WHERE o.name = {n2} AND o.kind NOT IN ('U','V') LIMIT 1)", SqlType.Int);
                }
                case "objectproperty":
                {
                    var id = A(0); var prop = A(1);
                    // A property that is not listed matches no type, so an existing object yields
                    // 0. SQL Server's OBJECTPROPERTY returns NULL for a property it does not
                    // recognize.
                    string k = (prop.StrLit ?? "").ToLowerInvariant() switch
                    {
                        "isusertable" or "istable" => "'U'", "isview" => "'V'", "isprocedure" => "'P'",
                        "isscalarfunction" => "'FN'", "istablefunction" => "'IF','TF'", "istrigger" => "'TR'", _ => "''"
                    };
                    return new Ex($"(SELECT CASE WHEN btrim(o.xtype) IN ({k}) THEN 1 ELSE 0 END FROM sysobjects o WHERE o.id = {id.Sql} LIMIT 1)", SqlType.Int);
                }
                case "columnproperty":
                {
                    var id = A(0); var col = A(1); var prop = A(2);
                    if ((prop.StrLit ?? "").Equals("IsIdentity", StringComparison.OrdinalIgnoreCase))
                        return new Ex($"(SELECT CASE WHEN a.attidentity <> '' THEN 1 ELSE 0 END FROM pg_attribute a WHERE a.attrelid = ({id.Sql})::oid AND a.attname = lower({Str(col)}) LIMIT 1)", SqlType.Int);
                    // Only IsIdentity is answered. Every other property SQL Server's
                    // COLUMNPROPERTY supports, such as AllowsNull or Precision, gives NULL here.
                    return new Ex("NULL::integer", SqlType.Int);
                }
                case "object_name": return new Ex($"(SELECT name FROM sysobjects WHERE id = {A(0).Sql} LIMIT 1)", new SqlType("nvarchar", 128));
                case "db_name": return new Ex(Lit(Database), new SqlType("nvarchar", 128));
                case "schema_name": return new Ex("'dbo'::text", new SqlType("nvarchar", 128)); // one schema: every object is dbo's (schema_id 1)
                case "db_id": return new Ex("(SELECT oid::int FROM pg_database WHERE datname = current_database())", new SqlType("smallint"));
                // These always give the fixed text 'sa', whereas SQL Server returns the name of
                // the current login or database user.
                case "user_name": case "suser_name": case "suser_sname": case "current_user": return new Ex("'sa'::text", new SqlType("nvarchar", 128));
                case "host_name": return new Ex(Lit(Environment.MachineName), new SqlType("nvarchar", 128)); // clients connect from this machine only (127.0.0.1)
                // SQL Server returns the application name the client set on its connection. Here
                // the text is fixed whatever the client sent.
                case "app_name": return new Ex("'Zenbevel'::text", new SqlType("nvarchar", 128));
                // Every property name gives the same fixed text and the argument is ignored. SQL
                // Server returns the value of the named property, or NULL for a name it does not
                // know.
                case "serverproperty": return new Ex("'ZENBEVEL'::text", new SqlType("nvarchar", 128));
                case "error_message": return Var("@@error_message");
                case "error_number": return Var("@@error");
                // In SQL Server, ERROR_SEVERITY, ERROR_STATE and ERROR_LINE describe the error
                // caught by the CATCH block and are NULL outside one. Here they are the fixed
                // values 16, 1 and 1.
                case "error_severity": return new Ex("16", SqlType.Int);
                case "error_state": return new Ex("1", SqlType.Int);
                case "error_line": return new Ex("1", SqlType.Int);
                // SQL Server gives the name of the procedure or trigger where the caught error
                // occurred. This stub always gives NULL.
                case "error_procedure": return new Ex("NULL::text", SqlType.NVarChar());
                case "format":
                {
                    var x = A(0);
                    // FORMAT's pattern and culture arguments are ignored, so the value is only
                    // turned into text. SQL Server applies the .NET format pattern and culture.
                    return new Ex($"tsql_text({x.Sql})", SqlType.NVarChar());
                }
            }
        }
        // a user function of the schema
        string fname = name;
        var fn = host.Lookup(fname);
        var args = P.Select(p => E(p, s)).ToList();
        var types = fn?.Columns;
        var argSql = new List<string>();
        var ptypes = FunctionParamTypes(fn);
        for (int i = 0; i < args.Count; i++)
            argSql.Add(ptypes != null && i < ptypes.Count ? "(" + Coerce(args[i], ptypes[i]) + ")::" + ptypes[i].PgType : args[i].Sql);
        return new Ex(Q(fname) + "(" + string.Join(", ", argSql) + ")", fn?.Columns.FirstOrDefault()?.Type);
    }

    public static string ObjNameKey(string s)
    {
        s = s.Trim();
        var parts = s.Split('.');
        var b = parts[^1].Trim('[', ']', '"');
        return b.ToLowerInvariant();
    }

    /// <summary>Parameter types of a stored function (from its T-SQL text).</summary>
    List<SqlType> FunctionParamTypes(CatTable fn)
    {
        if (fn?.Definition == null) return null;
        lock (paramLock) if (paramCache.TryGetValue(fn.Definition, out var l0)) return l0;
        List<SqlType> l;
        var parser = new TSql160Parser(true);
        var frag = parser.Parse(new StringReader(fn.Definition), out var errs);
        l = null;
        foreach (var b in (frag as TSqlScript)?.Batches ?? new List<TSqlBatch>())
            foreach (var st in b.Statements)
                if (st is FunctionStatementBody fb) l = fb.Parameters.Select(p => TypeOf(p.DataType)).ToList();
        lock (paramLock) paramCache[fn.Definition] = l;
        return l;
    }
    static readonly Dictionary<string, List<SqlType>> paramCache = new();
    static readonly object paramLock = new();

    // ---------------- INSERT / UPDATE / DELETE ----------------

    (string rel, string key, CatTable tab) Target(TableReference t)
    {
        switch (t)
        {
            case NamedTableReference n:
                {
                    var key = ObjKey(n.SchemaObject);
                    if (n.SchemaObject.DatabaseIdentifier != null && host.OtherDatabaseTable(n.SchemaObject.DatabaseIdentifier.Value, key, out _) != null)
                        throw new TsqlError(4701, $"The SQL Server stand-in writes only to the database of the connection, not to '{n.SchemaObject.DatabaseIdentifier.Value}.{n.SchemaObject.BaseIdentifier.Value}'.");
                    return (Q(key), key, host.Lookup(key));
                }
            case VariableTableReference v:
                { var key = "@" + v.Variable.Name.TrimStart('@').ToLowerInvariant(); return (Q(key), key, host.Lookup(key)); }
        }
        throw new TsqlError(102, "Target form not handled: " + t.GetType().Name);
    }

    void InsertStmt(InsertSpecification ins, WithCtesAndXmlNamespaces w)
    {
        cmd.CurCmd = 0xC3;
        var scope = new Scope(null);
        string with = With(w, scope);
        var (rel, key, tab) = Target(ins.Target);
        List<CatColumn> cols;
        if (ins.Columns.Count > 0)
            cols = ins.Columns.Select(c => { var n = c.MultiPartIdentifier.Identifiers[^1].Value; return tab?.Find(n) ?? new CatColumn { Name = n }; }).ToList();
        else if (tab != null) cols = tab.Columns.Where(c => !c.Identity).ToList();
        else cols = null;
        if (cols != null && cols.Any(c => c.Identity)) cmd.IdentityTable = key;
        var sb = new StringBuilder(with + "INSERT INTO " + rel);
        if (cols != null) sb.Append(" (" + string.Join(", ", cols.Select(c => Q(c.Name))) + ")");
        switch (ins.InsertSource)
        {
            case ValuesInsertSource v when v.IsDefaultValues: sb.Append(" DEFAULT VALUES"); break;
            case ValuesInsertSource v:
                sb.Append(" VALUES ");
                sb.Append(string.Join(", ", v.RowValues.Select(r => "(" + string.Join(", ", r.ColumnValues.Select((x, i) =>
                {
                    var e = E(x, scope);
                    if (cols != null && i < cols.Count && cols[i].Type != null) return AssignConv(e, cols[i].Type);
                    return e.Sql;
                })) + ")")));
                break;
            case SelectInsertSource si:
            {
                var q = Query(si.Select, scope, true);
                if (cols != null && q.Cols != null && q.Cols.Count == cols.Count)
                {
                    var items = new List<string>(); bool wrap = false;
                    for (int i = 0; i < cols.Count; i++)
                    {
                        string src = "_s." + PgAliasOf(q.Cols[i], i);
                        string c = cols[i].Type != null ? AssignConv(new Ex(src, q.Cols[i].Type), cols[i].Type) : src;
                        if (c != src) wrap = true;
                        items.Add(c);
                    }
                    sb.Append(wrap ? " SELECT " + string.Join(", ", items) + " FROM (" + q.Sql + ") AS _s" : " " + q.Sql);
                }
                else sb.Append(" " + q.Sql);
                break;
            }
            default: throw new TsqlError(102, "INSERT source not handled: " + ins.InsertSource.GetType().Name);
        }
        if (ins.OutputClause != null) Returning(ins.OutputClause, sb, tab);
        cmd.Sql = sb.ToString();
    }

    void Returning(OutputClause oc, StringBuilder sb, CatTable tab)
    {
        var items = new List<string>(); var cols = new List<CatColumn>();
        foreach (var el in oc.SelectColumns)
        {
            if (el is SelectScalarExpression se && se.Expression is ColumnReferenceExpression cr)
            {
                var n = cr.MultiPartIdentifier.Identifiers[^1].Value;
                var c = tab?.Find(n);
                string name = se.ColumnName?.Value ?? c?.Name ?? n;
                items.Add(Q(n) + " AS " + Q(name));
                cols.Add(new CatColumn { Name = name, Type = c?.Type });
            }
            else throw new TsqlError(102, "OUTPUT form not handled");
        }
        sb.Append(" RETURNING " + string.Join(", ", items));
        cmd.Cols = cols;
    }

    /// <summary>A value stored into a column: SQL Server's implicit conversion to the column type.</summary>
    string AssignConv(Ex e, SqlType t)
    {
        if (e.Sql == "DEFAULT" || e.IsNull) return e.Sql;
        if (e.Type == null && e.StrLit == null) return e.Sql;
        if (t.IsString && e.Type != null && !e.Type.IsString) return Coerce(e, t);
        if (!t.IsString && (e.StrLit != null || (e.Type != null && e.Type.IsString)))
        {
            if (t.IsInteger && e.StrLit == null) return $"trunc({Coerce(e, SqlType.Decimal(38, 10))})::{t.PgType}";
            return Coerce(e, t);
        }
        if (t.IsInteger && e.Type != null && !e.Type.IsInteger && e.Type.IsNumeric && e.Type.Name != "bit") return $"trunc({e.Sql})::{t.PgType}";
        if (t.Name == "bit" && e.Type != null && e.Type.Name != "bit" && e.Type.IsNumeric) return $"tsql_bit(({e.Sql})::numeric)";
        if (t.IsDate && e.Type != null && e.Type.IsNumeric) return Coerce(e, t);
        return e.Sql;
    }

    void UpdateStmt(UpdateSpecification u, WithCtesAndXmlNamespaces w)
    {
        cmd.CurCmd = 0xC5;
        var scope = new Scope(null);
        string with = With(w, scope);
        var (rel, key, tab) = Target(u.Target);
        string targetName = u.Target is NamedTableReference nt ? nt.SchemaObject.BaseIdentifier.Value : key;
        string from = null; string join = null;
        CatTable setTab = tab;
        if (u.FromClause != null)
        {
            from = string.Join(", ", u.FromClause.TableReferences.Select(t => TableRef(t, scope)));
            string srcName = SourceNameOf(u.FromClause, targetName);
            var src = scope.Sources.FirstOrDefault(x => string.Equals(x.Alias, srcName, StringComparison.OrdinalIgnoreCase));
            if (src != null)
            {
                join = "\"_t\".ctid = " + src.PgAlias + ".ctid";
                // the alias may name another table than the target's name says
                if (tab == null || src.Cols != null) setTab = src.Cols != null ? new CatTable { Columns = src.Cols } : tab;
                var realKey = FindAliasTable(u.FromClause, srcName);
                if (realKey != null) { rel = Q(realKey); key = realKey; setTab = host.Lookup(realKey) ?? setTab; }
            }
            else scope.Sources.Add(new Src { Alias = targetName, Cols = tab?.Columns, PgAlias = Q(targetName) });
        }
        else scope.Sources.Add(new Src { Alias = targetName, Cols = tab?.Columns, PgAlias = Q(targetName) });
        var sets = new List<string>();
        if (u.SetClauses.OfType<AssignmentSetClause>().Any(a => a.Variable != null))
        {
            // SQL Server accepts SET @variable = ... together with a FROM clause in one UPDATE.
            // This stub rejects that combination with an error.
            if (u.FromClause != null) throw new TsqlError(102, "UPDATE with variable assignment and FROM is not handled");
            var qu = new QuirkyUpdate { Rel = rel };
            foreach (var a in u.SetClauses.OfType<AssignmentSetClause>())
            {
                var e = E(a.NewValue, scope);
                if (a.Variable != null)
                {
                    var vt = host.VarType(a.Variable.Name);
                    qu.Steps.Add((a.Variable.Name, null, vt != null ? Cast(e, vt) : e.Sql, vt));
                    if (a.Column != null)
                    {
                        var col = setTab?.Find(a.Column.MultiPartIdentifier.Identifiers[^1].Value);
                        qu.Steps.Add((null, a.Column.MultiPartIdentifier.Identifiers[^1].Value, Var(a.Variable.Name).Sql, col?.Type ?? vt));
                    }
                }
                else
                {
                    string cn = a.Column.MultiPartIdentifier.Identifiers[^1].Value;
                    var col = setTab?.Find(cn);
                    qu.Steps.Add((null, cn, col?.Type != null ? AssignConv(e, col.Type) : e.Sql, col?.Type));
                }
            }
            if (u.WhereClause != null) qu.Where = B(u.WhereClause.SearchCondition, scope);
            cmd.Quirky = qu;
            cmd.Sql = "SELECT 1";
            return;
        }
        foreach (var sc in u.SetClauses)
        {
            if (sc is AssignmentSetClause a && a.Column != null)
            {
                string cn = a.Column.MultiPartIdentifier.Identifiers[^1].Value;
                var col = setTab?.Find(cn);
                var e = E(a.NewValue, scope);
                if (a.AssignmentKind != AssignmentKind.Equals)
                {
                    var cur = Column(a.Column, scope);
                    e = Arith(a.AssignmentKind switch
                    {
                        AssignmentKind.AddEquals => BinaryExpressionType.Add, AssignmentKind.SubtractEquals => BinaryExpressionType.Subtract,
                        AssignmentKind.MultiplyEquals => BinaryExpressionType.Multiply, _ => BinaryExpressionType.Divide
                    }, cur, e);
                }
                sets.Add(Q(cn) + " = " + (col?.Type != null ? AssignConv(e, col.Type) : e.Sql));
            }
            else throw new TsqlError(102, "SET form not handled in UPDATE");
        }
        var sb = new StringBuilder(with + "UPDATE " + rel + (join != null ? " AS \"_t\"" : "") + " SET " + string.Join(", ", sets));
        if (from != null) sb.Append(" FROM " + from);
        var conds = new List<string>();
        if (join != null) conds.Add(join);
        if (u.WhereClause != null) conds.Add("(" + B(u.WhereClause.SearchCondition, scope) + ")");
        if (u.TopRowFilter != null)
        {
            // SQL Server allows UPDATE TOP (n) together with a FROM clause. This stub throws for
            // that combination.
            if (from != null) throw new TsqlError(102, "UPDATE TOP with FROM not handled");
            conds.Add($"ctid IN (SELECT ctid FROM {rel} {(u.WhereClause != null ? "WHERE " + B(u.WhereClause.SearchCondition, scope) : "")} LIMIT {E(u.TopRowFilter.Expression, scope).Sql})");
        }
        if (conds.Count > 0) sb.Append(" WHERE " + string.Join(" AND ", conds));
        cmd.Sql = sb.ToString();
    }

    // The FROM source that is the UPDATE/DELETE target: the one named (or aliased) as the target, else,
    // as SQL Server binds it, the only reference to the target's table under an alias of its own.
    static string SourceNameOf(FromClause f, string target)
    {
        var aliases = new List<string>();
        bool named = false;
        void Walk(TableReference t)
        {
            switch (t)
            {
                case NamedTableReference n:
                    if (string.Equals(n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value, target, StringComparison.OrdinalIgnoreCase)) named = true;
                    else if (n.Alias != null && string.Equals(n.SchemaObject.BaseIdentifier.Value, target, StringComparison.OrdinalIgnoreCase)) aliases.Add(n.Alias.Value);
                    break;
                case JoinTableReference j: Walk(j.FirstTableReference); Walk(j.SecondTableReference); break;
                case JoinParenthesisTableReference p: Walk(p.Join); break;
            }
        }
        foreach (var t in f.TableReferences) Walk(t);
        return !named && aliases.Count == 1 ? aliases[0] : target;
    }

    static string FindAliasTable(FromClause f, string alias)
    {
        string found = null;
        void Walk(TableReference t)
        {
            switch (t)
            {
                case NamedTableReference n:
                    if (string.Equals(n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value, alias, StringComparison.OrdinalIgnoreCase)) found ??= ObjKey(n.SchemaObject);
                    break;
                case JoinTableReference j: Walk(j.FirstTableReference); Walk(j.SecondTableReference); break;
                case JoinParenthesisTableReference p: Walk(p.Join); break;
            }
        }
        foreach (var t in f.TableReferences) Walk(t);
        return found;
    }

    void DeleteStmt(DeleteSpecification d, WithCtesAndXmlNamespaces w)
    {
        cmd.CurCmd = 0xC4;
        var scope = new Scope(null);
        string with = With(w, scope);
        var (rel, key, tab) = Target(d.Target);
        string targetName = d.Target is NamedTableReference nt ? nt.SchemaObject.BaseIdentifier.Value : key;
        var sb = new StringBuilder(with + "DELETE FROM ");
        var conds = new List<string>();
        if (d.FromClause != null)
        {
            string from = string.Join(", ", d.FromClause.TableReferences.Select(t => TableRef(t, scope)));
            string srcName = SourceNameOf(d.FromClause, targetName);
            var src = scope.Sources.FirstOrDefault(x => string.Equals(x.Alias, srcName, StringComparison.OrdinalIgnoreCase));
            if (src != null)
            {
                var realKey = FindAliasTable(d.FromClause, srcName);
                if (realKey != null) rel = Q(realKey);
                sb.Append(rel + " AS \"_t\" USING " + from);
                conds.Add("\"_t\".ctid = " + src.PgAlias + ".ctid");
            }
            else
            {
                sb.Append(rel + " USING " + from);
                scope.Sources.Add(new Src { Alias = targetName, Cols = tab?.Columns, PgAlias = Q(targetName) });
            }
        }
        else
        {
            sb.Append(rel);
            scope.Sources.Add(new Src { Alias = targetName, Cols = tab?.Columns, PgAlias = Q(targetName) });
        }
        if (d.WhereClause != null) conds.Add("(" + B(d.WhereClause.SearchCondition, scope) + ")");
        if (d.TopRowFilter != null)
            conds.Add($"ctid IN (SELECT ctid FROM {rel} {(d.WhereClause != null ? "WHERE " + B(d.WhereClause.SearchCondition, scope) : "")} LIMIT {E(d.TopRowFilter.Expression, scope).Sql})");
        if (conds.Count > 0) sb.Append(" WHERE " + string.Join(" AND ", conds));
        cmd.Sql = sb.ToString();
    }
}
