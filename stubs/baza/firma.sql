-- STAND-IN: the tables and columns of an Optima company database (schema CDN) that the program's
-- SQL uses, in PostgreSQL. Unquoted names, so PostgreSQL keeps them in lower case and the program's
-- mixed-case names find them.
CREATE SCHEMA IF NOT EXISTS cdn;

CREATE TABLE IF NOT EXISTS cdn.DefCeny (
    DfC_DfCId      serial PRIMARY KEY,
    DfC_Lp         integer NOT NULL UNIQUE,
    DfC_Nazwa      varchar(40) NOT NULL,
    DfC_Typ        smallint NOT NULL DEFAULT 1,      -- 1 netto, 2 brutto
    DfC_Nieaktywna smallint NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS cdn.Towary (
    Twr_TwrId    serial PRIMARY KEY,
    Twr_Kod      varchar(50) NOT NULL,
    Twr_NumerKat varchar(50) NOT NULL DEFAULT '',
    Twr_Nazwa    varchar(255) NOT NULL DEFAULT '',
    Twr_Stawka   numeric(5, 2) NOT NULL DEFAULT 23
);

CREATE TABLE IF NOT EXISTS cdn.TwrCeny (
    TwC_TwCId      serial PRIMARY KEY,
    TwC_TwrID      integer NOT NULL REFERENCES cdn.Towary,
    TwC_TwCNumer   integer NOT NULL,
    TwC_Wartosc    numeric(15, 4) NOT NULL DEFAULT 0,
    TwC_Marza      numeric(7, 2) NOT NULL DEFAULT 0,
    TwC_MarzaWStu  numeric(7, 2) NOT NULL DEFAULT 0,
    TwC_Waluta     varchar(3) NOT NULL DEFAULT 'PLN'
);

CREATE TABLE IF NOT EXISTS cdn.Grupy (
    Gru_GruID  serial PRIMARY KEY,
    Gru_Typ    integer NOT NULL,                      -- 31: contractors' group
    Gru_Nazwa  varchar(50) NOT NULL
);

CREATE TABLE IF NOT EXISTS cdn.TwrGrupy (
    TwG_TwGID    serial PRIMARY KEY,
    TwG_GIDTyp   integer NOT NULL,                    -- -16: goods' group
    TwG_GrOTyp   integer NOT NULL,
    TwG_GIDNumer integer NOT NULL,
    TwG_Kod      varchar(50) NOT NULL,
    TwG_Nazwa    varchar(255) NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS cdn.Kontrahenci (
    Knt_KntId      serial PRIMARY KEY,
    Knt_PodmiotTyp integer NOT NULL DEFAULT 1,
    Knt_Kod        varchar(50) NOT NULL,
    Knt_Nip        varchar(20) NOT NULL DEFAULT '',
    Knt_Nazwa1     varchar(255) NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS cdn.Rabaty (
    Rab_RabId        serial PRIMARY KEY,
    Rab_Typ          integer NOT NULL,
    Rab_TypCenyNB    integer NOT NULL DEFAULT 1,
    Rab_TwrId        integer,
    Rab_PodmiotTyp   integer,
    Rab_PodmiotId    integer,
    Rab_Rabat        numeric(7, 2) NOT NULL DEFAULT 0,
    Rab_RabatISklep  numeric(7, 2) NOT NULL DEFAULT 0,
    Rab_Cena         numeric(15, 4) NOT NULL DEFAULT 0,
    Rab_Waluta       varchar(3) NOT NULL DEFAULT '',
    Rab_Opis         varchar(1024) NOT NULL DEFAULT '',
    Rab_DataOd       timestamp NOT NULL,
    Rab_DataDo       timestamp NOT NULL
);
