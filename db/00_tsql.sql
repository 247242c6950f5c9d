-- Stands in for the SQL Server (T-SQL) built-in functions and operators that the given SQL uses,
-- on PostgreSQL 15. Loaded first; stubs/ADODB/SqlTranslator.vb rewrites the syntax PostgreSQL
-- cannot parse (TOP, [names], unit words, CONVERT, FOR XML PATH ...) into calls of these.
SET client_min_messages = warning;
-- Needs no superuser: only functions and operators in schema public.

-- Conversions used by the functions and operators below: '' (or blanks) reads as SQL Server reads
-- it when it converts a string, 0 for a number and 1900-01-01 for a date.
CREATE OR REPLACE FUNCTION tsql_num(text) RETURNS numeric LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE WHEN btrim($1) = '' THEN 0 ELSE btrim($1)::numeric END $$;
CREATE OR REPLACE FUNCTION tsql_date(text) RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT CASE WHEN btrim($1) = '' THEN timestamp '1900-01-01' ELSE btrim($1)::timestamp END $$;
-- An integer taken as a date: days after 1900-01-01 (DATEADD(month, DATEDIFF(month, 0, d), 0)).
CREATE OR REPLACE FUNCTION tsql_dt(integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
$$ SELECT timestamp '1900-01-01' + $1 * interval '1 day' $$;

-- GETDATE() and friends
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT date_trunc('milliseconds', statement_timestamp()::timestamp) $$;
CREATE OR REPLACE FUNCTION getutcdate() RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT date_trunc('milliseconds', statement_timestamp() AT TIME ZONE 'UTC') $$;
CREATE OR REPLACE FUNCTION sysdatetime() RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT statement_timestamp()::timestamp $$;
CREATE OR REPLACE FUNCTION newid() RETURNS uuid LANGUAGE sql VOLATILE AS $$ SELECT gen_random_uuid() $$;

-- ISNULL(a, b): the type of a; b converted to it as SQL Server converts it ('' -> 0 for numbers)
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, $2) $$;
CREATE OR REPLACE FUNCTION isnull(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, $2) $$;
CREATE OR REPLACE FUNCTION isnull(integer, text) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, tsql_num($2)::integer) $$;
CREATE OR REPLACE FUNCTION isnull(bigint, text) RETURNS bigint LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, tsql_num($2)::bigint) $$;
CREATE OR REPLACE FUNCTION isnull(numeric, text) RETURNS numeric LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, tsql_num($2)) $$;
CREATE OR REPLACE FUNCTION isnull(double precision, text) RETURNS double precision LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, tsql_num($2)::double precision) $$;
CREATE OR REPLACE FUNCTION isnull(timestamp, text) RETURNS timestamp LANGUAGE sql STABLE AS
$$ SELECT coalesce($1, tsql_date($2)) $$;
CREATE OR REPLACE FUNCTION isnull(text, integer) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, $2::text) $$;
CREATE OR REPLACE FUNCTION isnull(text, bigint) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, $2::text) $$;
CREATE OR REPLACE FUNCTION isnull(text, numeric) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, $2::text) $$;
CREATE OR REPLACE FUNCTION isnull(text, timestamp) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT coalesce($1, $2::text) $$;

-- Strings
CREATE OR REPLACE FUNCTION len(text) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT length(rtrim($1)) $$;
CREATE OR REPLACE FUNCTION len(numeric) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT length($1::text) $$;
CREATE OR REPLACE FUNCTION datalength(text) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT octet_length($1) $$;
CREATE OR REPLACE FUNCTION charindex(text, text) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT strpos($2, $1) $$;
CREATE OR REPLACE FUNCTION charindex(text, text, integer) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE WHEN strpos(substr($2, greatest($3, 1)), $1) = 0 THEN 0
               ELSE strpos(substr($2, greatest($3, 1)), $1) + greatest($3, 1) - 1 END $$;
CREATE OR REPLACE FUNCTION stuff(text, integer, integer, text) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE WHEN $2 < 1 OR $2 > length($1) THEN NULL
               ELSE substr($1, 1, $2 - 1) || coalesce($4, '') || substr($1, $2 + $3) END $$;
CREATE OR REPLACE FUNCTION space(integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT repeat(' ', $1) $$;
CREATE OR REPLACE FUNCTION replicate(text, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT repeat($1, $2) $$;
CREATE OR REPLACE FUNCTION left(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT left($1::text, $2) $$;
CREATE OR REPLACE FUNCTION right(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT right($1::text, $2) $$;
CREATE OR REPLACE FUNCTION ltrim(numeric) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION rtrim(numeric) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION isnumeric(text) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE WHEN $1 ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END $$;

-- + between strings (textcat, NULL when either side is NULL, as in SQL Server)
CREATE OR REPLACE FUNCTION tsql_concat(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1 || $2 $$;
DROP OPERATOR IF EXISTS + (text, text);
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = tsql_concat);

-- date + n / date - n: n days
CREATE OR REPLACE FUNCTION tsql_addday(timestamp, double precision) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
$$ SELECT $1 + $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION tsql_subday(timestamp, double precision) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
$$ SELECT $1 - $2 * interval '1 day' $$;
DROP OPERATOR IF EXISTS + (timestamp, double precision);
CREATE OPERATOR + (LEFTARG = timestamp, RIGHTARG = double precision, FUNCTION = tsql_addday);
DROP OPERATOR IF EXISTS - (timestamp, double precision);
CREATE OPERATOR - (LEFTARG = timestamp, RIGHTARG = double precision, FUNCTION = tsql_subday);

-- & and | where one side is POWER(2, n) (double precision in PostgreSQL)
CREATE OR REPLACE FUNCTION tsql_band(bigint, double precision) RETURNS bigint LANGUAGE sql IMMUTABLE AS $$ SELECT $1 & $2::bigint $$;
CREATE OR REPLACE FUNCTION tsql_band(double precision, bigint) RETURNS bigint LANGUAGE sql IMMUTABLE AS $$ SELECT $1::bigint & $2 $$;
CREATE OR REPLACE FUNCTION tsql_bor(bigint, double precision) RETURNS bigint LANGUAGE sql IMMUTABLE AS $$ SELECT $1 | $2::bigint $$;
CREATE OR REPLACE FUNCTION tsql_bor(double precision, bigint) RETURNS bigint LANGUAGE sql IMMUTABLE AS $$ SELECT $1::bigint | $2 $$;
DROP OPERATOR IF EXISTS & (bigint, double precision);
CREATE OPERATOR & (LEFTARG = bigint, RIGHTARG = double precision, FUNCTION = tsql_band);
DROP OPERATOR IF EXISTS & (double precision, bigint);
CREATE OPERATOR & (LEFTARG = double precision, RIGHTARG = bigint, FUNCTION = tsql_band);
DROP OPERATOR IF EXISTS | (bigint, double precision);
CREATE OPERATOR | (LEFTARG = bigint, RIGHTARG = double precision, FUNCTION = tsql_bor);
DROP OPERATOR IF EXISTS | (double precision, bigint);
CREATE OPERATOR | (LEFTARG = double precision, RIGHTARG = bigint, FUNCTION = tsql_bor);

-- ROUND on float, and ROUND(x, n, 1) which truncates
CREATE OR REPLACE FUNCTION round(double precision, integer) RETURNS double precision LANGUAGE sql IMMUTABLE AS
$$ SELECT round($1::numeric, $2)::double precision $$;
CREATE OR REPLACE FUNCTION round(numeric, integer, integer) RETURNS numeric LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END $$;
CREATE OR REPLACE FUNCTION round(double precision, integer, integer) RETURNS double precision LANGUAGE sql IMMUTABLE AS
$$ SELECT round($1::numeric, $2, $3)::double precision $$;

-- Dates: YEAR/MONTH/DAY, DATEPART, DATEADD, DATEDIFF (the translator passes the unit word as text)
CREATE OR REPLACE FUNCTION year(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT extract(year FROM $1)::integer $$;
CREATE OR REPLACE FUNCTION month(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT extract(month FROM $1)::integer $$;
CREATE OR REPLACE FUNCTION day(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT extract(day FROM $1)::integer $$;
CREATE OR REPLACE FUNCTION year(text) RETURNS integer LANGUAGE sql STABLE AS $$ SELECT year(tsql_date($1)) $$;
CREATE OR REPLACE FUNCTION month(text) RETURNS integer LANGUAGE sql STABLE AS $$ SELECT month(tsql_date($1)) $$;
CREATE OR REPLACE FUNCTION day(text) RETURNS integer LANGUAGE sql STABLE AS $$ SELECT day(tsql_date($1)) $$;

CREATE OR REPLACE FUNCTION tsql_unit(text) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE lower($1)
    WHEN 'yy' THEN 'year' WHEN 'yyyy' THEN 'year' WHEN 'year' THEN 'year'
    WHEN 'qq' THEN 'quarter' WHEN 'q' THEN 'quarter' WHEN 'quarter' THEN 'quarter'
    WHEN 'mm' THEN 'month' WHEN 'm' THEN 'month' WHEN 'month' THEN 'month'
    WHEN 'dy' THEN 'dayofyear' WHEN 'y' THEN 'dayofyear' WHEN 'dayofyear' THEN 'dayofyear'
    WHEN 'dd' THEN 'day' WHEN 'd' THEN 'day' WHEN 'day' THEN 'day'
    WHEN 'wk' THEN 'week' WHEN 'ww' THEN 'week' WHEN 'week' THEN 'week'
    WHEN 'dw' THEN 'weekday' WHEN 'w' THEN 'weekday' WHEN 'weekday' THEN 'weekday'
    WHEN 'hh' THEN 'hour' WHEN 'hour' THEN 'hour'
    WHEN 'mi' THEN 'minute' WHEN 'n' THEN 'minute' WHEN 'minute' THEN 'minute'
    WHEN 'ss' THEN 'second' WHEN 's' THEN 'second' WHEN 'second' THEN 'second'
    WHEN 'ms' THEN 'millisecond' WHEN 'millisecond' THEN 'millisecond'
    END $$;

CREATE OR REPLACE FUNCTION datepart(text, timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE tsql_unit($1)
    WHEN 'year' THEN extract(year FROM $2)::integer
    WHEN 'quarter' THEN extract(quarter FROM $2)::integer
    WHEN 'month' THEN extract(month FROM $2)::integer
    WHEN 'dayofyear' THEN extract(doy FROM $2)::integer
    WHEN 'day' THEN extract(day FROM $2)::integer
    WHEN 'week' THEN ((extract(doy FROM $2)::integer - 1 + extract(dow FROM date_trunc('year', $2))::integer) / 7) + 1
    WHEN 'weekday' THEN extract(dow FROM $2)::integer + 1
    WHEN 'hour' THEN extract(hour FROM $2)::integer
    WHEN 'minute' THEN extract(minute FROM $2)::integer
    WHEN 'second' THEN floor(extract(second FROM $2))::integer
    WHEN 'millisecond' THEN (floor(extract(milliseconds FROM $2))::integer % 1000)
    END $$;

CREATE OR REPLACE FUNCTION dateadd(text, double precision, timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE tsql_unit($1)
    WHEN 'year' THEN $3 + make_interval(years => trunc($2)::integer)
    WHEN 'quarter' THEN $3 + make_interval(months => 3 * trunc($2)::integer)
    WHEN 'month' THEN $3 + make_interval(months => trunc($2)::integer)
    WHEN 'week' THEN $3 + make_interval(days => 7 * trunc($2)::integer)
    WHEN 'hour' THEN $3 + make_interval(hours => trunc($2)::integer)
    WHEN 'minute' THEN $3 + make_interval(mins => trunc($2)::integer)
    WHEN 'second' THEN $3 + make_interval(secs => trunc($2))
    WHEN 'millisecond' THEN $3 + make_interval(secs => trunc($2) / 1000)
    ELSE $3 + make_interval(days => trunc($2)::integer)
    END $$;

-- DATEDIFF counts the unit boundaries crossed between the two dates, as SQL Server does.
CREATE OR REPLACE FUNCTION datediff(text, timestamp, timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE tsql_unit($1)
    WHEN 'year' THEN (extract(year FROM $3) - extract(year FROM $2))::integer
    WHEN 'quarter' THEN ((extract(year FROM $3) * 4 + extract(quarter FROM $3))
                        - (extract(year FROM $2) * 4 + extract(quarter FROM $2)))::integer
    WHEN 'month' THEN ((extract(year FROM $3) * 12 + extract(month FROM $3))
                      - (extract(year FROM $2) * 12 + extract(month FROM $2)))::integer
    WHEN 'week' THEN (($3::date - extract(dow FROM $3)::integer) - ($2::date - extract(dow FROM $2)::integer)) / 7
    WHEN 'hour' THEN ((extract(epoch FROM date_trunc('hour', $3)) - extract(epoch FROM date_trunc('hour', $2))) / 3600)::integer
    WHEN 'minute' THEN ((extract(epoch FROM date_trunc('minute', $3)) - extract(epoch FROM date_trunc('minute', $2))) / 60)::integer
    WHEN 'second' THEN (extract(epoch FROM date_trunc('second', $3)) - extract(epoch FROM date_trunc('second', $2)))::integer
    WHEN 'millisecond' THEN round((extract(epoch FROM $3) - extract(epoch FROM $2)) * 1000)::integer
    ELSE $3::date - $2::date
    END $$;

CREATE OR REPLACE FUNCTION datename(text, timestamp) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE tsql_unit($1) WHEN 'month' THEN trim(to_char($2, 'FMMonth')) WHEN 'weekday' THEN trim(to_char($2, 'FMDay'))
               ELSE datepart($1, $2)::text END $$;

-- CONVERT(varchar, value, style): the date styles SQL Server knows; other values as text
CREATE OR REPLACE FUNCTION tsql_str(anyelement, integer) RETURNS text LANGUAGE sql STABLE AS
$$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION tsql_str(text, integer) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT $1 $$;
CREATE OR REPLACE FUNCTION tsql_str(timestamp, integer) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE $2
    WHEN 1 THEN to_char($1, 'MM/DD/YY')          WHEN 101 THEN to_char($1, 'MM/DD/YYYY')
    WHEN 2 THEN to_char($1, 'YY.MM.DD')          WHEN 102 THEN to_char($1, 'YYYY.MM.DD')
    WHEN 3 THEN to_char($1, 'DD/MM/YY')          WHEN 103 THEN to_char($1, 'DD/MM/YYYY')
    WHEN 4 THEN to_char($1, 'DD.MM.YY')          WHEN 104 THEN to_char($1, 'DD.MM.YYYY')
    WHEN 5 THEN to_char($1, 'DD-MM-YY')          WHEN 105 THEN to_char($1, 'DD-MM-YYYY')
    WHEN 8 THEN to_char($1, 'HH24:MI:SS')        WHEN 108 THEN to_char($1, 'HH24:MI:SS')
    WHEN 10 THEN to_char($1, 'MM-DD-YY')         WHEN 110 THEN to_char($1, 'MM-DD-YYYY')
    WHEN 11 THEN to_char($1, 'YY/MM/DD')         WHEN 111 THEN to_char($1, 'YYYY/MM/DD')
    WHEN 12 THEN to_char($1, 'YYMMDD')           WHEN 112 THEN to_char($1, 'YYYYMMDD')
    WHEN 14 THEN to_char($1, 'HH24:MI:SS:MS')    WHEN 114 THEN to_char($1, 'HH24:MI:SS:MS')
    WHEN 20 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS')     WHEN 120 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS')
    WHEN 21 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS')  WHEN 121 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS')
    WHEN 23 THEN to_char($1, 'YYYY-MM-DD')
    WHEN 126 THEN to_char($1, 'YYYY-MM-DD"T"HH24:MI:SS.MS')
    ELSE to_char($1, 'Mon ') || lpad(extract(day FROM $1)::text, 2) || to_char($1, ' YYYY ')
         || lpad(to_char($1, 'FMHH12:MI'), 5) || to_char($1, 'AM')
    END $$;

-- Comparisons SQL Server allows between a number or a date and a string (the string is converted:
-- '' reads as 0 or 1900-01-01): int_col <> '' , varchar_col = 5 , date_col > ''.
-- The translator types a blank literal in a comparison as text, so these operators take it.
DO $$
DECLARE
    t text; op text; fn text; conv text;
    ops text[] := ARRAY['=', '<>', '<', '>', '<=', '>='];
    names text[] := ARRAY['eq', 'ne', 'lt', 'gt', 'le', 'ge'];
    i integer;
BEGIN
    FOREACH t IN ARRAY ARRAY['integer', 'bigint', 'numeric', 'double precision', 'timestamp'] LOOP
        conv := CASE WHEN t = 'timestamp' THEN 'tsql_date' ELSE 'tsql_num' END;
        FOR i IN 1 .. 6 LOOP
            op := ops[i];
            fn := 'tsql_' || names[i] || '_' || replace(t, ' ', '_');
            EXECUTE format('CREATE OR REPLACE FUNCTION %I(%s, text) RETURNS boolean LANGUAGE sql STABLE AS $f$ SELECT $1 %s %s($2) $f$',
                           fn || '_t', t, op, conv);
            EXECUTE format('CREATE OR REPLACE FUNCTION %I(text, %s) RETURNS boolean LANGUAGE sql STABLE AS $f$ SELECT %s($1) %s $2 $f$',
                           'tsql_t_' || names[i] || '_' || replace(t, ' ', '_'), t, conv, op);
            EXECUTE format('DROP OPERATOR IF EXISTS %s (%s, text)', op, t);
            EXECUTE format('CREATE OPERATOR %s (LEFTARG = %s, RIGHTARG = text, FUNCTION = %I)', op, t, fn || '_t');
            EXECUTE format('DROP OPERATOR IF EXISTS %s (text, %s)', op, t);
            EXECUTE format('CREATE OPERATOR %s (LEFTARG = text, RIGHTARG = %s, FUNCTION = %I)', op, t,
                           'tsql_t_' || names[i] || '_' || replace(t, ' ', '_'));
        END LOOP;
    END LOOP;
    -- LIKE on a number: SQL Server compares its text (the translator sends LIKE as ILIKE)
    FOREACH t IN ARRAY ARRAY['integer', 'bigint', 'numeric'] LOOP
        EXECUTE format('CREATE OR REPLACE FUNCTION %I(%s, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS $f$ SELECT $1::text LIKE $2 $f$',
                       'tsql_like_' || t, t);
        EXECUTE format('CREATE OR REPLACE FUNCTION %I(%s, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS $f$ SELECT $1::text NOT LIKE $2 $f$',
                       'tsql_notlike_' || t, t);
        EXECUTE format('DROP OPERATOR IF EXISTS ~~ (%s, text)', t);
        EXECUTE format('CREATE OPERATOR ~~ (LEFTARG = %s, RIGHTARG = text, FUNCTION = %I)', t, 'tsql_like_' || t);
        EXECUTE format('DROP OPERATOR IF EXISTS !~~ (%s, text)', t);
        EXECUTE format('CREATE OPERATOR !~~ (LEFTARG = %s, RIGHTARG = text, FUNCTION = %I)', t, 'tsql_notlike_' || t);
        EXECUTE format('DROP OPERATOR IF EXISTS ~~* (%s, text)', t);
        EXECUTE format('CREATE OPERATOR ~~* (LEFTARG = %s, RIGHTARG = text, FUNCTION = %I)', t, 'tsql_like_' || t);
        EXECUTE format('DROP OPERATOR IF EXISTS !~~* (%s, text)', t);
        EXECUTE format('CREATE OPERATOR !~~* (LEFTARG = %s, RIGHTARG = text, FUNCTION = %I)', t, 'tsql_notlike_' || t);
    END LOOP;
END $$;

-- '' written into a number or date column (INSERT ... VALUES (''), UPDATE ... SET col = ''):
-- SQL Server stores 0 or 1900-01-01. The translator types such a literal as tsql_blank, whose
-- assignment casts give what SQL Server gives (to text columns it stays '').
DO $$ BEGIN
    CREATE TYPE tsql_blank AS ENUM ('');
EXCEPTION WHEN duplicate_object THEN NULL;
END $$;
DO $$
DECLARE t text;
BEGIN
    FOREACH t IN ARRAY ARRAY['integer', 'bigint', 'smallint', 'numeric', 'double precision', 'real', 'timestamp', 'date'] LOOP
        EXECUTE format('CREATE OR REPLACE FUNCTION %I(tsql_blank) RETURNS %s LANGUAGE sql IMMUTABLE AS $f$ SELECT %s $f$',
                       'tsql_blank_' || replace(t, ' ', '_'), t,
                       CASE WHEN t IN ('timestamp', 'date') THEN 'DATE ''1900-01-01''' ELSE '0' END || '::' || t);
        IF NOT EXISTS (SELECT 1 FROM pg_cast WHERE castsource = 'tsql_blank'::regtype AND casttarget = t::regtype) THEN
            EXECUTE format('CREATE CAST (tsql_blank AS %s) WITH FUNCTION %I(tsql_blank) AS ASSIGNMENT', t, 'tsql_blank_' || replace(t, ' ', '_'));
        END IF;
    END LOOP;
END $$;

-- SCOPE_IDENTITY() (and @@IDENTITY, which the translator turns into lastval()): the key just generated
CREATE OR REPLACE FUNCTION scope_identity() RETURNS bigint LANGUAGE sql VOLATILE AS $$ SELECT lastval() $$;

-- + and - between a string and a number: SQL Server converts the string to the number's type
CREATE OR REPLACE FUNCTION tsql_add(text, integer) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT tsql_num($1)::integer + $2 $$;
CREATE OR REPLACE FUNCTION tsql_add(integer, text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT $1 + tsql_num($2)::integer $$;
CREATE OR REPLACE FUNCTION tsql_add(text, numeric) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT tsql_num($1) + $2 $$;
CREATE OR REPLACE FUNCTION tsql_add(numeric, text) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT $1 + tsql_num($2) $$;
CREATE OR REPLACE FUNCTION tsql_sub(text, integer) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT tsql_num($1)::integer - $2 $$;
CREATE OR REPLACE FUNCTION tsql_sub(integer, text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT $1 - tsql_num($2)::integer $$;
CREATE OR REPLACE FUNCTION tsql_sub(text, numeric) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT tsql_num($1) - $2 $$;
CREATE OR REPLACE FUNCTION tsql_sub(numeric, text) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT $1 - tsql_num($2) $$;
DO $$
DECLARE p text[];
BEGIN
    FOREACH p SLICE 1 IN ARRAY ARRAY[['text', 'integer'], ['integer', 'text'], ['text', 'numeric'], ['numeric', 'text']] LOOP
        EXECUTE format('DROP OPERATOR IF EXISTS + (%s, %s)', p[1], p[2]);
        EXECUTE format('CREATE OPERATOR + (LEFTARG = %s, RIGHTARG = %s, FUNCTION = tsql_add)', p[1], p[2]);
        EXECUTE format('DROP OPERATOR IF EXISTS - (%s, %s)', p[1], p[2]);
        EXECUTE format('CREATE OPERATOR - (LEFTARG = %s, RIGHTARG = %s, FUNCTION = tsql_sub)', p[1], p[2]);
    END LOOP;
END $$;
