// Stands in for Microsoft SQL Server (which can't be had here): what a new database gets before
// db/schema.sql, so that the T-SQL the rewriter leaves as it is finds its functions, operators
// and catalog views on PostgreSQL.
namespace SqlServerStandin
{
    static class PgSetup
    {
        /// <summary>Changes here rebuild the template database (the text is part of its hash).</summary>
        public const string Script = @"
CREATE SCHEMA IF NOT EXISTS tsql;
CREATE TABLE IF NOT EXISTS tsql.load_errors (n serial PRIMARY KEY, file text, statement text, error text);

-- bit and tinyint: smallint columns that the stand-in sends back as bit (Boolean) and tinyint (Byte).
DO $$ BEGIN CREATE DOMAIN tsql_bit AS smallint; EXCEPTION WHEN duplicate_object THEN NULL; END $$;
DO $$ BEGIN CREATE DOMAIN tsql_tinyint AS smallint; EXCEPTION WHEN duplicate_object THEN NULL; END $$;

-- 'a' + 'b': string concatenation (NULL when either side is NULL, as SQL Server does).
DO $$ BEGIN CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat); EXCEPTION WHEN duplicate_function THEN NULL; END $$;

-- code_col <> 591: SQL Server compares a string column with a number as a number ('' is 0); a
-- text that is no number is compared as text here (SQL Server would refuse the conversion).
CREATE OR REPLACE FUNCTION tsql_txt_num(text) RETURNS numeric LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE WHEN btrim($1) = '' THEN 0 WHEN $1 ~ '^\s*[-+]?\d+(\.\d+)?\s*$' THEN $1::numeric END $$;
CREATE OR REPLACE FUNCTION tsql_txt_eq_int(text, integer) RETURNS boolean LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT COALESCE(tsql_txt_num($1) = $2, btrim($1) = $2::text) $$;
CREATE OR REPLACE FUNCTION tsql_txt_ne_int(text, integer) RETURNS boolean LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT NOT tsql_txt_eq_int($1, $2) $$;
DO $$ BEGIN CREATE OPERATOR = (LEFTARG = text, RIGHTARG = integer, FUNCTION = tsql_txt_eq_int); EXCEPTION WHEN duplicate_function THEN NULL; END $$;
DO $$ BEGIN CREATE OPERATOR <> (LEFTARG = text, RIGHTARG = integer, FUNCTION = tsql_txt_ne_int); EXCEPTION WHEN duplicate_function THEN NULL; END $$;

CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT date_trunc('milliseconds', statement_timestamp()::timestamp) $$;
CREATE OR REPLACE FUNCTION sysdatetime() RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT statement_timestamp()::timestamp $$;
CREATE OR REPLACE FUNCTION tsql_getutcdate() RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT date_trunc('milliseconds', statement_timestamp() AT TIME ZONE 'UTC') $$;

-- LIKE patterns: SQL Server's one-character classes [_] [%] [[] as PostgreSQL's escapes (\_ \% \[).
CREATE OR REPLACE FUNCTION tsql_like_pat(text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT regexp_replace(replace($1, '\', '\\'), '\[([^\]])\]', '\\\1', 'g') $$;
-- ISNULL(x, ''): '' as x's type would take it (0 for numbers, 1900-01-01 for dates), as SQL Server converts it.
CREATE OR REPLACE FUNCTION tsql_isnull_e(text) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, '') $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(character) RETURNS character LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, '') $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(integer) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, 0) $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(bigint) RETURNS bigint LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, 0) $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(smallint) RETURNS smallint LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, 0::smallint) $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(numeric) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, 0) $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(double precision) RETURNS double precision LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, 0) $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, '1900-01-01') $$;
CREATE OR REPLACE FUNCTION tsql_isnull_e(date) RETURNS date LANGUAGE sql IMMUTABLE AS $$ SELECT COALESCE($1, '1900-01-01') $$;

-- SQL Server turns numbers into strings where a string function wants one.
CREATE OR REPLACE FUNCTION left(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT left($1::text, $2) $$;
CREATE OR REPLACE FUNCTION right(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT right($1::text, $2) $$;
CREATE OR REPLACE FUNCTION rtrim(numeric) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION ltrim(numeric) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION len(numeric) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT length($1::text) $$;
CREATE OR REPLACE FUNCTION replace(numeric, text, text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT replace($1::text, $2, $3) $$;

CREATE OR REPLACE FUNCTION len(text) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT length(rtrim($1, ' ')) $$;
CREATE OR REPLACE FUNCTION charindex(text, text) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT strpos($2, $1) $$;
CREATE OR REPLACE FUNCTION charindex(text, text, integer) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE WHEN $3 <= 1 THEN strpos($2, $1)
               WHEN strpos(substr($2, $3), $1) = 0 THEN 0
               ELSE strpos(substr($2, $3), $1) + $3 - 1 END $$;
CREATE OR REPLACE FUNCTION space(integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT repeat(' ', $1) $$;
CREATE OR REPLACE FUNCTION replicate(text, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT repeat($1, $2) $$;
CREATE OR REPLACE FUNCTION str(double precision, integer DEFAULT 10, integer DEFAULT 0) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT lpad(round($1::numeric, $3)::text, $2) $$;
CREATE OR REPLACE FUNCTION isnumeric(text) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE WHEN $1 ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END $$;
CREATE OR REPLACE FUNCTION round(double precision, integer) RETURNS double precision LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT round($1::numeric, $2)::double precision $$;
CREATE OR REPLACE FUNCTION round(numeric, integer, integer) RETURNS numeric LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END $$;
CREATE OR REPLACE FUNCTION square(double precision) RETURNS double precision LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT $1 * $1 $$;

CREATE OR REPLACE FUNCTION tsql_datepart(text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE lower($1)
    WHEN 'yy' THEN 'year' WHEN 'yyyy' THEN 'year' WHEN 'year' THEN 'year'
    WHEN 'qq' THEN 'quarter' WHEN 'q' THEN 'quarter' WHEN 'quarter' THEN 'quarter'
    WHEN 'mm' THEN 'month' WHEN 'm' THEN 'month' WHEN 'month' THEN 'month'
    WHEN 'dy' THEN 'doy' WHEN 'y' THEN 'doy' WHEN 'dayofyear' THEN 'doy'
    WHEN 'dd' THEN 'day' WHEN 'd' THEN 'day' WHEN 'day' THEN 'day'
    WHEN 'wk' THEN 'week' WHEN 'ww' THEN 'week' WHEN 'week' THEN 'week'
    WHEN 'dw' THEN 'dow' WHEN 'weekday' THEN 'dow'
    WHEN 'hh' THEN 'hour' WHEN 'hour' THEN 'hour'
    WHEN 'mi' THEN 'minute' WHEN 'n' THEN 'minute' WHEN 'minute' THEN 'minute'
    WHEN 'ss' THEN 'second' WHEN 's' THEN 'second' WHEN 'second' THEN 'second'
    WHEN 'ms' THEN 'millisecond' WHEN 'millisecond' THEN 'millisecond'
    ELSE lower($1) END $$;

CREATE OR REPLACE FUNCTION dateadd(text, double precision, timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE tsql_datepart($1)
    WHEN 'year' THEN $3 + make_interval(years => trunc($2)::int)
    WHEN 'quarter' THEN $3 + make_interval(months => 3 * trunc($2)::int)
    WHEN 'month' THEN $3 + make_interval(months => trunc($2)::int)
    WHEN 'week' THEN $3 + make_interval(weeks => trunc($2)::int)
    WHEN 'hour' THEN $3 + make_interval(hours => trunc($2)::int)
    WHEN 'minute' THEN $3 + make_interval(mins => trunc($2)::int)
    WHEN 'second' THEN $3 + make_interval(secs => trunc($2))
    WHEN 'millisecond' THEN $3 + make_interval(secs => trunc($2) / 1000.0)
    ELSE $3 + make_interval(days => trunc($2)::int) END $$;

CREATE OR REPLACE FUNCTION datediff(text, timestamp, timestamp) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE tsql_datepart($1)
    WHEN 'year' THEN (extract(year FROM $3) - extract(year FROM $2))::int
    WHEN 'quarter' THEN ((extract(year FROM $3) * 4 + extract(quarter FROM $3)) - (extract(year FROM $2) * 4 + extract(quarter FROM $2)))::int
    WHEN 'month' THEN ((extract(year FROM $3) * 12 + extract(month FROM $3)) - (extract(year FROM $2) * 12 + extract(month FROM $2)))::int
    WHEN 'week' THEN ((($3::date - extract(dow FROM $3)::int) - ($2::date - extract(dow FROM $2)::int)) / 7)::int
    WHEN 'hour' THEN ((extract(epoch FROM date_trunc('hour', $3)) - extract(epoch FROM date_trunc('hour', $2))) / 3600)::int
    WHEN 'minute' THEN ((extract(epoch FROM date_trunc('minute', $3)) - extract(epoch FROM date_trunc('minute', $2))) / 60)::int
    WHEN 'second' THEN (extract(epoch FROM date_trunc('second', $3)) - extract(epoch FROM date_trunc('second', $2)))::int
    WHEN 'millisecond' THEN ((extract(epoch FROM $3) - extract(epoch FROM $2)) * 1000)::int
    ELSE ($3::date - $2::date) END $$;

CREATE OR REPLACE FUNCTION datepart(text, timestamp) RETURNS integer LANGUAGE plpgsql IMMUTABLE STRICT AS
$$ DECLARE f text := tsql_datepart($1);
   BEGIN
     IF f = 'dow' THEN RETURN extract(dow FROM $2)::int + 1; END IF;
     IF f = 'millisecond' THEN RETURN extract(milliseconds FROM $2)::int % 1000; END IF;
     RETURN date_part(f, $2)::int;
   END $$;
CREATE OR REPLACE FUNCTION datename(text, timestamp) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE tsql_datepart($1)
    WHEN 'month' THEN trim(to_char($2, 'Month'))
    WHEN 'dow' THEN trim(to_char($2, 'Day'))
    ELSE datepart($1, $2)::text END $$;
CREATE OR REPLACE FUNCTION year(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT extract(year FROM $1)::int $$;
CREATE OR REPLACE FUNCTION month(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT extract(month FROM $1)::int $$;
CREATE OR REPLACE FUNCTION day(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT extract(day FROM $1)::int $$;
CREATE OR REPLACE FUNCTION eomonth(timestamp) RETURNS date LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT (date_trunc('month', $1) + interval '1 month - 1 day')::date $$;
CREATE OR REPLACE FUNCTION isdate(text) RETURNS integer LANGUAGE plpgsql IMMUTABLE AS
$$ BEGIN PERFORM $1::timestamp; RETURN 1; EXCEPTION WHEN others THEN RETURN 0; END $$;

-- CONVERT(varchar, value, style)
CREATE OR REPLACE FUNCTION tsql_fmt(timestamp, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS
$$ SELECT CASE $2
    WHEN 1 THEN to_char($1, 'MM/DD/YY')        WHEN 101 THEN to_char($1, 'MM/DD/YYYY')
    WHEN 2 THEN to_char($1, 'YY.MM.DD')        WHEN 102 THEN to_char($1, 'YYYY.MM.DD')
    WHEN 3 THEN to_char($1, 'DD/MM/YY')        WHEN 103 THEN to_char($1, 'DD/MM/YYYY')
    WHEN 4 THEN to_char($1, 'DD.MM.YY')        WHEN 104 THEN to_char($1, 'DD.MM.YYYY')
    WHEN 5 THEN to_char($1, 'DD-MM-YY')        WHEN 105 THEN to_char($1, 'DD-MM-YYYY')
    WHEN 6 THEN to_char($1, 'DD Mon YY')       WHEN 106 THEN to_char($1, 'DD Mon YYYY')
    WHEN 7 THEN to_char($1, 'Mon DD, YY')      WHEN 107 THEN to_char($1, 'Mon DD, YYYY')
    WHEN 8 THEN to_char($1, 'HH24:MI:SS')      WHEN 108 THEN to_char($1, 'HH24:MI:SS')   WHEN 24 THEN to_char($1, 'HH24:MI:SS')
    WHEN 10 THEN to_char($1, 'MM-DD-YY')       WHEN 110 THEN to_char($1, 'MM-DD-YYYY')
    WHEN 11 THEN to_char($1, 'YY/MM/DD')       WHEN 111 THEN to_char($1, 'YYYY/MM/DD')
    WHEN 12 THEN to_char($1, 'YYMMDD')         WHEN 112 THEN to_char($1, 'YYYYMMDD')
    WHEN 14 THEN to_char($1, 'HH24:MI:SS:MS')  WHEN 114 THEN to_char($1, 'HH24:MI:SS:MS')
    WHEN 20 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS')     WHEN 120 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS')
    WHEN 21 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS')  WHEN 121 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS')
    WHEN 25 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS')
    WHEN 23 THEN to_char($1, 'YYYY-MM-DD')
    WHEN 126 THEN to_char($1, 'YYYY-MM-DD""T""HH24:MI:SS') || CASE WHEN extract(milliseconds FROM $1)::int % 1000 = 0 THEN '' ELSE to_char($1, '.MS') END
    WHEN 127 THEN to_char($1, 'YYYY-MM-DD""T""HH24:MI:SS.MS')
    ELSE to_char($1, 'Mon FMDD YYYY FMHH12:MIAM') END $$;
CREATE OR REPLACE FUNCTION tsql_fmt(timestamptz, integer) RETURNS text LANGUAGE sql STABLE STRICT AS
$$ SELECT tsql_fmt($1::timestamp, $2) $$;
CREATE OR REPLACE FUNCTION tsql_fmt(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION tsql_fmt(double precision, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION tsql_fmt(text, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 $$;

CREATE OR REPLACE FUNCTION object_id(text, text DEFAULT NULL) RETURNS integer LANGUAGE sql STABLE AS
$$ SELECT c.oid::int FROM pg_class c
   WHERE c.relname = lower(regexp_replace(regexp_replace($1, '^.*\.', ''), '[\[\]""]', '', 'g'))
     AND (c.relnamespace = 'public'::regnamespace OR c.relnamespace = pg_my_temp_schema())
     AND c.relkind IN ('r', 'p', 'v', 'i', 'S')
   ORDER BY c.relnamespace = pg_my_temp_schema() DESC LIMIT 1 $$;
CREATE OR REPLACE FUNCTION object_name(integer) RETURNS text LANGUAGE sql STABLE AS
$$ SELECT upper(relname) FROM pg_class WHERE oid = $1 $$;
CREATE OR REPLACE FUNCTION db_name() RETURNS text LANGUAGE sql STABLE AS $$ SELECT upper(current_database()) $$;
CREATE OR REPLACE FUNCTION host_name() RETURNS text LANGUAGE sql STABLE AS $$ SELECT 'localhost'::text $$;
CREATE OR REPLACE FUNCTION tsql_trancount() RETURNS integer LANGUAGE sql STABLE AS
$$ SELECT CASE WHEN now() <> statement_timestamp() THEN 1 ELSE 0 END $$;

-- SET IDENTITY_INSERT t OFF, and after loading data: the identity continues after the highest value.
CREATE OR REPLACE FUNCTION tsql_sync_identity(tbl text) RETURNS void LANGUAGE plpgsql AS
$$ DECLARE r record; m bigint;
   BEGIN
     FOR r IN SELECT c.oid, c.relname, a.attname FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid
              WHERE a.attidentity <> '' AND c.relnamespace = 'public'::regnamespace
                AND (tbl IS NULL OR c.relname = lower(tbl)) LOOP
       EXECUTE format('SELECT max(%I) FROM %I', r.attname, r.relname) INTO m;
       IF m IS NOT NULL THEN
         PERFORM setval(pg_get_serial_sequence(quote_ident(r.relname), r.attname), m, true);
       END IF;
     END LOOP;
   END $$;

-- sys.tables, sys.columns, sys.objects: the names as the schema wrote them (upper case).
CREATE SCHEMA IF NOT EXISTS sys;
CREATE OR REPLACE VIEW sys.tables AS
  SELECT upper(c.relname)::varchar(128) AS name, c.oid::int AS object_id, 1 AS schema_id,
         'U'::varchar(2) AS type, 'USER_TABLE'::varchar(60) AS type_desc,
         NULL::timestamp AS create_date, NULL::timestamp AS modify_date
  FROM pg_class c WHERE c.relnamespace = 'public'::regnamespace AND c.relkind IN ('r', 'p');
CREATE OR REPLACE VIEW sys.views AS
  SELECT upper(c.relname)::varchar(128) AS name, c.oid::int AS object_id, 1 AS schema_id,
         'V'::varchar(2) AS type, 'VIEW'::varchar(60) AS type_desc
  FROM pg_class c WHERE c.relnamespace = 'public'::regnamespace AND c.relkind = 'v' AND c.relname NOT IN ('sysobjects', 'syscolumns');
CREATE OR REPLACE VIEW sys.objects AS
  SELECT name, object_id, schema_id, type, type_desc FROM sys.tables
  UNION ALL SELECT name, object_id, schema_id, type, type_desc FROM sys.views;
CREATE OR REPLACE VIEW sysobjects AS
  SELECT upper(c.relname)::varchar(128) AS name, c.oid::int AS id,
         (CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END)::varchar(2) AS xtype,
         (CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END)::varchar(2) AS type, 1 AS uid
  FROM pg_class c WHERE c.relnamespace = 'public'::regnamespace AND c.relkind IN ('r', 'p', 'v') AND c.relname NOT IN ('sysobjects', 'syscolumns');
CREATE OR REPLACE VIEW syscolumns AS
  SELECT upper(a.attname)::varchar(128) AS name, a.attrelid::int AS id, a.attnum::smallint AS colid,
         (CASE WHEN a.atttypmod > 4 THEN a.atttypmod - 4 ELSE a.attlen END)::smallint AS length,
         (NOT a.attnotnull)::int AS isnullable
  FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid
  WHERE c.relnamespace = 'public'::regnamespace AND c.relkind IN ('r', 'p', 'v') AND a.attnum > 0 AND NOT a.attisdropped
    AND c.relname NOT IN ('sysobjects', 'syscolumns');
CREATE OR REPLACE VIEW sys.schemas AS SELECT 'dbo'::varchar(128) AS name, 1 AS schema_id;
CREATE OR REPLACE VIEW sys.columns AS
  SELECT a.attrelid::int AS object_id, upper(a.attname)::varchar(128) AS name, a.attnum::int AS column_id,
         format_type(a.atttypid, a.atttypmod)::varchar(128) AS type_name,
         (CASE WHEN t.typcategory = 'S' AND a.atttypmod > 4 THEN a.atttypmod - 4 ELSE a.attlen END)::smallint AS max_length,
         (CASE WHEN a.atttypid = 'numeric'::regtype AND a.atttypmod > 4 THEN ((a.atttypmod - 4) >> 16) ELSE 0 END)::smallint AS precision,
         (CASE WHEN a.atttypid = 'numeric'::regtype AND a.atttypmod > 4 THEN ((a.atttypmod - 4) & 65535) ELSE 0 END)::smallint AS scale,
         (NOT a.attnotnull)::int::tsql_bit AS is_nullable,
         (a.attidentity <> '')::int::tsql_bit AS is_identity
  FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_type t ON t.oid = a.atttypid
  WHERE c.relnamespace = 'public'::regnamespace AND c.relkind IN ('r', 'p', 'v')
    AND a.attnum > 0 AND NOT a.attisdropped AND c.relname NOT IN ('sysobjects', 'syscolumns');
";
    }
}
