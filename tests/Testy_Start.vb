''' <summary>
''' The start behind the licence check, and the database functions on the stand-in.
''' </summary>
Public Class Testy_Start

    <Fact>
    Public Sub Program_startuje_z_baza_jako_wersja_demo()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     Assert.Equal(True, _Form.Tag)
                     Assert.True(Module_JK_Licencja._Czy_Wersja_Demo)
                     Assert.Equal("Wersja demo.", _Form.TSSL_Status.Text)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Okno_statusu_z_paska_po_starcie_ma_linie_wersji_demo()
        ' Another application domain starts as the program does: the program's _Status is not made yet.
        Assert.StartsWith("Brak licencji: wersja demo", W_Domenie(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, Function(s) s.Okno_Statusu()))
    End Sub

    <Fact>
    Public Sub Bez_bazy_Ustal_Connection_ustawia_Tag_False()
        ' The program reads App.config once, so another application domain gets one with a closed port.
        Dim _Konfiguracja As String = Plik("bez_bazy.config")
        IO.File.WriteAllText(_Konfiguracja, IO.File.ReadAllText(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile).Replace("Port=55432", "Port=1"))
        Assert.StartsWith("False|Brak połączenia z bazą danych:", W_Domenie(_Konfiguracja, Function(s) s.Ustal_Connection()))
    End Sub

    ''' <summary>Calls a start of Start_W_Domenie in a new application domain with that configuration file.</summary>
    Private Shared Function W_Domenie(_Konfiguracja As String, _Start As Func(Of Start_W_Domenie, String)) As String
        Dim _Domena As AppDomain = AppDomain.CreateDomain("Start", Nothing, New AppDomainSetup With {.ApplicationBase = Plik(""), .ConfigurationFile = _Konfiguracja})
        Try
            Return _Start(_Domena.CreateInstanceAndUnwrap(GetType(Start_W_Domenie).Assembly.FullName, GetType(Start_W_Domenie).FullName))
        Finally
            AppDomain.Unload(_Domena)
        End Try
    End Function

    ''' <summary>The starts in another application domain, each on its own UI thread, which it ends.</summary>
    Public Class Start_W_Domenie
        Inherits MarshalByRefObject

        Private Shared Function Na_Watku_UI(_Funkcja As Func(Of String)) As String
            Dim _Wynik As String = ""
            W_UI(Sub() _Wynik = _Funkcja())
            W_UI(AddressOf Application.ExitThread)
            Return _Wynik
        End Function

        ''' <summary>
        ''' The description of the status window that a click on the bottom strip opens. Mono makes a
        ''' module's fields when it compiles a method that reads one, so no code here names _Status.
        ''' </summary>
        Public Function Okno_Statusu() As String
            Return Na_Watku_UI(Function()
                                   Using _Form As Form1 = Pokaz_Form1()
                                       _Form.TSSL_Status.PerformClick()
                                       Dim _Okno As JK_Form_Status = Application.OpenForms.OfType(Of JK_Form_Status).Single
                                       _Okno.Hide()
                                       Return _Okno.RTB_Opis.Text
                                   End Using
                               End Function)
        End Function

        ''' <summary>Ustal_Connection without a database: the form's Tag and the message that the user was shown, split by '|'.</summary>
        Public Function Ustal_Connection() As String
            Return Na_Watku_UI(Function()
                                   Using _Form As New Form
                                       Dim _Komunikat As Func(Of String) = Odpowiedz_Komunikat("OK")
                                       Module_JK_Tabele.Ustal_Connection(_Form, True, "KB;KP", True)
                                       Return _Form.Tag & "|" & _Komunikat()
                                   End Using
                               End Function)
        End Function

    End Class

    <Fact>
    Public Sub Update_From_Inner_Join_zmienia_tylko_wybrane_wiersze()
        Przywroc_Baze()
        Dim _Zmienione As Integer = Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = 99" _
            & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
            & " WHERE (CDN.Towary.Twr_Kod = 'GR-100') AND (CDN.TwrCeny.TwC_TwCNumer = 3)", False, 0)
        Assert.Equal(1, _Zmienione)
        Assert.Equal({"GR-100 2 15.0000", "GR-100 3 99.0000", "GR-200 2 30.0000", "GR-200 3 24.0000"},
                     Kolumna("Twr_Kod || ' ' || TwC_TwCNumer || ' ' || TwC_Wartosc", "CDN.TwrCeny INNER JOIN CDN.Towary ON TwC_TwrID = Twr_TwrId",
                             "Twr_Kod IN ('GR-100', 'GR-200') AND TwC_TwCNumer IN (2, 3)", "Twr_Kod, TwC_TwCNumer"))
    End Sub

    <Fact>
    Public Sub Tabela_Insert_zwraca_nowy_Rab_RabId()
        Przywroc_Baze()
        Dim _Id As Integer = Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", "Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TwrId, Rab_Rabat",
                                                            "'1900-01-01', '2999-12-31', 8, 1, 4.5", "Rab_RabId", "Rab_RabId", False, 0)
        Assert.Equal(5, _Id)
        Assert.Equal({"4.50"}, Kolumna("Rab_Rabat", "cdn.Rabaty", "Rab_RabId = 5", ""))
    End Sub

End Class
