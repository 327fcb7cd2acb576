''' <summary>
''' Form1.Load and "Wczytaj plik": workbooks of prices and discounts into the grid.
''' </summary>
Public Class Testy_Wczytaj

    ''' <summary>
    ''' The grid's column names, in display order.
    ''' </summary>
    Private Shared Function Kolumny(_Form As Form1) As String()
        Return _Form.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray
    End Function

    ''' <summary>
    ''' The __Kod__ value of each loaded row, in table order.
    ''' </summary>
    Private Shared Function Kody(_Form As Form1) As String()
        Return DataTable_CENY.Rows.Cast(Of DataRow).Select(Function(r) r("__Kod__").ToString).ToArray
    End Function

    <Fact>
    Public Sub Load_wypelnia_kolumny_towaru_przedrostek_waluty_i_podswietlanie()
        W_UI(Sub()
                 ' The setting name is the full label text, as Form1 looks it up; its value
                 ' becomes _Przedrostek_Waluty.
                 Using _Form As Form1 = Pokaz_Form1("Przedrostek nazwy kolumny zawierającej kod waluty (np. WAL_Detaliczna dla ceny Detalicznej lub W_hurtowa 1 dla ceny hurtowa 1)", "W_")
                     Assert.Equal("Twr_Kod", _Form.ComboBox_Odszukaj.SelectedValue)
                     ' Index 1 of the search combo is the catalogue number, while index 0
                     ' (Twr_Kod) is the default.
                     _Form.ComboBox_Odszukaj.SelectedIndex = 1
                     Assert.Equal("Twr_NumerKat", _Form.ComboBox_Odszukaj.SelectedValue)
                     Assert.Equal("W_", _Przedrostek_Waluty)

                     ' OnMouseEnter is protected, so it is called through reflection to raise the
                     ' event without a real mouse.
                     Dim _Najazd As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                     _Najazd.Invoke(_Form.RB__5, {EventArgs.Empty})
                     Assert.Equal(Color.Blue, _Form.RB__5.ForeColor)
                 End Using
             End Sub)
    End Sub

    ''' <summary>
    ''' Both the .xlsx and the .xls workbook must load into the same table.
    ''' </summary>
    <Theory>
    <InlineData("ceny.xlsx")>
    <InlineData("ceny.xls")>
    Public Sub Arkusz_cen_trafia_do_tabeli_z_kodami_numerami_cen_i_czerwona_kolumna_obca(_Plik As String)
        W_UI(Sub()
                 ' With "Nie", columns the program does not recognise are kept in the table but
                 ' hidden.
                 Using _Form As Form1 = Pokaz_Form1("Czy pokazywać pozostałe kolumny <Tak/Nie>", "Nie")
                     Wczytaj(_Form, _Plik)

                     Assert.Equal({"__Kod__", "Detaliczna", "Hurtowa 1", "Wal_Detaliczna", "Uwagi"}, Kolumny(_Form))
                     Assert.Equal({"GR-100", "GR-200", "NIE-MA"}, Kody(_Form))
                     Dim _Kolumna = _Form.DataGridView1.Columns
                     ' Each Tag is an Optima price number. Wal_Detaliczna shares Detaliczna's 2,
                     ' which ties the currency column to its price.
                     Assert.Equal({2, 3, 2}, {_Kolumna("Detaliczna").Tag, _Kolumna("Hurtowa 1").Tag, _Kolumna("Wal_Detaliczna").Tag})
                     ' The red header marks Uwagi as a column the import does not use; the next
                     ' line checks that it is hidden.
                     Assert.Equal(Color.Red, _Kolumna("Uwagi").HeaderCell.Style.BackColor)
                     Assert.False(_Kolumna("Uwagi").Visible)
                     Assert.NotEqual(Color.Red, _Kolumna("Detaliczna").HeaderCell.Style.BackColor)
                     Assert.False(_Form.Label1.Visible)
                     Assert.True(_Form.Button_Zapisz.Enabled)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Arkusz_rabatow_ma_kod_GR_KNT_i_przemianowane_kolumny()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     _Form.RB_Rabaty.Checked = True
                     Wczytaj(_Form, "rabaty.xlsx")

                     ' In discount mode the sheet's columns appear under these names, and the
                     ' import reads them, e.g. Rabat_Cena and RabatISklep.
                     Assert.Equal({"__Kod__", "GR_KNT", "Rabat_Cena", "Opis", "Waluta", "RabatISklep", "Data_Od", "Data_Do"}, Kolumny(_Form))
                     ' The third contractor is a NIP, which the discount import finds only when
                     ' matching by NIP.
                     Assert.Equal({"KOWALSKI", "NOWAK", "526-104-08-28"}, DataTable_CENY.Rows.Cast(Of DataRow).Select(Function(r) r("GR_KNT").ToString).ToArray)
                     ' Data_Od arrives as a Date, not as text.
                     Assert.Equal(New Date(2026, 2, 1), DataTable_CENY.Rows(0)("Data_Od"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Brak_arkusza_zostawia_tabele_i_mowi_o_tym()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     Wczytaj(_Form, "ceny.xlsx")
                     Dim _Przed As String() = Kody(_Form)
                     Dim _Komunikat As Func(Of String) = Odpowiedz_Komunikat("OK")
                     _Form.RB_Rabaty.Checked = True
                     ' ceny.xlsx has no "Rabaty" sheet, so a discount-mode load must fail.
                     Wczytaj(_Form, "ceny.xlsx")

                     Assert.StartsWith("Brak arkusza ""Rabaty"" w pliku", _Komunikat())
                     Assert.StartsWith("Brak arkusza ""Rabaty""", _Form.TSSL_Status.Text)
                     ' The table loaded in price mode stays in place after the failed load.
                     Assert.Equal(_Przed, Kody(_Form))
                 End Using
             End Sub)
    End Sub

End Class
