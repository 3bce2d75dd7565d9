-- Stand-in for SQL Server: the built-ins and conversions of T-SQL that the project's SQL uses,
-- written for PostgreSQL. Run as a superuser in the database before db/schema.sql.
CREATE SCHEMA IF NOT EXISTS dbo;

-- DatePart(part, x): HOUR, MINUTE, and dw with Sunday = 1.
CREATE FUNCTION DatePart(text, timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT CASE lower($1) WHEN 'dw' THEN date_part('dow', $2)::integer + 1 ELSE date_part(lower($1), $2)::integer END $$;
CREATE FUNCTION DatePart(text, time) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT date_part(lower($1), $2)::integer $$;
CREATE FUNCTION Month(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
$$ SELECT date_part('month', $1)::integer $$;

-- str(n): the number rounded, right-aligned in 10 characters.
CREATE FUNCTION str(numeric) RETURNS text LANGUAGE sql IMMUTABLE AS
$$ SELECT lpad(round($1)::text, 10) $$;

-- + joins text.
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);

-- bit columns are boolean: they take -1/0 on assignment and compare with integers.
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;
CREATE FUNCTION bit_igual(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS $$ SELECT $1 = ($2 <> 0) $$;
CREATE FUNCTION bit_diferente(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS $$ SELECT $1 <> ($2 <> 0) $$;
CREATE OPERATOR = (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = bit_igual, NEGATOR = <>);
CREATE OPERATOR <> (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = bit_diferente, NEGATOR = =);
