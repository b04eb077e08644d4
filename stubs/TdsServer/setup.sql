-- Stand-in for SQL Server (stubs/TdsServer): the T-SQL forms that PostgreSQL can take through a
-- function, operator or type of its own are defined here once, in every database the stand-in
-- serves (run by .ci/services.d/10-database.sh before the schema). The rest is rewritten by
-- SqlRewriter.cs on the way in.

-- DATETIME columns of the schema.
DO $$ BEGIN CREATE DOMAIN datetime AS timestamp(3); EXCEPTION WHEN duplicate_object THEN NULL; END $$;

-- ISNULL(a, b): the first argument unless it is NULL.
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';

-- GETDATE(): the server's local time, to the millisecond like DATETIME.
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp
  LANGUAGE sql STABLE AS 'SELECT localtimestamp(3)';

-- 'a' + 'b' joins strings (NULL + 'b' is NULL, as in T-SQL).
DO $$ BEGIN CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
  EXCEPTION WHEN duplicate_function THEN NULL; END $$;

-- varchar = n compares as numbers (CASE text_column WHEN -1 ...).
CREATE OR REPLACE FUNCTION tsql_text_eq_int(text, integer) RETURNS boolean
  LANGUAGE sql IMMUTABLE AS 'SELECT $1::integer = $2';
DO $$ BEGIN CREATE OPERATOR = (LEFTARG = text, RIGHTARG = integer, FUNCTION = tsql_text_eq_int);
  EXCEPTION WHEN duplicate_function THEN NULL; END $$;
-- int = '' (the empty literal after =, typed text by SqlRewriter.cs): '' converts to 0, as in T-SQL.
CREATE OR REPLACE FUNCTION tsql_int_eq_text(integer, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE AS 'SELECT $1 = coalesce(nullif(btrim($2), ''''), ''0'')::integer';
DO $$ BEGIN CREATE OPERATOR = (LEFTARG = integer, RIGHTARG = text, FUNCTION = tsql_int_eq_text);
  EXCEPTION WHEN duplicate_function THEN NULL; END $$;

-- datetime + n, datetime - n: n days later or earlier.
CREATE OR REPLACE FUNCTION tsql_add_days(timestamp, integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS 'SELECT $1 + $2 * interval ''1 day''';
CREATE OR REPLACE FUNCTION tsql_sub_days(timestamp, integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS 'SELECT $1 - $2 * interval ''1 day''';
DO $$ BEGIN CREATE OPERATOR + (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = tsql_add_days);
  EXCEPTION WHEN duplicate_function THEN NULL; END $$;
DO $$ BEGIN CREATE OPERATOR - (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = tsql_sub_days);
  EXCEPTION WHEN duplicate_function THEN NULL; END $$;

-- DATEDIFF(part, a, b): the number of part boundaries crossed from a to b. The rewriter quotes
-- the part name (DATEDIFF(SS, ...) -> datediff('SS', ...)).
CREATE OR REPLACE FUNCTION datediff(text, timestamp, timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $f$
  SELECT CASE lower($1)
    WHEN 'ss' THEN 1 WHEN 's' THEN 1 WHEN 'second' THEN 1 ELSE 0 END
         * (floor(extract(epoch FROM $3)) - floor(extract(epoch FROM $2)))::integer
       + CASE WHEN lower($1) IN ('mi', 'n', 'minute') THEN
           ((extract(epoch FROM date_trunc('minute', $3)) - extract(epoch FROM date_trunc('minute', $2))) / 60)::integer
         WHEN lower($1) IN ('hh', 'hour') THEN
           ((extract(epoch FROM date_trunc('hour', $3)) - extract(epoch FROM date_trunc('hour', $2))) / 3600)::integer
         WHEN lower($1) IN ('dd', 'd', 'day') THEN ($3::date - $2::date)
         WHEN lower($1) IN ('mm', 'm', 'month') THEN
           ((extract(year FROM $3) - extract(year FROM $2)) * 12 + extract(month FROM $3) - extract(month FROM $2))::integer
         WHEN lower($1) IN ('yy', 'yyyy', 'year') THEN (extract(year FROM $3) - extract(year FROM $2))::integer
         ELSE 0 END $f$;

-- CONVERT(VARCHAR(n), datetime, style): the rewriter turns it into left(tsql_style(x, style), n).
CREATE OR REPLACE FUNCTION tsql_style(timestamp, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS $f$
  SELECT to_char($1, CASE $2
    WHEN 1 THEN 'MM/DD/YY' WHEN 101 THEN 'MM/DD/YYYY'
    WHEN 2 THEN 'YY.MM.DD' WHEN 102 THEN 'YYYY.MM.DD'
    WHEN 3 THEN 'DD/MM/YY' WHEN 103 THEN 'DD/MM/YYYY'
    WHEN 4 THEN 'DD.MM.YY' WHEN 104 THEN 'DD.MM.YYYY'
    WHEN 5 THEN 'DD-MM-YY' WHEN 105 THEN 'DD-MM-YYYY'
    WHEN 10 THEN 'MM-DD-YY' WHEN 110 THEN 'MM-DD-YYYY'
    WHEN 11 THEN 'YY/MM/DD' WHEN 111 THEN 'YYYY/MM/DD'
    WHEN 12 THEN 'YYMMDD' WHEN 112 THEN 'YYYYMMDD'
    WHEN 8 THEN 'HH24:MI:SS' WHEN 108 THEN 'HH24:MI:SS' WHEN 24 THEN 'HH24:MI:SS'
    WHEN 14 THEN 'HH24:MI:SS:MS' WHEN 114 THEN 'HH24:MI:SS:MS'
    WHEN 20 THEN 'YYYY-MM-DD HH24:MI:SS' WHEN 120 THEN 'YYYY-MM-DD HH24:MI:SS'
    WHEN 21 THEN 'YYYY-MM-DD HH24:MI:SS.MS' WHEN 121 THEN 'YYYY-MM-DD HH24:MI:SS.MS'
    WHEN 23 THEN 'YYYY-MM-DD' WHEN 126 THEN 'YYYY-MM-DD"T"HH24:MI:SS.MS'
    ELSE 'Mon DD YYYY HH12:MIAM' END) $f$;
-- A datetime difference (an interval here) is a DATETIME counted from 1900-01-01 in T-SQL.
CREATE OR REPLACE FUNCTION tsql_style(interval, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT tsql_style(timestamp ''1900-01-01'' + $1, $2)';
CREATE OR REPLACE FUNCTION tsql_style(text, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT $1';
CREATE OR REPLACE FUNCTION tsql_style(numeric, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT $1::text';

-- CONVERT(DATETIME, x, style): the rewriter turns it into tsql_datetime(x, style).
CREATE OR REPLACE FUNCTION tsql_datetime(text, integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS $f$
  SELECT CASE $2
    WHEN 112 THEN to_timestamp($1, 'YYYYMMDD')::timestamp
    WHEN 12 THEN to_timestamp($1, 'YYMMDD')::timestamp
    WHEN 101 THEN to_timestamp($1, 'MM/DD/YYYY')::timestamp
    WHEN 103 THEN to_timestamp($1, 'DD/MM/YYYY')::timestamp
    WHEN 104 THEN to_timestamp($1, 'DD.MM.YYYY')::timestamp
    WHEN 105 THEN to_timestamp($1, 'DD-MM-YYYY')::timestamp
    WHEN 110 THEN to_timestamp($1, 'MM-DD-YYYY')::timestamp
    ELSE $1::timestamp END $f$;
CREATE OR REPLACE FUNCTION tsql_datetime(timestamp, integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS 'SELECT $1';
