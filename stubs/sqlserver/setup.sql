-- SQL Server stand-in: what the PostgreSQL cluster needs to answer translated T-SQL
-- (schema tsql: collation, T-SQL functions and operators, catalog views). Run at every start.
CREATE SCHEMA IF NOT EXISTS tsql;
CREATE SCHEMA IF NOT EXISTS master;
DO $$ BEGIN
  CREATE COLLATION tsql.ci (provider = icu, locale = 'und-u-ks-level2', deterministic = false);
EXCEPTION WHEN duplicate_object THEN NULL; END $$;

CREATE TABLE IF NOT EXISTS tsql.names (lname text PRIMARY KEY, name text NOT NULL);
CREATE TABLE IF NOT EXISTS tsql.procs (schema_name text, lname text, name text, body text, created timestamp DEFAULT localtimestamp, PRIMARY KEY (schema_name, lname));
CREATE TABLE IF NOT EXISTS tsql.databases (lname text PRIMARY KEY, name text NOT NULL, filename text, created timestamp DEFAULT localtimestamp);
INSERT INTO tsql.databases (lname, name) VALUES ('master', 'master') ON CONFLICT DO NOTHING;

-- '+' on strings, text compared with numbers, bit compared with 0/1
CREATE OR REPLACE FUNCTION tsql.textcat(a text, b text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS 'SELECT a || b';
DO $$ BEGIN
  CREATE OPERATOR tsql.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = tsql.textcat);
EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END $$;

CREATE OR REPLACE FUNCTION tsql.tnum(a text) RETURNS numeric LANGUAGE sql IMMUTABLE STRICT AS $$SELECT nullif(trim(a), '')::numeric$$;
DO $$
DECLARE op text; fn text;
BEGIN
  FOREACH op IN ARRAY ARRAY['=', '<>', '<', '>', '<=', '>='] LOOP
    fn := CASE op WHEN '=' THEN 'eq' WHEN '<>' THEN 'ne' WHEN '<' THEN 'lt' WHEN '>' THEN 'gt' WHEN '<=' THEN 'le' ELSE 'ge' END;
    EXECUTE format('CREATE OR REPLACE FUNCTION tsql.tn_%s(a text, b numeric) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', fn, 'SELECT tsql.tnum(a) ' || op || ' b');
    EXECUTE format('CREATE OR REPLACE FUNCTION tsql.nt_%s(a numeric, b text) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', fn, 'SELECT a ' || op || ' tsql.tnum(b)');
    EXECUTE format('CREATE OR REPLACE FUNCTION tsql.bi_%s(a boolean, b integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', fn, 'SELECT a::integer ' || op || ' b');
    EXECUTE format('CREATE OR REPLACE FUNCTION tsql.ib_%s(a integer, b boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', fn, 'SELECT a ' || op || ' b::integer');
    BEGIN EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = text, RIGHTARG = numeric, FUNCTION = tsql.tn_%s)', op, fn); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END;
    BEGIN EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = numeric, RIGHTARG = text, FUNCTION = tsql.nt_%s)', op, fn); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END;
    BEGIN EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = tsql.bi_%s)', op, fn); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END;
    BEGIN EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = tsql.ib_%s)', op, fn); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END;
  END LOOP;
END $$;
-- arithmetic between text holding numbers and numbers (SQL Server converts the text)
DO $$
DECLARE op text; fn text;
BEGIN
  FOREACH op IN ARRAY ARRAY['+', '-', '*', '/'] LOOP
    fn := CASE op WHEN '+' THEN 'add' WHEN '-' THEN 'sub' WHEN '*' THEN 'mul' ELSE 'div' END;
    EXECUTE format('CREATE OR REPLACE FUNCTION tsql.tn_%s(a text, b numeric) RETURNS numeric LANGUAGE sql IMMUTABLE AS %L', fn, 'SELECT tsql.tnum(a) ' || op || ' b');
    EXECUTE format('CREATE OR REPLACE FUNCTION tsql.nt_%s(a numeric, b text) RETURNS numeric LANGUAGE sql IMMUTABLE AS %L', fn, 'SELECT a ' || op || ' tsql.tnum(b)');
    BEGIN EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = text, RIGHTARG = numeric, FUNCTION = tsql.tn_%s)', op, fn); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END;
    BEGIN EXECUTE format('CREATE OPERATOR tsql.%s (LEFTARG = numeric, RIGHTARG = text, FUNCTION = tsql.nt_%s)', op, fn); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END;
  END LOOP;
END $$;
-- 1/0 stored into bit columns
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;
-- text stored into number, date, bit and uniqueidentifier columns (INSERT, UPDATE ... SET): SQL Server converts it
DO $$
DECLARE s text; t text;
BEGIN
  FOREACH s IN ARRAY ARRAY['text', 'character varying', 'character'] LOOP
    FOREACH t IN ARRAY ARRAY['smallint', 'integer', 'bigint', 'numeric', 'real', 'double precision', 'timestamp', 'date', 'boolean', 'uuid'] LOOP
      BEGIN EXECUTE format('CREATE CAST (%s AS %s) WITH INOUT AS ASSIGNMENT', s, t); EXCEPTION WHEN duplicate_object THEN NULL; END;
    END LOOP;
  END LOOP;
END $$;

-- functions
CREATE OR REPLACE FUNCTION tsql.len(a text) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$SELECT length(rtrim(a, ' '))$$;
CREATE OR REPLACE FUNCTION tsql.len(a numeric) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$SELECT length(a::text)$$;
CREATE OR REPLACE FUNCTION tsql.charindex(f text, s text) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$SELECT strpos(lower(s) COLLATE "C", lower(f) COLLATE "C")$$;
CREATE OR REPLACE FUNCTION tsql.charindex(f text, s text, st integer) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS
$$SELECT CASE WHEN strpos(lower(substr(s, greatest(st,1))) COLLATE "C", lower(f) COLLATE "C") = 0 THEN 0 ELSE strpos(lower(substr(s, greatest(st,1))) COLLATE "C", lower(f) COLLATE "C") + greatest(st,1) - 1 END$$;
CREATE OR REPLACE FUNCTION tsql.replace(s text, f text, r text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$SELECT CASE WHEN f = '' THEN s ELSE regexp_replace(s COLLATE "C", regexp_replace(f COLLATE "C", '([^A-Za-z0-9 ])', '\\\1', 'g'), pg_catalog.replace(r COLLATE "C", '\', '\\'), 'gi') END$$;
CREATE OR REPLACE FUNCTION tsql.str(x double precision, l integer DEFAULT 10, d integer DEFAULT 0) RETURNS text LANGUAGE sql IMMUTABLE AS
$$SELECT lpad(pg_catalog.round(x::numeric, d)::text, l)$$;
CREATE OR REPLACE FUNCTION tsql.round(x numeric, n integer) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$SELECT pg_catalog.round(x, n)$$;
CREATE OR REPLACE FUNCTION tsql.round(x double precision, n integer) RETURNS double precision LANGUAGE sql IMMUTABLE AS $$SELECT pg_catalog.round(x::numeric, n)::double precision$$;
CREATE OR REPLACE FUNCTION tsql.isnumeric(x text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN x ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)\s*$' THEN 1 ELSE 0 END$$;
CREATE OR REPLACE FUNCTION tsql.isdate(x text) RETURNS integer LANGUAGE plpgsql IMMUTABLE AS
$$BEGIN PERFORM x::timestamp; RETURN 1; EXCEPTION WHEN others THEN RETURN 0; END$$;
CREATE OR REPLACE FUNCTION tsql.scope_identity() RETURNS numeric LANGUAGE plpgsql AS
$$BEGIN RETURN lastval(); EXCEPTION WHEN others THEN RETURN NULL; END$$;
CREATE OR REPLACE FUNCTION tsql.datepart(p text, d timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$SELECT CASE lower(p)
  WHEN 'year' THEN extract(year FROM d) WHEN 'yy' THEN extract(year FROM d) WHEN 'yyyy' THEN extract(year FROM d)
  WHEN 'month' THEN extract(month FROM d) WHEN 'mm' THEN extract(month FROM d) WHEN 'm' THEN extract(month FROM d)
  WHEN 'day' THEN extract(day FROM d) WHEN 'dd' THEN extract(day FROM d) WHEN 'd' THEN extract(day FROM d)
  WHEN 'hour' THEN extract(hour FROM d) WHEN 'hh' THEN extract(hour FROM d)
  WHEN 'minute' THEN extract(minute FROM d) WHEN 'mi' THEN extract(minute FROM d) WHEN 'n' THEN extract(minute FROM d)
  WHEN 'second' THEN floor(extract(second FROM d)) WHEN 'ss' THEN floor(extract(second FROM d)) WHEN 's' THEN floor(extract(second FROM d))
  WHEN 'weekday' THEN extract(dow FROM d) + 1 WHEN 'dw' THEN extract(dow FROM d) + 1
  WHEN 'dayofyear' THEN extract(doy FROM d) WHEN 'dy' THEN extract(doy FROM d) WHEN 'y' THEN extract(doy FROM d)
  WHEN 'quarter' THEN extract(quarter FROM d) WHEN 'qq' THEN extract(quarter FROM d)
  WHEN 'week' THEN extract(week FROM d) WHEN 'wk' THEN extract(week FROM d) END::integer$$;
CREATE OR REPLACE FUNCTION tsql.unit(p text) RETURNS text LANGUAGE sql IMMUTABLE AS
$$SELECT CASE lower(p) WHEN 'yy' THEN 'year' WHEN 'yyyy' THEN 'year' WHEN 'mm' THEN 'month' WHEN 'm' THEN 'month'
  WHEN 'dd' THEN 'day' WHEN 'd' THEN 'day' WHEN 'dy' THEN 'day' WHEN 'y' THEN 'day' WHEN 'dayofyear' THEN 'day' WHEN 'dw' THEN 'day' WHEN 'weekday' THEN 'day'
  WHEN 'hh' THEN 'hour' WHEN 'mi' THEN 'minute' WHEN 'n' THEN 'minute' WHEN 'ss' THEN 'second' WHEN 's' THEN 'second'
  WHEN 'ms' THEN 'millisecond' WHEN 'wk' THEN 'week' WHEN 'ww' THEN 'week' WHEN 'qq' THEN 'quarter' WHEN 'q' THEN 'quarter'
  ELSE lower(p) END$$;
CREATE OR REPLACE FUNCTION tsql.dateadd(p text, n numeric, d timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
$$SELECT CASE tsql.unit(p) WHEN 'quarter' THEN d + make_interval(months => 3 * n::int) WHEN 'week' THEN d + make_interval(days => 7 * n::int)
  WHEN 'millisecond' THEN d + n * interval '1 millisecond'
  ELSE d + (n::int::text || ' ' || tsql.unit(p))::interval END$$;
CREATE OR REPLACE FUNCTION tsql.datediff(p text, a timestamp, b timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$SELECT CASE tsql.unit(p)
  WHEN 'year' THEN extract(year FROM b) - extract(year FROM a)
  WHEN 'quarter' THEN (extract(year FROM b) - extract(year FROM a)) * 4 + extract(quarter FROM b) - extract(quarter FROM a)
  WHEN 'month' THEN (extract(year FROM b) - extract(year FROM a)) * 12 + extract(month FROM b) - extract(month FROM a)
  WHEN 'day' THEN b::date - a::date
  WHEN 'week' THEN (b::date - extract(dow FROM b)::int - (a::date - extract(dow FROM a)::int)) / 7
  WHEN 'hour' THEN floor(extract(epoch FROM date_trunc('hour', b) - date_trunc('hour', a)) / 3600)
  WHEN 'minute' THEN floor(extract(epoch FROM date_trunc('minute', b) - date_trunc('minute', a)) / 60)
  WHEN 'second' THEN floor(extract(epoch FROM date_trunc('second', b) - date_trunc('second', a)))
  WHEN 'millisecond' THEN floor(extract(epoch FROM b - a) * 1000) END::integer$$;
CREATE OR REPLACE FUNCTION tsql.eomonth(d timestamp) RETURNS date LANGUAGE sql IMMUTABLE AS $$SELECT (date_trunc('month', d) + interval '1 month - 1 day')::date$$;
CREATE OR REPLACE FUNCTION tsql.convert_str(d timestamp, style integer) RETURNS text LANGUAGE sql IMMUTABLE AS
$$SELECT CASE style % 100
  WHEN 112 % 100 THEN to_char(d, CASE WHEN style = 12 THEN 'YYMMDD' ELSE 'YYYYMMDD' END)
  WHEN 3 THEN to_char(d, CASE WHEN style = 3 THEN 'DD/MM/YY' ELSE 'DD/MM/YYYY' END)
  WHEN 1 THEN to_char(d, CASE WHEN style = 1 THEN 'MM/DD/YY' ELSE 'MM/DD/YYYY' END)
  WHEN 23 THEN to_char(d, 'YYYY-MM-DD') WHEN 20 THEN to_char(d, 'YYYY-MM-DD HH24:MI:SS') WHEN 21 THEN to_char(d, 'YYYY-MM-DD HH24:MI:SS.MS')
  WHEN 8 THEN to_char(d, 'HH24:MI:SS') WHEN 26 THEN to_char(d, 'YYYY-MM-DD"T"HH24:MI:SS') WHEN 27 THEN to_char(d, 'YYYY-MM-DD"T"HH24:MI:SS.MS')
  WHEN 4 THEN to_char(d, 'DD.MM.YYYY') WHEN 5 THEN to_char(d, 'DD-MM-YYYY') WHEN 10 THEN to_char(d, 'MM-DD-YYYY') WHEN 11 THEN to_char(d, 'YYYY/MM/DD')
  ELSE to_char(d, 'YYYY-MM-DD HH24:MI:SS') END$$;
CREATE OR REPLACE FUNCTION tsql.convert_str(x text, style integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$SELECT x$$;
CREATE OR REPLACE FUNCTION tsql.convert_str(x numeric, style integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$SELECT x::text$$;
CREATE OR REPLACE FUNCTION tsql.convert_str(x double precision, style integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$SELECT x::text$$;
CREATE OR REPLACE FUNCTION tsql.convert_str(x boolean, style integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$SELECT x::int::text$$;
CREATE OR REPLACE FUNCTION tsql.convert_str(x uuid, style integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$SELECT upper(x::text)$$;
CREATE OR REPLACE FUNCTION tsql.convert_dt(x text, style integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
$$SELECT CASE style % 100 WHEN 3 THEN to_timestamp(x, 'DD/MM/YYYY HH24:MI:SS')::timestamp WHEN 1 THEN to_timestamp(x, 'MM/DD/YYYY HH24:MI:SS')::timestamp
  WHEN 12 THEN to_timestamp(x, 'YYYYMMDD')::timestamp ELSE x::timestamp END$$;

CREATE OR REPLACE FUNCTION tsql.quotename(s text) RETURNS text LANGUAGE sql IMMUTABLE AS $$SELECT '[' || pg_catalog.replace(s, ']', ']]') || ']'$$;
-- T-SQL LIKE pattern -> regular expression (%, _, [abc], [^a-z])
CREATE OR REPLACE FUNCTION tsql.likere(p text) RETURNS text LANGUAGE plpgsql IMMUTABLE STRICT AS $$
DECLARE s text COLLATE "C" := p; r text := '^'; i int := 1; c text COLLATE "C"; inclass boolean := false;
BEGIN
  WHILE i <= length(s) LOOP
    c := substr(s, i, 1);
    IF inclass THEN
      IF c = ']' THEN r := r || ']'; inclass := false;
      ELSIF c = '\' THEN r := r || '\\';
      ELSE r := r || c; END IF;
    ELSIF c = '%' THEN r := r || '.*';
    ELSIF c = '_' THEN r := r || '.';
    ELSIF c = '[' AND strpos(substr(s, i + 1), ']') > 0 THEN r := r || '['; inclass := true;
    ELSIF c ~ '[.^$*+?(){}|\\\[\]]' THEN r := r || '\' || c;
    ELSE r := r || c; END IF;
    i := i + 1;
  END LOOP;
  RETURN r || ' *$';
END $$;

-- catalog (views made anew at each start)
DO $$ DECLARE v record; BEGIN
  FOR v IN SELECT viewname FROM pg_views WHERE schemaname = 'tsql' LOOP EXECUTE format('DROP VIEW IF EXISTS tsql.%I CASCADE', v.viewname); END LOOP;
END $$;
CREATE OR REPLACE FUNCTION tsql.nm(l name) RETURNS text LANGUAGE sql STABLE AS
$$SELECT coalesce((SELECT n.name FROM tsql.names n WHERE n.lname = l::text), l::text) COLLATE tsql.ci$$;
CREATE OR REPLACE FUNCTION tsql.objname(x text) RETURNS text LANGUAGE sql IMMUTABLE AS
$$SELECT lower(regexp_replace(regexp_replace(x, '^.*[.]', ''), '[\[\]"]', '', 'g'))$$;
CREATE OR REPLACE FUNCTION tsql.objschema(x text) RETURNS text LANGUAGE sql STABLE AS
$$SELECT CASE WHEN x ~ '^[^.]+[.][^.]*[.]' THEN lower(regexp_replace(split_part(x, '.', 1), '[\[\]"]', '', 'g')) ELSE current_schema() END$$;
CREATE OR REPLACE FUNCTION tsql.object_id(x text, t text DEFAULT NULL) RETURNS integer LANGUAGE sql STABLE AS
$$SELECT CASE WHEN lower(x) LIKE 'tempdb..#%' OR x LIKE '#%' THEN
   (SELECT c.oid::integer FROM pg_class c WHERE c.relname = tsql.objname(x) AND c.relnamespace = pg_my_temp_schema() LIMIT 1)
 ELSE coalesce(
   (SELECT c.oid::integer FROM pg_class c JOIN pg_namespace s ON s.oid = c.relnamespace
     WHERE s.nspname = tsql.objschema(x) AND c.relname = tsql.objname(x) AND c.relkind IN ('r','v','i','p') LIMIT 1),
   (SELECT c.oid::integer FROM pg_class c JOIN pg_namespace s ON s.oid = c.relnamespace
     WHERE s.nspname = tsql.objschema(x) AND c.relkind = 'i' AND split_part(c.relname, '$', 2) = tsql.objname(x) LIMIT 1),
   (SELECT -abs(hashtext(p.schema_name || '.' || p.lname)) FROM tsql.procs p WHERE p.schema_name = tsql.objschema(x) AND p.lname = tsql.objname(x)))
 END$$;
CREATE OR REPLACE FUNCTION tsql.col_length(t text, c text) RETURNS integer LANGUAGE sql STABLE AS
$$SELECT CASE WHEN a.atttypmod > 0 AND a.atttypid = 1042 THEN a.atttypmod - 4 WHEN a.attlen > 0 THEN a.attlen::int ELSE 8000 END
  FROM pg_attribute a WHERE a.attrelid = tsql.object_id(t) AND a.attname = lower(c) AND NOT a.attisdropped AND a.attnum > 0$$;
CREATE OR REPLACE FUNCTION tsql.db_id(d text DEFAULT NULL) RETURNS integer LANGUAGE sql STABLE AS
$$SELECT n.oid::integer FROM pg_namespace n WHERE n.nspname = lower(coalesce(d, current_schema()))$$;
CREATE OR REPLACE FUNCTION tsql.db_name(i integer DEFAULT NULL) RETURNS text LANGUAGE sql STABLE AS
$$SELECT coalesce((SELECT d.name FROM tsql.databases d WHERE d.lname = n.nspname), n.nspname::text) FROM pg_namespace n WHERE n.oid = coalesce(i, (SELECT oid FROM pg_namespace WHERE nspname = current_schema()))::oid$$;

CREATE OR REPLACE VIEW tsql.sys_objects AS
  SELECT tsql.nm(c.relname) COLLATE tsql.ci AS name, c.oid::integer AS object_id, NULL::integer AS principal_id, 1 AS schema_id, 0 AS parent_object_id,
         (CASE c.relkind WHEN 'v' THEN 'V ' ELSE 'U ' END)::character(2) COLLATE tsql.ci AS type,
         (CASE c.relkind WHEN 'v' THEN 'VIEW' ELSE 'USER_TABLE' END)::text COLLATE tsql.ci AS type_desc,
         localtimestamp AS create_date, localtimestamp AS modify_date, false AS is_ms_shipped
    FROM pg_class c WHERE c.relnamespace = (SELECT oid FROM pg_namespace WHERE nspname = current_schema()) AND c.relkind IN ('r','v','p')
  UNION ALL
  SELECT p.name COLLATE tsql.ci, -abs(hashtext(p.schema_name || '.' || p.lname)), NULL, 1, 0, 'P '::character(2) COLLATE tsql.ci, 'SQL_STORED_PROCEDURE' COLLATE tsql.ci, p.created, p.created, false
    FROM tsql.procs p WHERE p.schema_name = current_schema();
CREATE OR REPLACE VIEW tsql.sys_tables AS SELECT * FROM tsql.sys_objects WHERE type = 'U ';
CREATE OR REPLACE VIEW tsql.sys_views AS SELECT * FROM tsql.sys_objects WHERE type = 'V ';
CREATE OR REPLACE VIEW tsql.sys_procedures AS SELECT * FROM tsql.sys_objects WHERE type = 'P ';
CREATE OR REPLACE VIEW tsql.sysobjects AS
  SELECT name, object_id AS id, type AS xtype, type, 1 AS uid, create_date AS crdate FROM tsql.sys_objects;
CREATE OR REPLACE VIEW tsql.sys_schemas AS SELECT 'dbo'::text COLLATE tsql.ci AS name, 1 AS schema_id, 1 AS principal_id;
CREATE OR REPLACE FUNCTION tsql.typname(t oid) RETURNS text LANGUAGE sql IMMUTABLE AS
$$SELECT CASE t WHEN 23 THEN 'int' WHEN 21 THEN 'smallint' WHEN 20 THEN 'bigint' WHEN 16 THEN 'bit' WHEN 1700 THEN 'decimal'
  WHEN 701 THEN 'float' WHEN 700 THEN 'real' WHEN 1114 THEN 'datetime' WHEN 1184 THEN 'datetimeoffset' WHEN 1082 THEN 'date' WHEN 1083 THEN 'time'
  WHEN 1042 THEN 'varchar' WHEN 25 THEN 'varchar' WHEN 1043 THEN 'varchar' WHEN 17 THEN 'varbinary' WHEN 2950 THEN 'uniqueidentifier' ELSE 'sql_variant' END$$;
CREATE OR REPLACE FUNCTION tsql.typid(t oid) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$SELECT CASE t WHEN 23 THEN 56 WHEN 21 THEN 52 WHEN 20 THEN 127 WHEN 16 THEN 104 WHEN 1700 THEN 106 WHEN 701 THEN 62 WHEN 700 THEN 59
  WHEN 1114 THEN 61 WHEN 1082 THEN 40 WHEN 1083 THEN 41 WHEN 17 THEN 165 WHEN 2950 THEN 36 ELSE 167 END$$;
CREATE OR REPLACE VIEW tsql.sys_columns AS
  SELECT a.attrelid::integer AS object_id, tsql.nm(a.attname) COLLATE tsql.ci AS name, a.attnum::integer AS column_id,
         tsql.typid(a.atttypid) AS system_type_id, tsql.typid(a.atttypid) AS user_type_id,
         (CASE WHEN a.atttypid = 1042 AND a.atttypmod > 0 THEN a.atttypmod - 4 WHEN a.attlen > 0 THEN a.attlen ELSE -1 END)::smallint AS max_length,
         (CASE WHEN a.atttypid = 1700 AND a.atttypmod > 0 THEN ((a.atttypmod - 4) >> 16) ELSE 0 END)::smallint AS precision,
         (CASE WHEN a.atttypid = 1700 AND a.atttypmod > 0 THEN ((a.atttypmod - 4) & 65535) ELSE 0 END)::smallint AS scale,
         NOT a.attnotnull AS is_nullable, a.attidentity <> '' AS is_identity, false AS is_computed
    FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid
   WHERE a.attnum > 0 AND NOT a.attisdropped AND c.relkind IN ('r','v','p')
     AND (c.relnamespace = (SELECT oid FROM pg_namespace WHERE nspname = current_schema()) OR c.relnamespace = pg_my_temp_schema());
CREATE OR REPLACE VIEW tsql.syscolumns AS SELECT name, object_id AS id, column_id AS colid, system_type_id AS xtype, max_length AS length FROM tsql.sys_columns;
CREATE OR REPLACE VIEW tsql.sys_types AS
  SELECT DISTINCT tsql.typname(o)::text COLLATE tsql.ci AS name, tsql.typid(o) AS system_type_id, tsql.typid(o) AS user_type_id
    FROM unnest(ARRAY[23,21,20,16,1700,701,700,1114,1082,1083,1042,17,2950]::oid[]) o;
CREATE OR REPLACE VIEW tsql.sys_indexes AS
  SELECT i.indrelid::integer AS object_id, (CASE WHEN c.relname LIKE '%$%' THEN substr(c.relname, strpos(c.relname, '$') + 1) ELSE c.relname::text END) COLLATE tsql.ci AS name,
         i.indexrelid::integer AS index_id, i.indisunique AS is_unique, i.indisprimary AS is_primary_key, 2 AS type
    FROM pg_index i JOIN pg_class c ON c.oid = i.indexrelid
   WHERE c.relnamespace = (SELECT oid FROM pg_namespace WHERE nspname = current_schema());
CREATE OR REPLACE VIEW tsql.sysdatabases AS
  SELECT coalesce(d.name, n.nspname::text) COLLATE tsql.ci AS name, n.oid::integer AS dbid, coalesce(d.filename, '')::text AS filename, localtimestamp AS crdate
    FROM pg_namespace n LEFT JOIN tsql.databases d ON d.lname = n.nspname
   WHERE n.nspname NOT LIKE 'pg\_%' AND n.nspname NOT LIKE 'detached$%' AND n.nspname NOT IN ('information_schema', 'tsql', 'public');
CREATE OR REPLACE VIEW tsql.sys_databases AS SELECT name, dbid AS database_id, crdate AS create_date, 0 AS state, 'ONLINE'::text AS state_desc FROM tsql.sysdatabases;
CREATE OR REPLACE VIEW tsql.sysprocesses AS
  SELECT pid AS spid, (SELECT dbid FROM tsql.sysdatabases WHERE name = split_part(application_name, '|', 2) LIMIT 1) AS dbid,
         'sa'::text AS loginame, coalesce(client_hostname, '')::text AS hostname, coalesce(state, '')::text AS cmd
    FROM pg_stat_activity WHERE application_name LIKE 'tsql|%' AND pid <> pg_backend_pid();
CREATE OR REPLACE VIEW tsql.is_tables AS
  SELECT tsql.db_name() COLLATE tsql.ci AS table_catalog, 'dbo'::text COLLATE tsql.ci AS table_schema, tsql.nm(c.relname) COLLATE tsql.ci AS table_name,
         (CASE c.relkind WHEN 'v' THEN 'VIEW' ELSE 'BASE TABLE' END)::text COLLATE tsql.ci AS table_type
    FROM pg_class c WHERE c.relnamespace = (SELECT oid FROM pg_namespace WHERE nspname = current_schema()) AND c.relkind IN ('r','v','p');
CREATE OR REPLACE VIEW tsql.is_columns AS
  SELECT tsql.db_name() COLLATE tsql.ci AS table_catalog, 'dbo'::text COLLATE tsql.ci AS table_schema, tsql.nm(c.relname) COLLATE tsql.ci AS table_name,
         tsql.nm(a.attname) COLLATE tsql.ci AS column_name, a.attnum::integer AS ordinal_position, pg_get_expr(d.adbin, d.adrelid)::text AS column_default,
         (CASE WHEN a.attnotnull THEN 'NO' ELSE 'YES' END)::text COLLATE tsql.ci AS is_nullable, tsql.typname(a.atttypid) COLLATE tsql.ci AS data_type,
         (CASE WHEN a.atttypid IN (1042, 25, 1043) THEN CASE WHEN a.atttypmod > 0 THEN a.atttypmod - 4 ELSE -1 END END)::integer AS character_maximum_length,
         (CASE WHEN a.atttypid IN (1042, 25, 1043) THEN CASE WHEN a.atttypmod > 0 THEN a.atttypmod - 4 ELSE -1 END END)::integer AS character_octet_length,
         (CASE a.atttypid WHEN 23 THEN 10 WHEN 21 THEN 5 WHEN 20 THEN 19 WHEN 701 THEN 53 WHEN 700 THEN 24 WHEN 1700 THEN ((a.atttypmod - 4) >> 16) END)::smallint AS numeric_precision,
         (CASE WHEN a.atttypid IN (23, 21, 20, 1700) THEN 10 WHEN a.atttypid IN (701, 700) THEN 2 END)::smallint AS numeric_precision_radix,
         (CASE WHEN a.atttypid IN (23, 21, 20) THEN 0 WHEN a.atttypid = 1700 THEN ((a.atttypmod - 4) & 65535) END)::integer AS numeric_scale,
         (CASE WHEN a.atttypid IN (1114, 1082) THEN 3 END)::smallint AS datetime_precision,
         NULL::text AS character_set_catalog, NULL::text AS character_set_schema,
         (CASE WHEN a.atttypid IN (1042, 25, 1043) THEN 'iso_1' END)::text AS character_set_name, NULL::text AS collation_catalog,
         (CASE WHEN a.atttypid IN (1042, 25, 1043) THEN 'Modern_Spanish_CI_AS' END)::text AS collation_name,
         NULL::text AS domain_catalog, NULL::text AS domain_schema, NULL::text AS domain_name,
         false AS is_sparse, false AS is_column_set, false AS is_filestream
    FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid LEFT JOIN pg_attrdef d ON d.adrelid = a.attrelid AND d.adnum = a.attnum
   WHERE a.attnum > 0 AND NOT a.attisdropped AND c.relkind IN ('r','v','p') AND c.relnamespace = (SELECT oid FROM pg_namespace WHERE nspname = current_schema());
CREATE OR REPLACE VIEW tsql.is_views AS SELECT table_catalog, table_schema, table_name FROM tsql.is_tables WHERE table_type = 'VIEW';
CREATE OR REPLACE VIEW tsql.is_routines AS
  SELECT tsql.db_name() COLLATE tsql.ci AS routine_catalog, 'dbo'::text COLLATE tsql.ci AS routine_schema, p.name COLLATE tsql.ci AS routine_name,
         'PROCEDURE'::text COLLATE tsql.ci AS routine_type, p.body AS routine_definition FROM tsql.procs p WHERE p.schema_name = current_schema();
INSERT INTO tsql.names (lname, name) VALUES ('character_maximum_length', 'CHARACTER_MAXIMUM_LENGTH'), ('character_octet_length', 'CHARACTER_OCTET_LENGTH'), ('character_set_catalog', 'CHARACTER_SET_CATALOG'), ('character_set_name', 'CHARACTER_SET_NAME'), ('character_set_schema', 'CHARACTER_SET_SCHEMA'), ('collation_catalog', 'COLLATION_CATALOG'), ('collation_name', 'COLLATION_NAME'), ('column_default', 'COLUMN_DEFAULT'), ('column_name', 'COLUMN_NAME'), ('data_type', 'DATA_TYPE'), ('datetime_precision', 'DATETIME_PRECISION'), ('domain_catalog', 'DOMAIN_CATALOG'), ('domain_name', 'DOMAIN_NAME'), ('domain_schema', 'DOMAIN_SCHEMA'), ('is_column_set', 'IS_COLUMN_SET'), ('is_filestream', 'IS_FILESTREAM'), ('is_nullable', 'IS_NULLABLE'), ('is_sparse', 'IS_SPARSE'), ('numeric_precision', 'NUMERIC_PRECISION'), ('numeric_precision_radix', 'NUMERIC_PRECISION_RADIX'), ('numeric_scale', 'NUMERIC_SCALE'), ('ordinal_position', 'ORDINAL_POSITION'), ('routine_catalog', 'ROUTINE_CATALOG'), ('routine_definition', 'ROUTINE_DEFINITION'), ('routine_name', 'ROUTINE_NAME'), ('routine_schema', 'ROUTINE_SCHEMA'), ('routine_type', 'ROUTINE_TYPE'), ('table_catalog', 'TABLE_CATALOG'), ('table_name', 'TABLE_NAME'), ('table_schema', 'TABLE_SCHEMA'), ('table_type', 'TABLE_TYPE') ON CONFLICT DO NOTHING;
-- SUM of int/smallint is an int in SQL Server (GetInt32 reads it); search_path puts tsql before pg_catalog
CREATE OR REPLACE FUNCTION tsql.sum_int(a integer, b integer) RETURNS integer LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN b IS NULL THEN a ELSE coalesce(a, 0) + b END$$;
CREATE OR REPLACE FUNCTION tsql.sum_int(a integer, b smallint) RETURNS integer LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN b IS NULL THEN a ELSE coalesce(a, 0) + b END$$;
DO $$ BEGIN CREATE AGGREGATE tsql.sum(integer) (SFUNC = tsql.sum_int, STYPE = integer); EXCEPTION WHEN duplicate_function THEN NULL; END $$;
DO $$ BEGIN CREATE AGGREGATE tsql.sum(smallint) (SFUNC = tsql.sum_int, STYPE = integer); EXCEPTION WHEN duplicate_function THEN NULL; END $$;
-- datetime +/- a number of days
CREATE OR REPLACE FUNCTION tsql.ts_add(a timestamp, b numeric) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$SELECT a + b * interval '1 day'$$;
CREATE OR REPLACE FUNCTION tsql.ts_sub(a timestamp, b numeric) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$SELECT a - b * interval '1 day'$$;
DO $$ BEGIN CREATE OPERATOR tsql.+ (LEFTARG = timestamp, RIGHTARG = numeric, FUNCTION = tsql.ts_add); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END $$;
DO $$ BEGIN CREATE OPERATOR tsql.- (LEFTARG = timestamp, RIGHTARG = numeric, FUNCTION = tsql.ts_sub); EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END $$;
