-- STAND-IN: the table of an Optima configuration database that the program reads (currencies).
CREATE SCHEMA IF NOT EXISTS cdn;

CREATE TABLE IF NOT EXISTS cdn.WalNazwy (
    WNa_WNaID             serial PRIMARY KEY,
    WNa_Symbol            varchar(3) NOT NULL,
    WNa_Nazwa             varchar(50) NOT NULL DEFAULT '',
    WNa_Nieaktualizowana  smallint NOT NULL DEFAULT 0
);

TRUNCATE cdn.WalNazwy RESTART IDENTITY;
INSERT INTO cdn.WalNazwy (WNa_Symbol, WNa_Nazwa, WNa_Nieaktualizowana) VALUES
    ('PLN', 'złoty polski', 0),
    ('EUR', 'euro', 0),
    ('USD', 'dolar amerykański', 0),
    ('GBP', 'funt szterling', 1);
