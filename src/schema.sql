-- GarlaRen's own tables. SQL Server bit columns are smallint on PostgreSQL.
create table if not exists t_liegenschaft_inventarisierung (
    id serial primary key,
    liegid varchar(30) not null,
    jahr int not null,
    quartal int not null,
    nameid int,
    abschluss smallint,
    leermeldung smallint,
    betriebsinfo varchar(4000),
    sonstigeinfo varchar(4000),
    schaden varchar(4000),
    persname varchar(200),
    pnr varchar(20),
    cruid int,
    crdat timestamp,
    chuid int,
    chdat timestamp
);

create table if not exists t_liegenschaft_inventar_massnahme (
    id serial primary key,
    inventarid int not null,
    name varchar(50) not null,
    inbau smallint,
    inbetrieb timestamp,
    abgeschlossen timestamp,
    cruid int,
    crdat timestamp,
    chuid int,
    chdat timestamp
);
