Imports JK_Bibliotekax_4.JK_Arkusze
Imports JK_Bibliotekax_4.JK_Przeksztalcenia_Stringow
Imports JK_Bibliotekax_4.JK_Tabele
Imports JK_Bibliotekax_4.JK_Obiekty
Imports JK_Bibliotekax_4.JK_Windows
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Przeksztalcenia_Liczb

Partial Public Class Form1
    Inherits Form_Pusta

    Dim form_Dzialania_Dodatkowe As New Form2

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Nazwa kolumny 'KOD'", "KOD", "Wspólne")
        ' Parameters typed as JK_ComboBox offer only the values in the array that follows.
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Czy pokazywać pozostałe kolumny <Tak/Nie>", "Tak", "Wspólne", JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.JK_ComboBox, {"Tak", "Nie"})
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Nazwa arkusza z cenami", "Ceny", "Import cen")
        ' The default is a list of pairs ended by '#', each pair holding two column names split by
        ' ';'.
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Konwersja nazw kolumn z cenami", "Cena zakupu;Zakupu#Cena hurtowa 1;Hurtowa 1#", "Import cen")
        ' For example, with the prefix "Wal_" the currency code for the price "Detaliczna" is
        ' looked up in the column "Wal_Detaliczna".
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Przedrostek nazwy kolumny zawierającej kod waluty (np. WAL_Detaliczna dla ceny Detalicznej lub W_hurtowa 1 dla ceny hurtowa 1)", "Wal_", "Import cen")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Czy używać działań dodatkowych na importowanych cenach", "Nie", "Import cen", JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.JK_ComboBox, {"Tak", "Nie"})
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Nazwa arkusza z rabatami", "Rabaty", "Import rabatów")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Konwersja nazw kolumn z rabatami", "Wartość;Rabat_Cena#Uwagi;Opis#Waluta;Waluta#E_SklepRabat;RabatISklep#", "Import rabatów")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Nazwa kolumny 'GR_KNT'", "GR_KNT", "Import rabatów")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Format danych wejściowych", "Plik Excel", "Import cen", JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.JK_ComboBox, {"Plik Excel", "API Grodno"})
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Kolumna identyfikująca towar", "Symbol produktu Grodno", "API Grodno", JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.JK_ComboBox, {"Symbol produktu Grodno", "Nr katalogowy"})
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Nazwa ceny w Optimie", "Nowa cena", "API Grodno")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Adres API", "https://...", "API Grodno")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Login API", "xxx", "API Grodno")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Hasło API", "yyy", "API Grodno")
        JK_Module1.MyApp_Par_Dodatkowe.AddNew("Pobieraj tylko ceny dostępnych towarów", "Tak", "API Grodno", JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.JK_ComboBox, {"Tak", "Nie"})

        ' These flags are set after the parameters are registered and before the connection is set
        ' up below.
        _Sprawdzac_Wersje = True
        _Wymus_Pobranie_Licencji = True
        _Bledy_Do_Logu = True

        ' The form itself is passed in, so this call sees the form during construction, before it
        ' is shown.
        JK_Bibliotekax_4.Module_JK_Tabele.Ustal_Connection(Me, True, "KB;KP", True)

        ' End stops the whole process at once, so no form closing events or Finally blocks run
        ' after this point.
        If Tag = False Then
            End
        End If
    End Sub


    ''' <summary>
    ''' Walks the control tree depth-first and hooks only RadioButtons, at any depth; containers and
    ''' other controls get no handlers. AddHandler does not skip handlers already added, so calling
    ''' this twice on the same tree makes each event fire the handler twice.
    ''' </summary>
    Public Sub JK_Dodaj_Handler_MouseEnter_Leave1(_Control As Control)
        For Each Kontrolka1 As Control In _Control.Controls
            If TypeOf Kontrolka1 Is RadioButton Then
                AddHandler Kontrolka1.MouseEnter, AddressOf JK_MouseEnter
                AddHandler Kontrolka1.MouseLeave, AddressOf JK_MouseLeave
            End If
            ' Recursion is needed because the radio buttons sit inside panels and group boxes, not
            ' directly on the control passed in.
            If Kontrolka1.Controls.Count > 0 Then
                JK_Dodaj_Handler_MouseEnter_Leave1(Kontrolka1)
            End If
        Next
    End Sub

End Class
