// Stand-in for SQL Server (for the program's tests and start): the catalog of tables, views,
// procedures and functions with their SQL Server spellings and types, kept beside the
// PostgreSQL objects in side tables, and the helper functions the translated SQL calls.
using Npgsql;

namespace SqlServerStandIn;

/// <summary>
/// Keeps, for each database name, a cached list of the tables, views and routines that SQL Server
/// would hold in its own system catalog. Here the list is built from PostgreSQL's pg_class and
/// pg_attribute, joined with the side tables _tsql_columns and _tsql_objects, which keep the SQL
/// Server spellings, types and routine texts. Get and All rebuild the cache through Ensure whenever
/// the process-wide Version has moved. Check forces a rebuild when the _tsql_gen generation read
/// from the database differs. So a change made by another process shows only at the next Check,
/// while SQL Server sees a committed catalog change at once.
/// </summary>
public sealed class CatColumn
{
    public string Name;      // as SQL Server spells it
    public SqlType Type;
    public bool Identity;
    public string Pg => Translator.Q(Name);
}

public sealed class CatTable
{
    public string Name;      // as spelled
    public string Kind;      // U table, V view, P procedure, FN scalar function, IF inline table function, TF table function
    public List<CatColumn> Columns = new();
    public string Definition; // T-SQL text of procedures and functions
    public CatColumn Find(string name) => Columns.FirstOrDefault(c => string.Equals(c.Name?.TrimEnd(), name?.TrimEnd(), StringComparison.OrdinalIgnoreCase));
}

public sealed class Catalog
{
    static readonly Dictionary<string, Catalog> ByDb = new(StringComparer.OrdinalIgnoreCase);
    static readonly object Lock = new();
    public static int Version;
    int loadedVersion = -1;
    public readonly string Database;
    Dictionary<string, CatTable> objects = new(StringComparer.OrdinalIgnoreCase);

    Catalog(string db) { Database = db; }
    public static Catalog For(string db)
    {
        lock (Lock)
        {
            if (!ByDb.TryGetValue(db, out var c)) ByDb[db] = c = new Catalog(db);
            return c;
        }
    }

    /// <summary>The catalog changed: this process reloads, and other processes see the new generation.</summary>
    public static void Invalidate(NpgsqlConnection pg)
    {
        Interlocked.Increment(ref Version);
        try { using var c = new NpgsqlCommand("SELECT nextval('_tsql_gen')", pg); c.ExecuteScalar(); } catch (PostgresException) { }
    }

    string generation;
    /// <summary>Reloads when another process (a script run, a re-made database) changed the catalog.</summary>
    public void Check(NpgsqlConnection pg)
    {
        string g;
        using (var c = new NpgsqlCommand("SELECT (SELECT oid FROM pg_database WHERE datname = current_database())::text || ':' || last_value::text FROM _tsql_gen", pg))
            g = c.ExecuteScalar() as string;
        if (g != generation) { lock (this) { generation = g; loadedVersion = -1; } }
    }

    public CatTable Get(NpgsqlConnection pg, string name)
    {
        Ensure(pg);
        return objects.TryGetValue(name, out var t) ? t : null;
    }

    public IEnumerable<CatTable> All(NpgsqlConnection pg) { Ensure(pg); return objects.Values; }

    void Ensure(NpgsqlConnection pg)
    {
        if (loadedVersion == Version) return;
        lock (this)
        {
            int v = Version;
            if (loadedVersion == v) return;
            var objs = new Dictionary<string, CatTable>(StringComparer.OrdinalIgnoreCase);
            var spelled = new Dictionary<string, (string name, string type, bool ident)>(StringComparer.OrdinalIgnoreCase);
            using (var cmd = new NpgsqlCommand("SELECT tbl, col, spelled, sqltype, ident FROM _tsql_columns ORDER BY tbl, ord", pg))
            using (var r = cmd.ExecuteReader())
                while (r.Read()) spelled[r.GetString(0) + "." + r.GetString(1)] = (r.GetString(2), r.GetString(3), r.GetBoolean(4));
            var objSpell = new Dictionary<string, (string spelled, string kind, string def)>(StringComparer.OrdinalIgnoreCase);
            using (var cmd = new NpgsqlCommand("SELECT name, spelled, kind, definition FROM _tsql_objects", pg))
            using (var r = cmd.ExecuteReader())
                while (r.Read()) objSpell[r.GetString(0)] = (r.GetString(1), r.GetString(2), r.IsDBNull(3) ? null : r.GetString(3));
            const string q = @"SELECT c.relname::text, a.attname::text, format_type(a.atttypid, a.atttypmod), c.relkind::text, a.attidentity <> ''
                FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_namespace n ON n.oid = c.relnamespace
                WHERE n.nspname = 'public' AND a.attnum > 0 AND NOT a.attisdropped AND c.relkind IN ('r','v','m','p')
                  AND c.relname NOT LIKE '\_tsql\_%' ORDER BY c.relname, a.attnum";
            using (var cmd = new NpgsqlCommand(q, pg))
            using (var r = cmd.ExecuteReader())
                while (r.Read())
                {
                    string tn = r.GetString(0), cn = r.GetString(1), pgt = r.GetString(2);
                    if (!objs.TryGetValue(tn, out var t))
                    {
                        // A relation with no row in _tsql_objects keeps the name PostgreSQL
                        // stores, normally all lower case, where SQL Server reports the name as it
                        // was written at creation. Materialized views and partitioned tables ('m',
                        // 'p') are listed as kind U, as plain tables.
                        objs[tn] = t = new CatTable { Name = objSpell.TryGetValue(tn, out var os) ? os.spelled : tn, Kind = r.GetString(3) == "v" ? "V" : "U" };
                    }
                    var col = new CatColumn { Identity = r.GetBoolean(4) };
                    // A column missing from _tsql_columns likewise keeps PostgreSQL's name and
                    // gets its type from TypeOfPg, not the SQL Server type it was declared with.
                    if (spelled.TryGetValue(tn + "." + cn, out var sp)) { col.Name = sp.name; col.Type = sp.type == "" ? TypeOfPg(pgt) : Translator.ParseTypeText(sp.type); col.Identity |= sp.ident; }
                    else { col.Name = cn; col.Type = TypeOfPg(pgt); }
                    t.Columns.Add(col);
                }
            // Procedures and functions have no PostgreSQL relation behind them here. Their entries
            // come from _tsql_objects alone, with result columns only where _tsql_columns holds
            // rows under their name.
            foreach (var kv in objSpell)
                if (!objs.ContainsKey(kv.Key) && kv.Value.kind != "U" && kv.Value.kind != "V")
                {
                    var ft = objs[kv.Key] = new CatTable { Name = kv.Value.spelled, Kind = kv.Value.kind, Definition = kv.Value.def };
                    foreach (var sp in spelled.Where(x => x.Key.StartsWith(kv.Key + ".", StringComparison.OrdinalIgnoreCase)))
                        ft.Columns.Add(new CatColumn { Name = sp.Value.name, Type = Translator.ParseTypeText(sp.Value.type) });
                }
                else if (objs.TryGetValue(kv.Key, out var t2)) t2.Definition = kv.Value.def;
            objects = objs;
            loadedVersion = v;
        }
    }

    /// <summary>
    /// Character varying, character and text always come back as the Unicode nvarchar and nchar,
    /// with text as nvarchar(max), so a column SQL Server would report as varchar reads as nvarchar
    /// here. A numeric with no precision becomes decimal(38,10), while a SQL Server decimal
    /// declared with no precision is decimal(18,0). For example 'character varying(50)' gives
    /// nvarchar(50) and 'numeric(12,2)' gives decimal(12,2).
    /// </summary>
    public static SqlType TypeOfPg(string pgt)
    {
        var m = System.Text.RegularExpressions.Regex.Match(pgt, @"^([a-z ]+?)(?:\((\d+)(?:,(\d+))?\))?(\[\])?$");
        string b = m.Success ? m.Groups[1].Value : pgt;
        int a1 = m.Success && m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : -1;
        int a2 = m.Success && m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : 0;
        return b switch
        {
            "character varying" => new SqlType("nvarchar", a1),
            "character" => new SqlType("nchar", a1),
            "text" => new SqlType("nvarchar", -1),
            "numeric" => a1 > 0 ? SqlType.Decimal(a1, a2) : new SqlType("decimal", -1, 38, 10),
            "timestamp without time zone" => SqlType.DateTime,
            _ => SqlType.FromPg(b)
        };
    }

    /// <summary>Side tables and helper functions, made once in each database.</summary>
    public const string SetupSql = @"
CREATE TABLE IF NOT EXISTS _tsql_columns (tbl text, col text, spelled text, sqltype text, ident boolean DEFAULT false, ord int DEFAULT 0, PRIMARY KEY (tbl, col));
ALTER TABLE _tsql_columns ADD COLUMN IF NOT EXISTS ord int DEFAULT 0;
CREATE SEQUENCE IF NOT EXISTS _tsql_gen;
CREATE TABLE IF NOT EXISTS _tsql_objects (name text PRIMARY KEY, spelled text, kind text, definition text, created timestamp DEFAULT localtimestamp);
CREATE OR REPLACE FUNCTION tsql_num(v text) RETURNS numeric LANGUAGE plpgsql IMMUTABLE AS $$
BEGIN
  IF v IS NULL THEN RETURN NULL; END IF;
  v := btrim(v);
  IF v = '' THEN RETURN 0; END IF;
  IF lower(v) = 'true' THEN RETURN 1; END IF;
  IF lower(v) = 'false' THEN RETURN 0; END IF;
  RETURN v::numeric;
EXCEPTION WHEN others THEN
  RAISE EXCEPTION 'Conversion failed when converting the varchar value ''%'' to data type int.', v USING ERRCODE = '22018';
END $$;
CREATE OR REPLACE FUNCTION tsql_num_try(v text) RETURNS numeric LANGUAGE plpgsql IMMUTABLE AS $$
BEGIN RETURN tsql_num(v); EXCEPTION WHEN others THEN RETURN NULL; END $$;
CREATE OR REPLACE FUNCTION tsql_num(v numeric) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT v $$;
CREATE OR REPLACE FUNCTION tsql_bit(v text) RETURNS smallint LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN v IS NULL THEN NULL WHEN lower(btrim(v)) IN ('true','yes') THEN 1 WHEN lower(btrim(v)) IN ('false','no','') THEN 0
              WHEN tsql_num(v) <> 0 THEN 1 ELSE 0 END::smallint $$;
CREATE OR REPLACE FUNCTION tsql_bit(v numeric) RETURNS smallint LANGUAGE sql IMMUTABLE AS $$ SELECT CASE WHEN v IS NULL THEN NULL WHEN v <> 0 THEN 1 ELSE 0 END::smallint $$;
CREATE OR REPLACE FUNCTION tsql_date(v text) RETURNS timestamp LANGUAGE plpgsql STABLE AS $$
BEGIN
  IF v IS NULL THEN RETURN NULL; END IF;
  v := btrim(v);
  IF v = '' THEN RETURN '1900-01-01'::timestamp; END IF;
  IF v ~ '^\d{8}$' THEN RETURN to_timestamp(v, 'YYYYMMDD')::timestamp; END IF;
  IF v ~ '^\d{1,2}/[A-Za-z]{3,9}/\d{2,4}' THEN v := replace(v, '/', ' '); END IF;
  RETURN v::timestamp;
EXCEPTION WHEN others THEN
  RAISE EXCEPTION 'Conversion failed when converting date and/or time from character string.' USING ERRCODE = '22007';
END $$;
CREATE OR REPLACE FUNCTION tsql_date(v text, style int) RETURNS timestamp LANGUAGE plpgsql STABLE AS $$
BEGIN
  IF v IS NULL THEN RETURN NULL; END IF;
  IF v ~ '[A-Za-z]{3}' THEN RETURN tsql_date(v); END IF;
  IF style IN (103, 3) THEN RETURN to_timestamp(btrim(v), 'DD/MM/YYYY HH24:MI:SS')::timestamp; END IF;
  IF style IN (104, 4) THEN RETURN to_timestamp(btrim(v), 'DD.MM.YYYY')::timestamp; END IF;
  IF style IN (105, 5) THEN RETURN to_timestamp(btrim(v), 'DD-MM-YYYY')::timestamp; END IF;
  RETURN tsql_date(v);
END $$;
CREATE OR REPLACE FUNCTION tsql_date(v timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$ SELECT v $$;
CREATE OR REPLACE FUNCTION tsql_date(v timestamp, style int) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$ SELECT v $$;
CREATE OR REPLACE FUNCTION tsql_date(v numeric) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$ SELECT '1900-01-01'::timestamp + v * interval '1 day' $$;
CREATE OR REPLACE FUNCTION tsql_datestr(d timestamp, style int) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE style
    WHEN 1 THEN to_char(d, 'MM/DD/YY') WHEN 101 THEN to_char(d, 'MM/DD/YYYY')
    WHEN 2 THEN to_char(d, 'YY.MM.DD') WHEN 102 THEN to_char(d, 'YYYY.MM.DD')
    WHEN 3 THEN to_char(d, 'DD/MM/YY') WHEN 103 THEN to_char(d, 'DD/MM/YYYY')
    WHEN 4 THEN to_char(d, 'DD.MM.YY') WHEN 104 THEN to_char(d, 'DD.MM.YYYY')
    WHEN 5 THEN to_char(d, 'DD-MM-YY') WHEN 105 THEN to_char(d, 'DD-MM-YYYY')
    WHEN 6 THEN to_char(d, 'DD Mon YY') WHEN 106 THEN to_char(d, 'DD Mon YYYY')
    WHEN 7 THEN to_char(d, 'Mon DD, YY') WHEN 107 THEN to_char(d, 'Mon DD, YYYY')
    WHEN 8 THEN to_char(d, 'HH24:MI:SS') WHEN 108 THEN to_char(d, 'HH24:MI:SS')
    WHEN 10 THEN to_char(d, 'MM-DD-YY') WHEN 110 THEN to_char(d, 'MM-DD-YYYY')
    WHEN 11 THEN to_char(d, 'YY/MM/DD') WHEN 111 THEN to_char(d, 'YYYY/MM/DD')
    WHEN 12 THEN to_char(d, 'YYMMDD') WHEN 112 THEN to_char(d, 'YYYYMMDD')
    WHEN 13 THEN to_char(d, 'DD Mon YYYY HH24:MI:SS:MS') WHEN 113 THEN to_char(d, 'DD Mon YYYY HH24:MI:SS:MS')
    WHEN 14 THEN to_char(d, 'HH24:MI:SS:MS') WHEN 114 THEN to_char(d, 'HH24:MI:SS:MS')
    WHEN 20 THEN to_char(d, 'YYYY-MM-DD HH24:MI:SS') WHEN 120 THEN to_char(d, 'YYYY-MM-DD HH24:MI:SS')
    WHEN 21 THEN to_char(d, 'YYYY-MM-DD HH24:MI:SS.MS') WHEN 121 THEN to_char(d, 'YYYY-MM-DD HH24:MI:SS.MS')
    WHEN 23 THEN to_char(d, 'YYYY-MM-DD') WHEN 126 THEN to_char(d, 'YYYY-MM-DD""T""HH24:MI:SS.MS')
    WHEN 9 THEN to_char(d, 'Mon FMDD YYYY FMHH12:MI:SS:MSAM') WHEN 109 THEN to_char(d, 'Mon DD YYYY FMHH12:MI:SS:MSAM')
    ELSE to_char(d, 'Mon DD YYYY') || ' ' || lpad(to_char(d, 'FMHH12:MI'), 5) || to_char(d, 'AM') END $$;
CREATE OR REPLACE FUNCTION tsql_datestr(d text, style int) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT d $$;
CREATE OR REPLACE FUNCTION tsql_datediff(part text, a timestamp, b timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE lower(part)
    WHEN 'year' THEN (extract(year from b) - extract(year from a))::int
    WHEN 'quarter' THEN ((extract(year from b) - extract(year from a)) * 4 + extract(quarter from b) - extract(quarter from a))::int
    WHEN 'month' THEN ((extract(year from b) - extract(year from a)) * 12 + extract(month from b) - extract(month from a))::int
    WHEN 'day' THEN (b::date - a::date)
    WHEN 'week' THEN ((b::date - extract(dow from b)::int) - (a::date - extract(dow from a)::int)) / 7
    WHEN 'hour' THEN (extract(epoch from date_trunc('hour', b) - date_trunc('hour', a)) / 3600)::int
    WHEN 'minute' THEN (extract(epoch from date_trunc('minute', b) - date_trunc('minute', a)) / 60)::int
    WHEN 'second' THEN (extract(epoch from date_trunc('second', b) - date_trunc('second', a)))::int
    ELSE least(greatest(extract(epoch from b - a) * 1000, -2147483648), 2147483647)::int END $$;
CREATE OR REPLACE FUNCTION tsql_dateadd(part text, n numeric, d timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE lower(part)
    WHEN 'year' THEN d + make_interval(years => trunc(n)::int)
    WHEN 'quarter' THEN d + make_interval(months => 3 * trunc(n)::int)
    WHEN 'month' THEN d + make_interval(months => trunc(n)::int)
    WHEN 'week' THEN d + make_interval(days => 7 * trunc(n)::int)
    WHEN 'hour' THEN d + trunc(n) * interval '1 hour'
    WHEN 'minute' THEN d + trunc(n) * interval '1 minute'
    WHEN 'second' THEN d + trunc(n) * interval '1 second'
    WHEN 'millisecond' THEN d + trunc(n) * interval '1 millisecond'
    ELSE d + trunc(n) * interval '1 day' END $$;
CREATE OR REPLACE FUNCTION tsql_datepart(part text, d timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE lower(part)
    WHEN 'weekday' THEN extract(dow from d)::int + 1
    WHEN 'dayofyear' THEN extract(doy from d)::int
    WHEN 'week' THEN ((extract(doy from d)::int + extract(dow from date_trunc('year', d))::int - 1) / 7) + 1
    WHEN 'millisecond' THEN (extract(milliseconds from d)::int % 1000)
    ELSE (CASE lower(part) WHEN 'year' THEN extract(year from d) WHEN 'quarter' THEN extract(quarter from d)
      WHEN 'month' THEN extract(month from d) WHEN 'day' THEN extract(day from d) WHEN 'hour' THEN extract(hour from d)
      WHEN 'minute' THEN extract(minute from d) WHEN 'second' THEN floor(extract(second from d)) END)::int END $$;
CREATE OR REPLACE FUNCTION tsql_datename(part text, d timestamp) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE lower(part) WHEN 'month' THEN to_char(d, 'FMMonth') WHEN 'weekday' THEN to_char(d, 'FMDay')
    ELSE tsql_datepart(part, d)::text END $$;
CREATE OR REPLACE FUNCTION tsql_charindex(needle text, hay text, start int DEFAULT 1) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN needle IS NULL OR hay IS NULL THEN NULL
    WHEN coalesce(start, 1) <= 1 THEN strpos(lower(hay), lower(needle))
    WHEN strpos(lower(substr(hay, start)), lower(needle)) = 0 THEN 0
    ELSE strpos(lower(substr(hay, start)), lower(needle)) + start - 1 END $$;
CREATE OR REPLACE FUNCTION tsql_isnumeric(v text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN v ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END $$;
CREATE OR REPLACE FUNCTION tsql_isnumeric(v numeric) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT CASE WHEN v IS NULL THEN 0 ELSE 1 END $$;
CREATE OR REPLACE FUNCTION tsql_ident_current(t text) RETURNS numeric LANGUAGE plpgsql AS $$
DECLARE s text; v numeric; called boolean; rel regclass;
BEGIN
  rel := to_regclass(quote_ident(lower(regexp_replace(t, '^(\[?dbo\]?\.)', '', 'i'))));
  IF rel IS NULL THEN RETURN NULL; END IF;
  SELECT pg_get_serial_sequence(rel::text, a.attname) INTO s FROM pg_attribute a WHERE a.attrelid = rel AND a.attidentity <> '' LIMIT 1;
  IF s IS NULL THEN RETURN NULL; END IF;
  EXECUTE 'SELECT last_value, is_called FROM ' || s INTO v, called;
  IF NOT called THEN
    SELECT seqstart INTO v FROM pg_sequence WHERE seqrelid = s::regclass;
  END IF;
  RETURN v;
END $$;
CREATE OR REPLACE FUNCTION tsql_sync_identity(t text) RETURNS void LANGUAGE plpgsql AS $$
DECLARE rel regclass; col text; s text; m bigint; lv bigint; called boolean;
BEGIN
  rel := to_regclass(quote_ident(t));
  IF rel IS NULL THEN RETURN; END IF;
  SELECT a.attname INTO col FROM pg_attribute a WHERE a.attrelid = rel AND a.attidentity <> '' LIMIT 1;
  IF col IS NULL THEN RETURN; END IF;
  s := pg_get_serial_sequence(rel::text, col);
  EXECUTE format('SELECT max(%I) FROM %s', col, rel) INTO m;
  IF m IS NULL THEN RETURN; END IF;
  EXECUTE 'SELECT last_value, is_called FROM ' || s INTO lv, called;
  IF NOT called OR lv < m THEN PERFORM setval(s, m, true); END IF;
END $$;
CREATE OR REPLACE FUNCTION tsql_lastval() RETURNS numeric LANGUAGE plpgsql AS $$
BEGIN RETURN lastval(); EXCEPTION WHEN others THEN RETURN NULL; END $$;
CREATE OR REPLACE FUNCTION tsql_str(v numeric, len int DEFAULT 10, decs int DEFAULT 0) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT lpad(round(v, coalesce(decs, 0))::text, coalesce(len, 10)) $$;
CREATE OR REPLACE FUNCTION tsql_stuff(s text, st int, len int, ins text) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT overlay(s placing coalesce(ins, '') from st for len) $$;
CREATE OR REPLACE FUNCTION tsql_text(v anyelement) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT v::text $$;
CREATE OR REPLACE FUNCTION tsql_text(v timestamp) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT tsql_datestr(v, 0) $$;
CREATE OR REPLACE FUNCTION tsql_text(v numeric) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT v::text $$;
CREATE OR REPLACE FUNCTION tsql_text(v text) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT v $$;
CREATE OR REPLACE FUNCTION tsql_patindex(p text, s text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT coalesce((SELECT min(i) FROM generate_series(1, length(s)) i WHERE substr(s, i) ILIKE substr(p, 2)), 0) $$;
CREATE OR REPLACE VIEW sysobjects AS
  SELECT coalesce(o.spelled, c.relname::text) AS name, c.oid::int AS id,
         CASE c.relkind WHEN 'v' THEN 'V' WHEN 'S' THEN 'SO' ELSE 'U' END::varchar(2) AS xtype,
         CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END::varchar(2) AS type, 1 AS uid, c.oid::int AS parent_obj, localtimestamp AS crdate, 0 AS category
  FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace LEFT JOIN _tsql_objects o ON o.name = c.relname
  WHERE (n.nspname = 'public' OR c.relnamespace = pg_my_temp_schema()) AND c.relkind IN ('r','v') AND c.relname NOT LIKE '\_tsql\_%'
  UNION ALL
  SELECT o.spelled, (hashtext(o.name) & 2147483647)::int, o.kind::varchar(2), o.kind::varchar(2), 1, 0, o.created, 0
  FROM _tsql_objects o WHERE o.kind NOT IN ('U', 'V');
CREATE OR REPLACE VIEW ""sys.objects"" AS
  SELECT name, id AS object_id, xtype AS type, CASE btrim(xtype) WHEN 'U' THEN 'USER_TABLE' WHEN 'V' THEN 'VIEW' WHEN 'P' THEN 'SQL_STORED_PROCEDURE' ELSE 'SQL_SCALAR_FUNCTION' END AS type_desc,
         1 AS schema_id, crdate AS create_date, crdate AS modify_date, 0 AS is_ms_shipped, 0 AS parent_object_id FROM sysobjects;
CREATE OR REPLACE VIEW ""sys.views"" AS SELECT name, object_id, type, 1 AS schema_id, create_date, modify_date, is_ms_shipped FROM ""sys.objects"" WHERE btrim(type) = 'V';
CREATE OR REPLACE VIEW ""sys.procedures"" AS SELECT name, object_id, type, 1 AS schema_id, create_date, modify_date, is_ms_shipped FROM ""sys.objects"" WHERE btrim(type) = 'P';
CREATE OR REPLACE VIEW ""sys.tables"" AS SELECT name, object_id, type, 1 AS schema_id, create_date, modify_date, is_ms_shipped FROM ""sys.objects"" WHERE btrim(type) = 'U';
CREATE OR REPLACE VIEW syscolumns AS
  SELECT coalesce(s.spelled, a.attname::text) AS name, c.oid::int AS id, a.attnum::int AS colid, a.attnum::int AS colorder, coalesce(s.sqltype, format_type(a.atttypid, a.atttypmod)) AS typename
  FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_namespace n ON n.oid = c.relnamespace
  LEFT JOIN _tsql_columns s ON s.tbl = c.relname AND s.col = a.attname
  WHERE n.nspname = 'public' AND a.attnum > 0 AND NOT a.attisdropped AND c.relkind IN ('r','v');
CREATE OR REPLACE VIEW ""sys.columns"" AS SELECT name, id AS object_id, colid AS column_id FROM syscolumns;
CREATE OR REPLACE VIEW sysconstraints AS
  SELECT k.oid::int AS constid, k.conrelid::int AS id, coalesce(k.conkey[1], 0)::int AS colid, 0 AS status
  FROM pg_constraint k WHERE k.connamespace = 'public'::regnamespace;
CREATE OR REPLACE VIEW sysservers AS
  SELECT 0 AS srvid, 'ZENBEVEL'::text AS srvname, 'SQL Server'::text AS srvproduct, 'SQLOLEDB'::text AS providername, 'ZENBEVEL'::text AS datasource;
CREATE OR REPLACE VIEW sysdatabases AS SELECT datname::text AS name, oid::int AS dbid, localtimestamp AS crdate FROM pg_database WHERE NOT datistemplate;
CREATE OR REPLACE VIEW ""sys.databases"" AS SELECT name, dbid AS database_id, crdate AS create_date FROM sysdatabases;
CREATE OR REPLACE VIEW ""information_schema.tables"" AS
  SELECT current_database()::text AS table_catalog, 'dbo'::text AS table_schema, name AS table_name,
         CASE btrim(xtype) WHEN 'V' THEN 'VIEW' ELSE 'BASE TABLE' END AS table_type FROM sysobjects WHERE btrim(xtype) IN ('U','V');
CREATE OR REPLACE VIEW ""information_schema.columns"" AS
  SELECT current_database()::text AS table_catalog, 'dbo'::text AS table_schema, coalesce(o.spelled, c.relname::text) AS table_name,
         coalesce(s.spelled, a.attname::text) AS column_name, a.attnum::int AS ordinal_position,
         regexp_replace(coalesce(s.sqltype, format_type(a.atttypid, a.atttypmod)), '\(.*$', '') AS data_type,
         CASE WHEN a.attnotnull THEN 'NO' ELSE 'YES' END AS is_nullable,
         CASE WHEN a.atttypmod > 4 AND a.atttypid IN (1043, 1042) THEN a.atttypmod - 4 END AS character_maximum_length
  FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_namespace n ON n.oid = c.relnamespace
  LEFT JOIN _tsql_columns s ON s.tbl = c.relname AND s.col = a.attname LEFT JOIN _tsql_objects o ON o.name = c.relname
  WHERE n.nspname = 'public' AND a.attnum > 0 AND NOT a.attisdropped AND c.relkind IN ('r','v') AND c.relname NOT LIKE '\_tsql\_%';
CREATE OR REPLACE VIEW ""information_schema.routines"" AS
  SELECT current_database()::text AS routine_catalog, 'dbo'::text AS routine_schema, spelled AS routine_name,
         CASE kind WHEN 'P' THEN 'PROCEDURE' ELSE 'FUNCTION' END AS routine_type, definition AS routine_definition
  FROM _tsql_objects WHERE kind NOT IN ('U','V');
CREATE OR REPLACE VIEW ""information_schema.views"" AS
  SELECT current_database()::text AS table_catalog, 'dbo'::text AS table_schema, spelled AS table_name, definition AS view_definition FROM _tsql_objects WHERE kind = 'V';
";
}
