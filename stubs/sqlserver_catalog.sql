-- Stand-in for SQL Server's catalog: run once on a PostgreSQL database so that it answers the
-- T-SQL that DBStruct sends. PostgreSQL's own information_schema is moved out of the way and
-- replaced by views with SQL Server's names, semantics and type names, for the user's tables.
ALTER SCHEMA information_schema RENAME TO information_schema_postgres;
CREATE SCHEMA information_schema;
CREATE SCHEMA sys;

CREATE VIEW information_schema.tables AS
SELECT current_database()::text AS table_catalog, n.nspname::text AS table_schema,
       c.relname::text AS table_name, 'BASE TABLE'::text AS table_type
FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
WHERE c.relkind IN ('r', 'p') AND n.nspname NOT IN ('pg_catalog', 'sys')
  AND n.nspname NOT LIKE 'information_schema%' AND n.nspname NOT LIKE 'pg_toast%';

CREATE VIEW information_schema.columns AS
SELECT t.table_catalog, t.table_schema, t.table_name, a.attname::text AS column_name,
       a.attnum::int AS ordinal_position,
       CASE WHEN a.attnotnull THEN 'NO' ELSE 'YES' END AS is_nullable,
       CASE ty.typname WHEN 'int4' THEN 'int' WHEN 'int8' THEN 'bigint' WHEN 'int2' THEN 'smallint'
            WHEN 'bpchar' THEN 'char' WHEN 'numeric' THEN 'decimal' WHEN 'timestamp' THEN 'datetime'
            WHEN 'timestamptz' THEN 'datetimeoffset' WHEN 'bool' THEN 'bit' WHEN 'float8' THEN 'float'
            WHEN 'float4' THEN 'real' WHEN 'bytea' THEN 'varbinary' WHEN 'uuid' THEN 'uniqueidentifier'
            ELSE ty.typname::text END AS data_type,
       CASE WHEN ty.typname IN ('varchar', 'bpchar') THEN
            CASE WHEN a.atttypmod > 0 THEN a.atttypmod - 4 ELSE -1 END END AS character_maximum_length,
       CASE ty.typname WHEN 'numeric' THEN ((a.atttypmod - 4) >> 16) & 65535 WHEN 'int4' THEN 10
            WHEN 'int8' THEN 19 WHEN 'int2' THEN 5 END AS numeric_precision,
       CASE WHEN ty.typname = 'numeric' THEN (a.atttypmod - 4) & 65535
            WHEN ty.typname IN ('int4', 'int8', 'int2') THEN 0 END AS numeric_scale
FROM information_schema.tables t
     JOIN pg_class c ON c.oid = to_regclass(quote_ident(t.table_schema) || '.' || quote_ident(t.table_name))
     JOIN pg_attribute a ON a.attrelid = c.oid AND a.attnum > 0 AND NOT a.attisdropped
     JOIN pg_type ty ON ty.oid = a.atttypid;

CREATE VIEW information_schema.table_constraints AS
SELECT current_database()::text AS constraint_catalog, n.nspname::text AS constraint_schema,
       con.conname::text AS constraint_name, n.nspname::text AS table_schema, rel.relname::text AS table_name,
       CASE con.contype WHEN 'p' THEN 'PRIMARY KEY' WHEN 'f' THEN 'FOREIGN KEY'
            WHEN 'u' THEN 'UNIQUE' ELSE 'CHECK' END AS constraint_type
FROM pg_constraint con JOIN pg_class rel ON rel.oid = con.conrelid
     JOIN pg_namespace n ON n.oid = rel.relnamespace
     JOIN information_schema.tables t ON t.table_schema = n.nspname AND t.table_name = rel.relname
WHERE con.contype IN ('p', 'f', 'u', 'c');

-- As in SQL Server, a constraint's own columns: a foreign key lists its referencing columns.
CREATE VIEW information_schema.key_column_usage AS
SELECT current_database()::text AS constraint_catalog, n.nspname::text AS constraint_schema,
       con.conname::text AS constraint_name, n.nspname::text AS table_schema, rel.relname::text AS table_name,
       a.attname::text AS column_name, k.position::int AS ordinal_position
FROM pg_constraint con JOIN pg_class rel ON rel.oid = con.conrelid
     JOIN pg_namespace n ON n.oid = rel.relnamespace
     JOIN information_schema.tables t ON t.table_schema = n.nspname AND t.table_name = rel.relname
     CROSS JOIN LATERAL unnest(con.conkey) WITH ORDINALITY AS k(attnum, position)
     JOIN pg_attribute a ON a.attrelid = con.conrelid AND a.attnum = k.attnum
WHERE con.contype IN ('p', 'f', 'u');

CREATE VIEW information_schema.constraint_column_usage AS
SELECT table_schema, table_name, column_name, constraint_catalog, constraint_schema, constraint_name
FROM information_schema.key_column_usage;

CREATE VIEW information_schema.referential_constraints AS
SELECT current_database()::text AS constraint_catalog, n.nspname::text AS constraint_schema,
       con.conname::text AS constraint_name, current_database()::text AS unique_constraint_catalog,
       n.nspname::text AS unique_constraint_schema, uc.conname::text AS unique_constraint_name
FROM pg_constraint con JOIN pg_namespace n ON n.oid = con.connamespace
     JOIN pg_constraint uc ON uc.conindid = con.conindid AND uc.conrelid = con.confrelid AND uc.contype IN ('p', 'u')
WHERE con.contype = 'f';

-- public is principal 0 and the database owner is dbo (1), as in SQL Server; other roles follow.
CREATE VIEW sys.database_principals AS
SELECT 'public'::text AS name, 0 AS principal_id
UNION ALL SELECT 'dbo', 1
UNION ALL
SELECT rolname::text, (4 + row_number() OVER (ORDER BY rolname))::int
FROM pg_roles
WHERE rolname !~ '^pg_' AND oid <> (SELECT datdba FROM pg_database WHERE datname = current_database());

CREATE FUNCTION isnull(anyelement, anyelement) RETURNS anyelement
    AS 'SELECT coalesce($1, $2)' LANGUAGE sql IMMUTABLE;
CREATE FUNCTION quotename(text) RETURNS text
    AS $$SELECT '[' || replace($1, ']', ']]') || ']'$$ LANGUAGE sql IMMUTABLE;
CREATE FUNCTION object_id(text) RETURNS int
    AS $$SELECT to_regclass(regexp_replace(regexp_replace(replace($1, ']]', ']'), '\[', '"', 'g'), '\](?=\.|$)', '"', 'g'))::oid::int$$
    LANGUAGE sql STABLE;
CREATE FUNCTION columnproperty(int, text, text) RETURNS int AS $$
    SELECT CASE WHEN a.attidentity <> '' OR coalesce(pg_get_expr(d.adbin, d.adrelid), '') LIKE 'nextval(%'
                THEN 1 ELSE 0 END
    FROM pg_attribute a LEFT JOIN pg_attrdef d ON d.adrelid = a.attrelid AND d.adnum = a.attnum
    WHERE lower($3) = 'isidentity' AND a.attrelid = $1::oid AND a.attname = $2
$$ LANGUAGE sql STABLE;
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
