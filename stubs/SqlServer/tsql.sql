-- Stand-in for Microsoft SQL Server: the T-SQL functions and operators that the program's SQL uses,
-- defined for PostgreSQL. Loaded before db/; safe to load again.

-- GETDATE(): the server's local date and time, to the millisecond like datetime.
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp(3) LANGUAGE sql VOLATILE
AS $$ SELECT clock_timestamp()::timestamp(3) $$;

-- ISNULL(a, b): b where a is NULL, in the type both share.
CREATE OR REPLACE FUNCTION isnull(a anycompatible, b anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE
AS $$ SELECT COALESCE(a, b) $$;

-- DATEPART(unit, x): the stand-in quotes the unit. WEEKDAY counts from 1 = Sunday (DATEFIRST 7).
CREATE OR REPLACE FUNCTION datepart(unit text, x timestamp) RETURNS int LANGUAGE sql IMMUTABLE
AS $$ SELECT CASE WHEN lower(unit) IN ('weekday', 'dw') THEN extract(dow FROM x)::int + 1
                  ELSE date_part(lower(unit), x)::int END $$;

-- CONVERT(type, datetime, style): the text of a date in a CONVERT style (25, 21, 121: yyyy-mm-dd hh:mi:ss.mmm).
CREATE OR REPLACE FUNCTION tsql_style(x timestamp, style int) RETURNS text LANGUAGE plpgsql IMMUTABLE
AS $$
BEGIN
    IF style IN (21, 25, 121) THEN
        RETURN to_char(x, 'YYYY-MM-DD HH24:MI:SS.MS');
    END IF;
    RAISE EXCEPTION 'CONVERT style % is not served by the SQL Server stand-in', style;
END $$;

-- FORMAT(number, format) with .NET custom numeric format rules: 0 (digit), # (digit if any), . (decimal
-- point), , between digit placeholders (group thousands), other characters literal before or after the
-- digits, a leading - for negative values. E.g. FORMAT(15, ' 00####') = ' 000015', FORMAT(1234.5, '#,##0.00') = '1,234.50'.
CREATE OR REPLACE FUNCTION format(v numeric, fmt text) RETURNS text LANGUAGE plpgsql IMMUTABLE
AS $$
DECLARE
    prefix text := substring(fmt FROM '^[^0#.,]*');
    suffix text := substring(fmt FROM '[^0#.,]*$');
    body   text := substr(fmt, length(prefix) + 1, length(fmt) - length(prefix) - length(suffix));
    ip     text := split_part(body, '.', 1);
    fp     text := CASE WHEN strpos(body, '.') > 0 THEN split_part(body, '.', 2) ELSE '' END;
    ph     text := replace(ip, ',', '');
    minint int  := CASE WHEN strpos(ph, '0') > 0 THEN length(ph) - strpos(ph, '0') + 1 ELSE 0 END;
    maxdec int  := length(fp);
    mindec int  := length(rtrim(fp, '#'));
    r      numeric := round(abs(v), maxdec);
    digits text := trunc(r)::text;
    frac   text := rpad(split_part(r::text, '.', 2), maxdec, '0');
BEGIN
    IF v IS NULL THEN RETURN NULL; END IF;
    IF digits = '0' AND minint = 0 THEN digits := ''; END IF;
    digits := lpad(digits, greatest(minint, length(digits)), '0');
    IF ip ~ '[0#],+[0#]' THEN
        digits := reverse(regexp_replace(reverse(digits), '(\d{3})(?=\d)', '\1,', 'g'));
    END IF;
    WHILE length(frac) > mindec AND right(frac, 1) = '0' LOOP
        frac := left(frac, -1);
    END LOOP;
    RETURN CASE WHEN v < 0 AND r <> 0 THEN '-' ELSE '' END || prefix || digits
           || CASE WHEN frac <> '' THEN '.' || frac ELSE '' END || suffix;
END $$;

-- 'a' + 'b': string concatenation (NULL if either is NULL, as with CONCAT_NULL_YIELDS_NULL).
DO $$ BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+' AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN
        CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
    END IF;
END $$;

-- text = integer: SQL Server converts the text to int ('' is 0), as in ISNULL(K1332_JBGU, '') = 5.
CREATE OR REPLACE FUNCTION tsql_text_eq_int(a text, b int) RETURNS boolean LANGUAGE sql IMMUTABLE
AS $$ SELECT CASE WHEN btrim(a) = '' THEN 0 ELSE btrim(a)::int END = b $$;
DO $$ BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '=' AND oprleft = 'text'::regtype AND oprright = 'int4'::regtype) THEN
        CREATE OPERATOR = (LEFTARG = text, RIGHTARG = int, FUNCTION = tsql_text_eq_int);
    END IF;
END $$;
