-- Stand-in for SQL Server's T-SQL built-ins: teaches PostgreSQL the functions, operators and conversions that the
-- plug-in's SQL uses, so that the SQL runs unchanged. Loaded first into every database (as superuser).

-- Text columns of the schemas are citext: they compare without regard to case, as SQL Server's collation does.
create extension if not exists citext;

-- An empty string assigned to an int column is 0, as in SQL Server (values typed as text by the client).
create or replace function tsql_int(text) returns integer
    language sql immutable as 'select case when trim($1) = '''' then 0 else int4in(trim($1)::cstring) end';
create cast (text as integer) with function tsql_int(text) as assignment;

-- ISNULL(a, b) has the type of a; b is converted to it ('' into an int is 0).
create or replace function isnull(anycompatible, anycompatible) returns anycompatible
    language sql immutable as 'select coalesce($1, $2)';
create or replace function isnull(text, text) returns text
    language sql immutable as 'select coalesce($1, $2)';
create or replace function isnull(citext, citext) returns citext
    language sql immutable as 'select coalesce($1, $2)';
create or replace function isnull(text, integer) returns text
    language sql immutable as 'select coalesce($1, $2::text)';
create or replace function isnull(integer, text) returns integer
    language sql immutable as 'select coalesce($1, tsql_int($2))';
create or replace function isnull(boolean, integer) returns boolean
    language sql immutable as 'select coalesce($1, $2 <> 0)';

-- LEN ignores trailing blanks.
create or replace function len(text) returns integer
    language sql immutable as 'select length(rtrim($1, '' ''))';

-- CHARINDEX(sub, str[, start]): 1-based position, 0 if absent; case-insensitive like the collation.
create or replace function charindex(text, text, integer default 1) returns integer
    language sql immutable as $$
    select case when p = 0 then 0 else p + s - 1 end
    from (select greatest($3, 1) as s) a, lateral (select strpos(lower(substr($2, greatest($3, 1))), lower($1)) as p) b
$$;

-- ISNUMERIC returns 1 for text that converts to a number, otherwise 0.
create or replace function isnumeric(text) returns integer
    language sql immutable as $$
    select case when $1 ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' then 1 else 0 end
$$;

create or replace function getdate() returns timestamp
    language sql stable as 'select localtimestamp';

-- String concatenation with +; NULL yields NULL as in SQL Server.
create or replace function tsql_concat(text, text) returns text
    language sql immutable as 'select $1 || $2';
create or replace function tsql_concat(citext, citext) returns citext
    language sql immutable as 'select ($1::text || $2::text)::citext';
create operator + (leftarg = text, rightarg = text, function = tsql_concat);
create operator + (leftarg = citext, rightarg = citext, function = tsql_concat);

-- Text plus a number is arithmetic, as in T-SQL (isnull(max(nr), 0) + 1 on a text column).
create or replace function tsql_add(text, integer) returns integer language sql immutable as 'select tsql_int($1) + $2';
create operator + (leftarg = text, rightarg = integer, function = tsql_add);

-- bit columns are boolean; T-SQL compares them with 0/1.
create or replace function tsql_eq(boolean, integer) returns boolean language sql immutable as 'select $1 = ($2 <> 0)';
create or replace function tsql_eq(integer, boolean) returns boolean language sql immutable as 'select ($1 <> 0) = $2';
create or replace function tsql_ne(boolean, integer) returns boolean language sql immutable as 'select $1 <> ($2 <> 0)';
create or replace function tsql_ne(integer, boolean) returns boolean language sql immutable as 'select ($1 <> 0) <> $2';
create operator = (leftarg = boolean, rightarg = integer, function = tsql_eq, commutator = =, negator = <>);
create operator <> (leftarg = boolean, rightarg = integer, function = tsql_ne, commutator = <>, negator = =);
create operator = (leftarg = integer, rightarg = boolean, function = tsql_eq, commutator = =, negator = <>);
create operator <> (leftarg = integer, rightarg = boolean, function = tsql_ne, commutator = <>, negator = =);

-- ... and assign 0/1 to them (set inaktiv = 1): the built-in int-to-boolean cast becomes an assignment cast.
update pg_cast set castcontext = 'a'
    where castsource = 'integer'::regtype and casttarget = 'boolean'::regtype;

-- Text typed by the client (commands made on the connection) against citext columns compares without case too.
create or replace function tsql_eq(citext, text) returns boolean language sql immutable as 'select $1 = $2::citext';
create or replace function tsql_eq(text, citext) returns boolean language sql immutable as 'select $1::citext = $2';
create or replace function tsql_ne(citext, text) returns boolean language sql immutable as 'select $1 <> $2::citext';
create or replace function tsql_ne(text, citext) returns boolean language sql immutable as 'select $1::citext <> $2';
create operator = (leftarg = citext, rightarg = text, function = tsql_eq, commutator = =, negator = <>);
create operator <> (leftarg = citext, rightarg = text, function = tsql_ne, commutator = <>, negator = =);
create operator = (leftarg = text, rightarg = citext, function = tsql_eq, commutator = =, negator = <>);
create operator <> (leftarg = text, rightarg = citext, function = tsql_ne, commutator = <>, negator = =);

-- LIKE on a number compares its text (where id like ('12')).
create or replace function tsql_like(integer, text) returns boolean language sql immutable as 'select $1::text like $2';
create operator ~~ (leftarg = integer, rightarg = text, function = tsql_like);
