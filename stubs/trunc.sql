-- Stand-in for Oracle's TRUNC(date), which PostgreSQL lacks: the day of a timestamp.
CREATE FUNCTION trunc(timestamp) RETURNS date AS $$ SELECT $1::date $$ LANGUAGE sql IMMUTABLE;
