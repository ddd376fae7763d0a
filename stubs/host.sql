-- Stand-in for the TORTERIO host's database: the host tables that GarlaRen reads, and what
-- PostgreSQL is taught of SQL Server's T-SQL so that the given SQL runs unchanged.
drop operator if exists + (text, text);
create operator + (leftarg = text, rightarg = text, function = textcat);
create or replace function isnull(anycompatible, anycompatible) returns anycompatible
    as 'select coalesce($1, $2)' language sql immutable;
create or replace function len(text) returns int as 'select length(rtrim($1))' language sql immutable;
create or replace function getdate() returns timestamp as 'select localtimestamp' language sql stable;

create table if not exists t_liegenschaft (
    liegid varchar(6) primary key,
    objekttyp varchar(100),
    wirtschaftskoerper varchar(200),
    strasse varchar(200),
    hausnr varchar(20),
    plz varchar(10),
    ort varchar(100)
);

create table if not exists t_objekt (
    liegid varchar(6) not null,
    objid varchar(20) not null,
    bez varchar(200),
    strasse varchar(200),
    hausnr varchar(20),
    primary key (liegid, objid)
);

-- Process management: tasks per rkv id, and events whose parameter object is stored serialized.
create table if not exists t_pm_task (
    id serial primary key,
    rkv_id varchar(30) not null,
    range varchar(50) not null,
    task varchar(50) not null,
    value varchar(100)
);

create table if not exists t_pm_event (
    id serial primary key,
    plugin varchar(50) not null,
    name varchar(50) not null,
    rkv_id varchar(30) not null,
    param text,
    cruid int,
    aborted smallint not null default 0
);

-- The person directory.
create table if not exists t_person (
    pnr varchar(20) primary key,
    name varchar(200) not null
);
