-- Stand-in for: SQL Server's built-in functions, implicit conversions and case-insensitive
-- collation, defined in PostgreSQL 15 so that the program's T-SQL runs unchanged.
-- Applied by TSql.vb at the first connection to each database in a process; idempotent.
CREATE EXTENSION IF NOT EXISTS citext;

-- bit columns take 1/0/-1 (CInt(Boolean)) in INSERT/UPDATE and DEFAULT, as SQL Server does.
UPDATE pg_cast SET castcontext = 'a'
 WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype AND castcontext <> 'a';

-- ISNULL(x, default): type of the first argument where the two differ.
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE OR REPLACE FUNCTION isnull(citext, numeric) RETURNS citext
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2::text::citext)';
CREATE OR REPLACE FUNCTION isnull(text, numeric) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2::text)';
CREATE OR REPLACE FUNCTION isnull(citext, citext) RETURNS citext
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';

CREATE OR REPLACE FUNCTION len(text) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$SELECT length(rtrim($1, ' '))$$;
CREATE OR REPLACE FUNCTION charindex(text, text) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT strpos(lower($2), lower($1))';
CREATE OR REPLACE FUNCTION charindex(text, text, integer) RETURNS integer
  LANGUAGE sql IMMUTABLE AS
  'SELECT CASE WHEN strpos(lower(substr($2, greatest($3,1))), lower($1)) = 0 THEN 0
               ELSE strpos(lower(substr($2, greatest($3,1))), lower($1)) + greatest($3,1) - 1 END';
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp
  LANGUAGE sql STABLE AS 'SELECT localtimestamp(3)';
CREATE OR REPLACE FUNCTION year(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT extract(year FROM $1)::integer';
CREATE OR REPLACE FUNCTION month(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT extract(month FROM $1)::integer';
CREATE OR REPLACE FUNCTION day(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT extract(day FROM $1)::integer';

-- Date parts: the translator turns DATENAME(month, x) into datename('month', x).
CREATE OR REPLACE FUNCTION tsql_datepart_name(text) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE lower($1)
    WHEN 'yy' THEN 'year' WHEN 'yyyy' THEN 'year' WHEN 'qq' THEN 'quarter' WHEN 'q' THEN 'quarter'
    WHEN 'mm' THEN 'month' WHEN 'm' THEN 'month' WHEN 'dd' THEN 'day' WHEN 'd' THEN 'day'
    WHEN 'dy' THEN 'dayofyear' WHEN 'y' THEN 'dayofyear' WHEN 'wk' THEN 'week' WHEN 'ww' THEN 'week'
    WHEN 'dw' THEN 'weekday' WHEN 'hh' THEN 'hour' WHEN 'mi' THEN 'minute' WHEN 'n' THEN 'minute'
    WHEN 'ss' THEN 'second' WHEN 's' THEN 'second' WHEN 'ms' THEN 'millisecond'
    ELSE lower($1) END $$;
CREATE OR REPLACE FUNCTION datepart(text, timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE tsql_datepart_name($1)
    WHEN 'year' THEN extract(year FROM $2) WHEN 'quarter' THEN extract(quarter FROM $2)
    WHEN 'month' THEN extract(month FROM $2) WHEN 'day' THEN extract(day FROM $2)
    WHEN 'dayofyear' THEN extract(doy FROM $2) WHEN 'week' THEN extract(week FROM $2)
    WHEN 'weekday' THEN extract(dow FROM $2) + 1 WHEN 'hour' THEN extract(hour FROM $2)
    WHEN 'minute' THEN extract(minute FROM $2) WHEN 'second' THEN floor(extract(second FROM $2))
    WHEN 'millisecond' THEN floor(extract(milliseconds FROM $2)) % 1000 END::integer $$;
CREATE OR REPLACE FUNCTION datename(text, timestamp) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE tsql_datepart_name($1)
    WHEN 'month' THEN to_char($2, 'FMMonth') WHEN 'weekday' THEN to_char($2, 'FMDay')
    ELSE datepart($1, $2)::text END $$;
CREATE OR REPLACE FUNCTION dateadd(text, numeric, timestamp) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE tsql_datepart_name($1)
    WHEN 'year' THEN $3 + make_interval(years => trunc($2)::integer)
    WHEN 'quarter' THEN $3 + make_interval(months => 3 * trunc($2)::integer)
    WHEN 'month' THEN $3 + make_interval(months => trunc($2)::integer)
    WHEN 'week' THEN $3 + make_interval(days => 7 * trunc($2)::integer)
    WHEN 'hour' THEN $3 + trunc($2) * interval '1 hour'
    WHEN 'minute' THEN $3 + trunc($2) * interval '1 minute'
    WHEN 'second' THEN $3 + trunc($2) * interval '1 second'
    WHEN 'millisecond' THEN $3 + trunc($2) * interval '1 millisecond'
    ELSE $3 + make_interval(days => trunc($2)::integer) END $$;
CREATE OR REPLACE FUNCTION datediff(text, timestamp, timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE tsql_datepart_name($1)
    WHEN 'year' THEN extract(year FROM $3) - extract(year FROM $2)
    WHEN 'quarter' THEN (extract(year FROM $3) - extract(year FROM $2)) * 4
                        + extract(quarter FROM $3) - extract(quarter FROM $2)
    WHEN 'month' THEN (extract(year FROM $3) - extract(year FROM $2)) * 12
                      + extract(month FROM $3) - extract(month FROM $2)
    WHEN 'week' THEN (date_trunc('day', $3)::date - extract(dow FROM $3)::integer
                      - (date_trunc('day', $2)::date - extract(dow FROM $2)::integer)) / 7
    WHEN 'hour' THEN floor(extract(epoch FROM date_trunc('hour', $3) - date_trunc('hour', $2)) / 3600)
    WHEN 'minute' THEN floor(extract(epoch FROM date_trunc('minute', $3) - date_trunc('minute', $2)) / 60)
    WHEN 'second' THEN floor(extract(epoch FROM date_trunc('second', $3) - date_trunc('second', $2)))
    ELSE $3::date - $2::date END::integer $$;

-- '+' on strings is concatenation (NULL in, NULL out, as with CONCAT_NULL_YIELDS_NULL).
CREATE OR REPLACE FUNCTION tsql_concat(text, text) RETURNS text
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT $1 || $2';
CREATE OR REPLACE FUNCTION tsql_concat(citext, citext) RETURNS citext
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT ($1::text || $2::text)::citext';
-- datetime + datetime adds the days since 1900-01-01 (time columns hold 1900-01-01 hh:mm).
CREATE OR REPLACE FUNCTION tsql_dtadd(timestamp, timestamp) RETURNS timestamp
  LANGUAGE sql IMMUTABLE STRICT AS $$SELECT $1 + ($2 - timestamp '1900-01-01')$$;
-- bit compared with 1/0, as SQL Server converts the number to bit.
CREATE OR REPLACE FUNCTION tsql_booleq(boolean, integer) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT $1 = ($2 <> 0)';
CREATE OR REPLACE FUNCTION tsql_boolne(boolean, integer) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT $1 <> ($2 <> 0)';
CREATE OR REPLACE FUNCTION tsql_intbooleq(integer, boolean) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT $2 = ($1 <> 0)';
CREATE OR REPLACE FUNCTION tsql_intboolne(integer, boolean) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT $2 <> ($1 <> 0)';
-- a varchar compared with a number converts the varchar to the number.
-- (A value that is no number matches no number, where SQL Server would stop with an error.)
CREATE OR REPLACE FUNCTION tsql_num(citext) RETURNS numeric
  LANGUAGE sql IMMUTABLE STRICT AS
  $$SELECT CASE WHEN trim($1::text) ~ '^[-+]?([0-9]+\.?[0-9]*|\.[0-9]+)$' THEN trim($1::text)::numeric END$$;
CREATE OR REPLACE FUNCTION tsql_txtnumeq(citext, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_num($1) = $2';
CREATE OR REPLACE FUNCTION tsql_txtnumne(citext, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_num($1) <> $2';
CREATE OR REPLACE FUNCTION tsql_numtxteq(numeric, citext) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_num($2) = $1';
CREATE OR REPLACE FUNCTION tsql_numtxtne(numeric, citext) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_num($2) <> $1';
-- (datetime - datetime) compared with a number of days.
CREATE OR REPLACE FUNCTION tsql_days(interval) RETURNS double precision
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT extract(epoch FROM $1) / 86400.0';
CREATE OR REPLACE FUNCTION tsql_ivlt(interval, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_days($1) < $2';
CREATE OR REPLACE FUNCTION tsql_ivle(interval, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_days($1) <= $2';
CREATE OR REPLACE FUNCTION tsql_ivgt(interval, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_days($1) > $2';
CREATE OR REPLACE FUNCTION tsql_ivge(interval, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_days($1) >= $2';
CREATE OR REPLACE FUNCTION tsql_iveq(interval, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_days($1) = $2';
CREATE OR REPLACE FUNCTION tsql_ivne(interval, numeric) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS 'SELECT tsql_days($1) <> $2';

-- Operators are created once (CREATE OPERATOR has no OR REPLACE).
CREATE OR REPLACE FUNCTION tsql_operator(op text, l text, r text, fn text) RETURNS void
  LANGUAGE plpgsql AS $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_operator
                  WHERE oprname = op AND oprleft = l::regtype AND oprright = r::regtype) THEN
    EXECUTE format('CREATE OPERATOR %s (LEFTARG = %s, RIGHTARG = %s, FUNCTION = %s)', op, l, r, fn);
  END IF;
END $$;
SELECT tsql_operator('+', 'text', 'text', 'tsql_concat');
SELECT tsql_operator('+', 'citext', 'citext', 'tsql_concat');
SELECT tsql_operator('+', 'timestamp', 'timestamp', 'tsql_dtadd');
SELECT tsql_operator('=', 'boolean', 'integer', 'tsql_booleq');
SELECT tsql_operator('<>', 'boolean', 'integer', 'tsql_boolne');
SELECT tsql_operator('=', 'integer', 'boolean', 'tsql_intbooleq');
SELECT tsql_operator('<>', 'integer', 'boolean', 'tsql_intboolne');
SELECT tsql_operator('=', 'citext', 'numeric', 'tsql_txtnumeq');
SELECT tsql_operator('<>', 'citext', 'numeric', 'tsql_txtnumne');
SELECT tsql_operator('=', 'numeric', 'citext', 'tsql_numtxteq');
SELECT tsql_operator('<>', 'numeric', 'citext', 'tsql_numtxtne');
SELECT tsql_operator('<', 'interval', 'numeric', 'tsql_ivlt');
SELECT tsql_operator('<=', 'interval', 'numeric', 'tsql_ivle');
SELECT tsql_operator('>', 'interval', 'numeric', 'tsql_ivgt');
SELECT tsql_operator('>=', 'interval', 'numeric', 'tsql_ivge');
SELECT tsql_operator('=', 'interval', 'numeric', 'tsql_iveq');
SELECT tsql_operator('<>', 'interval', 'numeric', 'tsql_ivne');

-- INFORMATION_SCHEMA as SQL Server shows it: the database's own tables (public), names compared
-- case-insensitively, DATA_TYPE in SQL Server's names. TSql.vb reads INFORMATION_SCHEMA.x as these.
CREATE SCHEMA IF NOT EXISTS tsql_information_schema;
CREATE OR REPLACE VIEW tsql_information_schema.tables AS
  SELECT table_catalog::citext AS table_catalog, 'dbo'::citext AS table_schema, table_name::citext AS table_name,
         table_type::citext AS table_type
  FROM information_schema.tables WHERE table_schema = 'public';
CREATE OR REPLACE VIEW tsql_information_schema.columns AS
  SELECT table_catalog::citext AS table_catalog, 'dbo'::citext AS table_schema, table_name::citext AS table_name,
         column_name::citext AS column_name, ordinal_position, is_nullable::citext AS is_nullable,
         (CASE udt_name WHEN 'citext' THEN 'varchar' WHEN 'int4' THEN 'int' WHEN 'int8' THEN 'bigint'
            WHEN 'int2' THEN 'smallint' WHEN 'bool' THEN 'bit' WHEN 'timestamp' THEN 'datetime'
            WHEN 'float8' THEN 'float' WHEN 'float4' THEN 'real' WHEN 'bytea' THEN 'image'
            ELSE udt_name END)::citext AS data_type
  FROM information_schema.columns WHERE table_schema = 'public' ORDER BY table_name, ordinal_position;
