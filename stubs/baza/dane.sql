-- STAND-IN: a small sample of an Optima company database; running it again restores the sample.
TRUNCATE cdn.Rabaty, cdn.TwrCeny, cdn.Towary, cdn.DefCeny, cdn.Grupy, cdn.TwrGrupy, cdn.Kontrahenci RESTART IDENTITY;

INSERT INTO cdn.DefCeny (DfC_Lp, DfC_Nazwa, DfC_Typ, DfC_Nieaktywna) VALUES
    (1, 'Zakupu', 1, 0),
    (2, 'Detaliczna', 2, 0),
    (3, 'Hurtowa 1', 1, 0),
    (4, 'Hurtowa 2', 1, 0),
    (5, 'Nowa cena', 1, 0),
    (6, 'Archiwalna', 1, 1);

INSERT INTO cdn.Towary (Twr_Kod, Twr_NumerKat, Twr_Nazwa, Twr_Stawka) VALUES
    ('GR-100', 'KAT-0100', 'Wkręt 4x40 (100 szt.)', 23),
    ('GR-200', 'KAT-0200', 'Kołek rozporowy 8 mm (50 szt.)', 23),
    ('GR-300', 'KAT-0300', 'Wiertło HSS 6 mm', 23),
    ('XGR-100A', 'KAT-9100', 'Wkręt 4x40 (zestaw)', 8),
    ('PL-001', 'KAT-1001', 'Klej montażowy', 23),
    ('00123', 'KAT-0123', 'Taśma izolacyjna', 23),
    ('GR-400', 'KAT-0400', 'Młotek 500 g', 23);

-- Every good has a price in every price definition: Zakupu, Detaliczna, Hurtowa 1, Hurtowa 2, Nowa cena.
INSERT INTO cdn.TwrCeny (TwC_TwrID, TwC_TwCNumer, TwC_Wartosc, TwC_Marza, TwC_MarzaWStu, TwC_Waluta)
SELECT t.Twr_TwrId, d.DfC_Lp, p.Cena * d.Mnoznik, 0, 0, 'PLN'
FROM cdn.Towary t
JOIN (VALUES ('GR-100', 10.00), ('GR-200', 20.00), ('GR-300', 30.00), ('XGR-100A', 40.00),
             ('PL-001', 50.00), ('00123', 5.00), ('GR-400', 60.00)) AS p (Kod, Cena) ON p.Kod = t.Twr_Kod
CROSS JOIN (VALUES (1, 1.00), (2, 1.50), (3, 1.20), (4, 1.10), (5, 1.30)) AS d (DfC_Lp, Mnoznik);

INSERT INTO cdn.Grupy (Gru_Typ, Gru_Nazwa) VALUES
    (31, 'HURTOWNIE'),
    (31, 'SKLEPY'),
    (12, 'HURTOWNIE');

INSERT INTO cdn.TwrGrupy (TwG_GIDTyp, TwG_GrOTyp, TwG_GIDNumer, TwG_Kod, TwG_Nazwa) VALUES
    (-16, -16, 101, 'ZLACZA', 'Złącza i mocowania'),
    (-16, -16, 102, 'NARZEDZIA', 'Narzędzia');

INSERT INTO cdn.Kontrahenci (Knt_PodmiotTyp, Knt_Kod, Knt_Nip, Knt_Nazwa1) VALUES
    (1, 'BUDMAT', '5261040828', 'Budmat sp. z o.o.'),
    (1, 'KOWALSKI', '7740001454', 'Jan Kowalski'),
    (1, 'NOWAK', '1132853869', 'Anna Nowak');

-- One discount of each of a few kinds, so that export and delete have rows to work on.
INSERT INTO cdn.Rabaty (Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis, Rab_DataOd, Rab_DataDo) VALUES
    (1, 1, NULL, 1, 1, 5.00, 0, 0, '', 'Hurtownie', '1900-01-01', '2999-12-31'),
    (2, 1, NULL, 1, 2, 3.00, 1.00, 0, '', 'Stały klient', '2026-01-01', '2026-12-31'),
    (8, 1, 3, NULL, NULL, 7.50, 0, 0, '', 'Wyprzedaż', '1900-01-01', '2999-12-31'),
    (8, 1, 5, NULL, NULL, 2.00, 0, 0, '', '', '1900-01-01', '2999-12-31');
