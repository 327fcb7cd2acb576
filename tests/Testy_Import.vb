''' <summary>
''' "Rozpocznij import", Form2, "Eksportuj rabaty" and "Kasuj rabaty" against the stand-in database.
''' </summary>
Public Class Testy_Import

    ''' <summary>
    ''' Every price query here joins to CDN.Towary so that rows can be named by Twr_Kod instead of
    ''' by the goods ID.
    ''' </summary>
    Private Const Ceny_Towarow As String = "CDN.TwrCeny INNER JOIN CDN.Towary ON TwC_TwrID = Twr_TwrId"
    ''' <summary>
    ''' Each price row is flattened into one space-separated string of code, price number, value,
    ''' the two margin columns and currency, e.g. "GR-100 2 18.5000 85.00 45.95 EUR", so whole rows
    ''' compare as strings.
    ''' </summary>
    Private Const Cena As String = "Twr_Kod || ' ' || TwC_TwCNumer || ' ' || TwC_Wartosc || ' ' || TwC_Marza || ' ' || TwC_MarzaWStu || ' ' || TwC_Waluta"
    ''' <summary>
    ''' concat_ws skips NULL arguments, so a discount without a goods or contractor ID yields six
    ''' fields instead of seven, as in "2 2 4.50 1.50 Zmieniony 2026-02-01".
    ''' </summary>
    Private Const Rabat As String = "concat_ws(' ', Rab_Typ, Rab_TwrId, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Opis, to_char(Rab_DataOd, 'YYYY-MM-DD'))"

    ''' <summary>
    ''' Rows are ordered by code and then by price number, so arrays compare by position. Callers
    ''' pass "" when they want every price row.
    ''' </summary>
    Private Shared Function Ceny(_Warunek As String) As String()
        Return Kolumna(Cena, Ceny_Towarow, _Warunek, "Twr_Kod, TwC_TwCNumer")
    End Function

    <Fact>
    Public Sub Import_cen_zmienia_wartosc_marze_i_walute_tylko_znalezionych_towarow()
        ' Przywroc_Baze runs before each test that writes, so the expected values below assume its
        ' starting data.
        Przywroc_Baze()
        Dim _Przed As String() = Ceny("")
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     Wczytaj(_Form, "ceny.xlsx")
                     _Form.Button_Zapisz.PerformClick()
                     ' The NIE-MA row of ceny.xlsx matches no goods. The import goes on past it,
                     ' logs the miss and ends with the warning status.
                     Assert.Contains("Nie znalazłem towaru => CDN.Towary.Twr_Kod = 'NIE-MA'", _Status.RTB_Opis.Text)
                     Assert.Equal("Koniec aktualizacji cen / rabatów z ostrzeżeniami!", _Form.TSSL_Status.Text)
                 End Using
             End Sub)
        Dim _Po As String() = Ceny("")
        ' Except keeps the rows that differ from the starting data. Prices 2 and 3 are the Tags of
        ' the Detaliczna and Hurtowa 1 columns, and only GR-100 and GR-200 change. The EUR on
        ' GR-100 price 2 comes from the Wal_Detaliczna column.
        Assert.Equal({"GR-100 2 18.5000 85.00 45.95 EUR", "GR-100 3 13.2000 32.00 24.24 PLN", "GR-200 2 33.0000 65.00 39.39 PLN", "GR-200 3 25.0000 25.00 20.00 PLN"}, _Po.Except(_Przed))
        ' Equal lengths show that the import only updated rows and added none, so the four strings
        ' above are all changed rows.
        Assert.Equal(_Przed.Length, _Po.Length)
    End Sub

    <Fact>
    Public Sub Wzorzec_kodu_dopasowuje_towary_przez_LIKE()
        Przywroc_Baze()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     Wczytaj(_Form, "ceny.xlsx")
                     ' CheckBox1 turns on the code pattern. With both "All" choices the pattern is
                     ' %<kolumna KOD>%, so GR-100 also matches XGR-100A.
                     _Form.CheckBox1.Checked = True
                     _Form.RB_Prze_All.Checked = True
                     _Form.RB_Przy_All.Checked = True
                     _Form.Button_Zapisz.PerformClick()
                 End Using
             End Sub)
        ' XGR-100A gets GR-100's Detaliczna values through the pattern. GR-300 matches neither
        ' %GR-100% nor %GR-200% and keeps 45.0000 with zero margins.
        Assert.Equal({"GR-300 2 45.0000 0.00 0.00 PLN", "XGR-100A 2 18.5000 85.00 45.95 EUR"}, Ceny("Twr_Kod IN ('XGR-100A', 'GR-300') AND TwC_TwCNumer = 2"))
    End Sub

    <Fact>
    Public Sub Form2_podaje_liste_dzialan_i_procent_zmienia_cene_po_imporcie()
        Przywroc_Baze()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1("Czy używać działań dodatkowych na importowanych cenach", "Tak")
                     Wczytaj(_Form, "ceny.xlsx")
                     Dim _Listy As String() = Nothing
                     ' The handler is set before the Zapisz click below, which is the click that
                     ' opens Form2 when additional actions are switched on.
                     Gdy_Otwarte(Of Form2)(Sub(f)
                                               ' The combo contents are captured as soon as Form2
                                               ' is shown, before any action is added.
                                               _Listy = {String.Join(",", f.ComboBox_Wyliczana.Items.Cast(Of DataRowView).Select(Function(r) r("DfC_Nazwa"))),
                                                         String.Join(",", f.ComboBox_Waluta.Items.Cast(Of DataRowView).Select(Function(r) r("WNa_Symbol")))}
                                               f.ComboBox_Wyliczana.Text = "Hurtowa 1"
                                               f.ComboBox_Dzialnie.Text = "zmiana o kwotę"
                                               f.NumericUpDown1.Value = 5
                                               f.Button_Dodaj.PerformClick()
                                               f.ComboBox_Wyliczana.Text = "Detaliczna"
                                               f.ComboBox_Dzialnie.Text = "zmiana o procent %"
                                               f.NumericUpDown1.Value = 10
                                               f.Button_Dodaj.PerformClick()
                                               ' Deleting row 0 drops the first action added
                                               ' (Hurtowa 1 by +5), so only Detaliczna +10% stays
                                               ' from the first two.
                                               f.DataGridView1.Rows(0).Selected = True
                                               f.Button_Usun.PerformClick()
                                               ' Hurtowa 1 becomes Zakupu + 10% where it is under Nowa cena: GR-200 (25 < 26), not GR-100 (13.20 > 13).
                                               f.ComboBox_Wyliczana.Text = "Hurtowa 1"
                                               f.ComboBox_Dzialnie.Text = "zmiana o procent % ceny bazowej"
                                               f.ComboBox_Bazowa.Text = "Zakupu"
                                               f.ComboBox_Kiedy.Text = "wyliczana jest niższa od ceny kontrolnej"
                                               f.ComboBox_Kontrolna.Text = "Nowa cena"
                                               f.Button_Dodaj.PerformClick()
                                               ' Form2's Zapisz hands over the action list. The
                                               ' Form1 import then proceeds with it.
                                               f.Button_Zapisz.PerformClick()
                                           End Sub)
                     _Form.Button_Zapisz.PerformClick()
                     Assert.Equal({"Zakupu,Detaliczna,Hurtowa 1,Hurtowa 2,Nowa cena", "PLN,EUR,USD"}, _Listy)
                     ' Detaliczna becomes 18.50 × 1.10 = 20.35 and 33 × 1.10 = 36.30, which shows
                     ' the removed +5 was not applied. GR-200's Hurtowa 1 becomes 22.00 from the
                     ' conditional rule, while GR-100 keeps 13.20.
                     Assert.Equal({"GR-100 2 20.3500 85.00 45.95 EUR", "GR-100 3 13.2000 32.00 24.24 PLN", "GR-200 2 36.3000 65.00 39.39 PLN", "GR-200 3 22.0000 25.00 20.00 PLN"},
                                  Ceny("Twr_Kod IN ('GR-100', 'GR-200') AND TwC_TwCNumer IN (2, 3)"))

                     ' The second time the window is closed with its close box, without "Zapisz": nothing is imported.
                     Przywroc_Baze()
                     Dim _Przed As String() = Ceny("")
                     ' Closing Form2 with its close box instead of Zapisz must cancel the import;
                     ' the whole price table is compared afterwards.
                     Gdy_Otwarte(Of Form2)(Sub(f) f.Close())
                     _Form.Button_Zapisz.PerformClick()
                     Assert.Equal(_Przed, Ceny(""))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Import_rabatow_dodaje_nowy_a_drugi_raz_poprawia_po_kodzie_i_po_NIP()
        Przywroc_Baze()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     ' RB__2 selects discount type 2, which is why the checks filter on Rab_Typ =
                     ' 2.
                     _Form.RB_Rabaty.Checked = True
                     _Form.RB__2.Checked = True
                     Wczytaj(_Form, "rabaty.xlsx")
                     _Form.Button_Zapisz.PerformClick()
                     Assert.Equal({"2 2 4.50 1.50 Zmieniony 2026-02-01", "2 3 6.00 0.00 Nowy 1900-01-01"}, Kolumna(Rabat, "cdn.Rabaty", "Rab_Typ = 2", "Rab_RabId"))
                     ' Contractors are matched by code by default, so the third row, keyed by a
                     ' NIP, is reported and skipped.
                     Assert.Contains("Brak kontrahenta: 526-104-08-28", _Status.RTB_Opis.Text)

                     _Form.RB_KNT_NIP.Checked = True
                     ' The second save, matching by NIP, adds the NIP row and must not duplicate
                     ' the two rows already saved.
                     _Form.Button_Zapisz.PerformClick()
                     DataTable_CENY.Rows(2)("Rabat_Cena") = 2.5
                     ' An empty E_SklepRabat cell is saved as 0.
                     DataTable_CENY.Rows(2)("RabatISklep") = DBNull.Value
                     ' The third save updates the NIP row in place: there are still three rows,
                     ' and "Po NIP" now holds 2.50.
                     _Form.Button_Zapisz.PerformClick()
                 End Using
             End Sub)
        Assert.Equal({"2 2 4.50 1.50 Zmieniony 2026-02-01", "2 3 6.00 0.00 Nowy 1900-01-01", "2 1 2.50 0.00 Po NIP 1900-01-01"}, Kolumna(Rabat, "cdn.Rabaty", "Rab_Typ = 2", "Rab_RabId"))
    End Sub

    <Fact>
    Public Sub Eksport_zapisuje_naglowek_i_rabaty_wybranego_rodzaju()
        Przywroc_Baze()
        ' A new folder named by a GUID keeps the export file apart from any earlier run.
        Dim _Plik As String = IO.Path.Combine(IO.Path.GetTempPath(), "jk-eksport-" & Guid.NewGuid.ToString("N"), "Rabaty_8.csv")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(_Plik))
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     _Form.RB_Rabaty.Checked = True
                     _Form.RB__8.Checked = True
                     ' The path is supplied before the click, so the export's file dialog returns
                     ' it without waiting for a user.
                     Odpowiedz_Oknu_Pliku(_Plik)
                     _Form.Button_Eksportuj.PerformClick()
                 End Using
             End Sub)
        ' The export uses ';' separators and decimal commas. Only type 8 discounts (RB__8) are
        ' written, and the contractor and date fields stay empty.
        Assert.Equal({"KOD;GR_KNT;Wartość;Uwagi;Waluta;E_SklepRabat;Data_Od;Data_Do", "GR-300;;7,50;Wyprzedaż;PLN;0,00;;", "PL-001;;2,00;;PLN;0,00;;"},
                     IO.File.ReadAllLines(_Plik))
    End Sub

    <Fact>
    Public Sub Kasowanie_usuwa_tylko_rabaty_wybranego_rodzaju_po_potwierdzeniu()
        Przywroc_Baze()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     _Form.RB_Rabaty.Checked = True
                     _Form.RB__2.Checked = True
                     _Form.RB_KNT_NIP.Checked = True
                     Wczytaj(_Form, "rabaty.xlsx")
                     _Form.Button_Zapisz.PerformClick()
                     ' _Wszystkie holds every discount type, not only type 2, so the later checks
                     ' also prove the other types survive.
                     Dim _Wszystkie As String() = Kolumna(Rabat, "cdn.Rabaty", "", "Rab_RabId")

                     Odpowiedz_Komunikat("Anuluj")
                     _Form.Button_Kasuj_Rabaty.PerformClick()
                     ' Answering "Anuluj" must leave the table exactly as it was.
                     Assert.Equal(_Wszystkie, Kolumna(Rabat, "cdn.Rabaty", "", "Rab_RabId"))

                     Odpowiedz_Komunikat("Potwierdzam wykonanie kopii.")
                     _Form.Button_Kasuj_Rabaty.PerformClick()
                     ' The restored table holds four discounts, since the insert test gets
                     ' Rab_RabId 5. The confirmed delete removes only the newer type 2 rows, which
                     ' sort last.
                     Assert.Equal(_Wszystkie.Take(4), Kolumna(Rabat, "cdn.Rabaty", "", "Rab_RabId"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Wersja_demo_przerywa_import_po_limicie_pozycji()
        Przywroc_Baze()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     Wczytaj(_Form, "ceny_demo.xlsx")
                     ' The message box is answered "OK" so the click can return, and its text is
                     ' read afterwards.
                     Dim _Komunikat As Func(Of String) = Odpowiedz_Komunikat("OK")
                     _Form.Button_Zapisz.PerformClick()
                     Assert.Contains("tylko 5 pierwszych pozycji", _Komunikat())
                 End Using
             End Sub)
        ' As the code is written, the limit is checked after a row: the sixth row is still imported.
        Assert.Equal({"00123 105.0000", "GR-100 100.0000", "GR-200 101.0000", "GR-300 102.0000", "GR-400 66.0000", "PL-001 104.0000", "XGR-100A 103.0000"},
                     Kolumna("Twr_Kod || ' ' || TwC_Wartosc", Ceny_Towarow, "TwC_TwCNumer = 4", "Twr_Kod"))
    End Sub

End Class
