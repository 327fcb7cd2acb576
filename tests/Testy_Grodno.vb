''' <summary>
''' "Wczytaj plik" with "Format danych wejściowych" = "API Grodno", against the Grodno stand-in.
''' </summary>
Public Class Testy_Grodno

    ''' <summary>
    ''' The defaults pick the API input format, its login and "Hurtowa 2" as the target price, with
    ''' only available goods. The array alternates setting name and value, and the caller's pairs
    ''' come after the defaults. The wrong-password test expects a 401 after passing "Hasło API"
    ''' again, so a later pair must take effect.
    ''' </summary>
    Private Shared Function Pokaz_Form1_Grodno(ParamArray _Parametry As String()) As Form1
        Return Pokaz_Form1({"Format danych wejściowych", "API Grodno", "Adres API", "http://127.0.0.1:8091/cennik/", "Login API", "grodno", "Hasło API", "grodno-haslo",
                            "Nazwa ceny w Optimie", "Hurtowa 2", "Kolumna identyfikująca towar", "Symbol produktu Grodno", "Pobieraj tylko ceny dostępnych towarów", "Tak"}.Concat(_Parametry).ToArray)
    End Function

    ''' <summary>
    ''' Each row of DataTable_CENY becomes "code price", e.g. "GR-100 12.34", so the loaded table
    ''' compares as one string array in row order.
    ''' </summary>
    Private Shared Function Pozycje() As String()
        Return DataTable_CENY.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("__Kod__") & " " & r("Hurtowa 2"))).ToArray
    End Function

    <Fact>
    Public Sub Cennik_po_symbolu_tylko_dostepne_i_po_numerze_katalogowym_wszystkie()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1_Grodno()
                     _Form.Button_Wczytaj.PerformClick()
                     Assert.Equal({"GR-100 12.34", "GR-300 34.56", "GR-999 99.99"}, Pozycje())
                     ' The column Tag 4 matches TwC_TwCNumer = 4, which the import test below
                     ' reads back from the database.
                     Assert.Equal(4, _Form.DataGridView1.Columns("Hurtowa 2").Tag)

                     ' The settings change while Form1 stays open, and the next click reads them
                     ' without reopening the form.
                     MyApp_Par_Dodatkowe.Ustaw("Kolumna identyfikująca towar", "Nr katalogowy")
                     MyApp_Par_Dodatkowe.Ustaw("Pobieraj tylko ceny dostępnych towarów", "Nie")
                     _Form.Button_Wczytaj.PerformClick()
                     ' Identifying by catalogue number with availability filtering off brings in
                     ' KAT-0200, which the first run left out.
                     Assert.Equal({"KAT-0100 12.34", "KAT-0200 23.45", "KAT-0300 34.56", "KAT-0999 99.99"}, Pozycje())
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Bledne_haslo_nic_nie_wczytuje_i_mowi_o_tym()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1_Grodno("Hasło API", "zle-haslo")
                     Dim _Przed As DataTable = DataTable_CENY
                     Dim _Komunikat As Func(Of String) = Odpowiedz_Komunikat("OK")
                     _Form.Button_Wczytaj.PerformClick()
                     Assert.StartsWith("Nie można pobrać cennika z http://127.0.0.1:8091/cennik/:", _Komunikat())
                     Assert.Contains("401", _Komunikat())
                     ' Assert.Same compares references: a failed fetch must leave the earlier
                     ' table object in place, not replace it with an empty one.
                     Assert.Same(_Przed, DataTable_CENY)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Import_po_wczytaniu_z_API_zmienia_wybrana_cene()
        Przywroc_Baze()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1_Grodno()
                     _Form.Button_Wczytaj.PerformClick()
                     _Form.Button_Zapisz.PerformClick()
                 End Using
             End Sub)
        ' The LIKE 'GR-_00' pattern keeps the four GR-x00 goods in view. GR-100 and GR-300 take
        ' the API prices. GR-200 and GR-400 had no row in the loaded table, so their 22 and 66 do
        ' not come from the API.
        Assert.Equal({"GR-100 12.3400", "GR-200 22.0000", "GR-300 34.5600", "GR-400 66.0000"},
                     Kolumna("Twr_Kod || ' ' || TwC_Wartosc", "CDN.TwrCeny INNER JOIN CDN.Towary ON TwC_TwrID = Twr_TwrId", "TwC_TwCNumer = 4 AND Twr_Kod LIKE 'GR-_00'", "Twr_Kod"))
    End Sub

End Class
