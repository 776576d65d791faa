-- Database stand-in, part 1: what SQL Server's dialect has and PostgreSQL lacks, for the statements the
-- plug-in sends (the data source rewrites the syntax that no function can take).
create extension if not exists pgcrypto;
create extension if not exists citext;
create schema if not exists dbo;
create schema if not exists di;
create schema if not exists di_gemdat;
create schema if not exists torterio_dox;
create schema if not exists ish_dox;
create schema if not exists sys;

-- a text compared with a number converts the text, as SQL Server does
create function dbo.text_eq_int(text, integer) returns boolean language sql immutable as 'select $1::numeric = $2';
create operator = (leftarg = text, rightarg = integer, function = dbo.text_eq_int);
create function dbo.int_eq_text(integer, text) returns boolean language sql immutable as 'select $1 = $2::numeric';
create operator = (leftarg = integer, rightarg = text, function = dbo.int_eq_text);

-- a text plus a number adds, as SQL Server does
create function dbo.text_plus_int(text, integer) returns numeric language sql immutable as 'select $1::numeric + $2';
create operator + (leftarg = text, rightarg = integer, function = dbo.text_plus_int);

-- string concatenation with +
create operator + (leftarg = text, rightarg = text, function = textcat);

create function isnull(anycompatible, anycompatible) returns anycompatible language sql immutable as 'select coalesce($1, $2)';
create function len(varchar) returns integer language sql immutable as 'select length(rtrim($1))';
create function getdate() returns timestamp language sql stable as 'select localtimestamp';
create function newid() returns uuid language sql volatile as 'select gen_random_uuid()';
create function year(timestamp) returns integer language sql immutable as 'select extract(year from $1)::integer';
create function month(timestamp) returns integer language sql immutable as 'select extract(month from $1)::integer';
-- object_id(name, kind): the table's id, NULL when it does not exist
create function object_id(text, text) returns oid language sql stable as 'select to_regclass(lower($1))::oid';

-- the host's dates as text: yyyyMMddHHmmss
create function dbo.ToX14Date(timestamp) returns varchar language sql immutable as 'select to_char($1, ''YYYYMMDDHH24MISS'')';
create function dbo.FromX14Date(text) returns timestamp language sql immutable as 'select to_timestamp(rpad($1, 14, ''0''), ''YYYYMMDDHH24MISS'')::timestamp';

-- catalog views; names compare without case, as in SQL Server
create view sys.tables as select table_name::citext as name, table_schema::citext as schema_name
  from information_schema.tables where table_type = 'BASE TABLE';
create view sys.information_schema_tables as select table_catalog, table_schema::citext as table_schema, table_name::citext as table_name, table_type
  from information_schema.tables;

-- text compares without regard to case, as under the host's SQL Server collation: these =, <>, LIKE and NOT LIKE on
-- text come before PostgreSQL's own, since the database's search path puts pg_catalog after public
create function dbo.text_eq_ci(text, text) returns boolean language sql immutable as 'select texteq(lower($1), lower($2))';
create function dbo.text_ne_ci(text, text) returns boolean language sql immutable as 'select textne(lower($1), lower($2))';
create operator = (leftarg = text, rightarg = text, function = dbo.text_eq_ci, negator = <>);
create operator <> (leftarg = text, rightarg = text, function = dbo.text_ne_ci, negator = =);
create operator ~~ (leftarg = text, rightarg = text, function = texticlike, negator = !~~);
create operator !~~ (leftarg = text, rightarg = text, function = texticnlike, negator = ~~);
do $$ begin execute format('alter database %I set search_path = "$user", public, pg_catalog', current_database()); end $$;
