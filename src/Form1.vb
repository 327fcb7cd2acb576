Imports JK_Bibliotekax_4.JK_Module1
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy


Partial Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    Public WithEvents Button_Zapisz As Button
    Public WithEvents Button_Wczytaj As Button
    Public WithEvents DataGridView1 As DataGridView
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents RB_Rabaty As RadioButton
    Friend WithEvents RB_Ceny As RadioButton
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Panel_KNT As Panel
    Friend WithEvents RB_KNT_NIP As RadioButton
    Friend WithEvents Label3 As Label
    Friend WithEvents RB_KNT_Kod As RadioButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents RB__11 As RadioButton
    Friend WithEvents RB__13 As RadioButton
    Friend WithEvents RB__10 As RadioButton
    Friend WithEvents RB__9 As RadioButton
    Friend WithEvents RB__12 As RadioButton
    Friend WithEvents RB__8 As RadioButton
    Friend WithEvents RB__7 As RadioButton
    Friend WithEvents RB__6 As RadioButton
    Friend WithEvents RB__5 As RadioButton
    Friend WithEvents RB__4 As RadioButton
    Friend WithEvents RB__3 As RadioButton
    Friend WithEvents RB__2 As RadioButton
    Friend WithEvents RB__1 As RadioButton
    Friend WithEvents Panel_NB As Panel
    Friend WithEvents RadioButton18 As RadioButton
    Friend WithEvents RadioButton17 As RadioButton
    Friend WithEvents Panel4 As Panel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TextBox_Przy As TextBox
    Friend WithEvents RB_Przy_TXT As RadioButton
    Friend WithEvents RB_Przy_All As RadioButton
    Friend WithEvents RB_Przy_Brak As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox_Prze As TextBox
    Friend WithEvents RB_Prze_TXT As RadioButton
    Friend WithEvents RB_Prze_All As RadioButton
    Friend WithEvents RB_Prze_Brak As RadioButton
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label_Wynik As Label
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Public WithEvents Button_Eksportuj As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Public WithEvents Button_Kasuj_Rabaty As Button
    Friend WithEvents ComboBox_Odszukaj As ComboBox

    Private _load As Boolean = True
    ''' <summary>
    ''' Field initializers run before the body of New, so Form2 is built even when the constructor
    ''' then calls End.
    ''' </summary>
    Private form_Dzialania_Dodatkowe As Form2 = New Form2()
    Private przed As String = ""
    Private przy As String = ""

    Public Sub New()


        ' Ten wywołanie jest wymagane przez projektanta.
        InitializeComponent()

        ' Jest to miejsce, aby dodać ewentualny kod inicjujący, który zrobisz po wywołaniu interfejsu InitializeComponent().
        MyApp_Par_Dodatkowe.AddNew(False, "Nazwa kolumny 'KOD'", "KOD", "Wspólne")
        MyApp_Par_Dodatkowe.AddNew(False, "Czy pokazywać pozostałe kolumny <Tak/Nie>", "Tak", "Wspólne", MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, {"Tak", "Nie"})

        MyApp_Par_Dodatkowe.AddNew(False, "Nazwa arkusza z cenami", "Ceny", "Import cen")
        ' The default holds two entries separated by '#', each a pair split by ';'. Here "Cena
        ' zakupu" pairs with "Zakupu" and "Cena hurtowa 1" with "Hurtowa 1". The trailing '#'
        ' leaves an empty last piece after a split.
        MyApp_Par_Dodatkowe.AddNew(False, "Konwersja nazw kolumn z cenami", "Cena zakupu;Zakupu#Cena hurtowa 1;Hurtowa 1#", "Import cen")
        MyApp_Par_Dodatkowe.AddNew(False, "Przedrostek nazwy kolumny zawierającej kod waluty (np. WAL_Detaliczna dla ceny Detalicznej lub W_hurtowa 1 dla ceny hurtowa 1)", "Wal_", "Import cen")
        MyApp_Par_Dodatkowe.AddNew(False, "Czy używać działań dodatkowych na importowanych cenach", "Nie", "Import cen", MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, {"Tak", "Nie"})

        MyApp_Par_Dodatkowe.AddNew(False, "Nazwa arkusza z rabatami", "Rabaty", "Import rabatów")
        ' The same '#'/';' layout, built from four literals that each end in '#'. An example pair
        ' is "Wartość" with "Rabat_Cena".
        MyApp_Par_Dodatkowe.AddNew(False, "Konwersja nazw kolumn z rabatami", "Wartość;Rabat_Cena#" & "Uwagi;Opis#" & "Waluta;Waluta#" & "E_SklepRabat;RabatISklep#", "Import rabatów")
        MyApp_Par_Dodatkowe.AddNew(False, "Nazwa kolumny 'GR_KNT'", "GR_KNT", "Import rabatów")

        ' The "API Grodno" choice matches the group name of the API parameters registered below.
        MyApp_Par_Dodatkowe.AddNew(False, "Format danych wejściowych", "Plik Excel", "Import cen", MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, {"Plik Excel", "API Grodno"})
        MyApp_Par_Dodatkowe.AddNew(False, "Kolumna identyfikująca towar", "Symbol produktu Grodno", "API Grodno", MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, {"Symbol produktu Grodno", "Nr katalogowy"})
        MyApp_Par_Dodatkowe.AddNew(False, "Nazwa ceny w Optimie", "Nowa cena", "API Grodno")
        MyApp_Par_Dodatkowe.AddNew(False, "Adres API", "https://...", "API Grodno")
        MyApp_Par_Dodatkowe.AddNew(False, "Login API", "xxx", "API Grodno")
        MyApp_Par_Dodatkowe.AddNew(False, "Hasło API", "yyy", "API Grodno")
        MyApp_Par_Dodatkowe.AddNew(False, "Pobieraj tylko ceny dostępnych towarów", "Tak", "API Grodno", MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, {"Tak", "Nie"})


        ' These flags are assigned before Ustal_Connection is called, so they are already set
        ' while that call runs.
        _Sprawdzac_Wersje = True
        _Wymus_Pobranie_Licencji = True
        _Bledy_Do_Logu = True

        Ustal_Connection(Me, True, "KB;KP", True)

        ' Tag is checked right after Ustal_Connection, which receives this form. End stops the
        ' process at once, without Dispose, Finalize or any further code, and the form is never
        ' shown. Since Tag is an Object compared late-bound, a Tag left as Nothing also equals
        ' False and ends the program.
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
