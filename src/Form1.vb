Imports JK_Bibliotekax_4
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

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The value of each choice is the CDN.Towary column that the KOD column is matched against.
        Dim _Kolumny_Towaru As New DataTable
        _Kolumny_Towaru.Columns.Add("Opis")
        _Kolumny_Towaru.Columns.Add("Kolumna")
        _Kolumny_Towaru.Rows.Add("Kod towaru", "Twr_Kod")
        _Kolumny_Towaru.Rows.Add("Numer katalogowy", "Twr_NumerKat")
        ComboBox_Odszukaj.DisplayMember = "Opis"
        ComboBox_Odszukaj.ValueMember = "Kolumna"
        ComboBox_Odszukaj.DataSource = _Kolumny_Towaru

        _Przedrostek_Waluty = MyApp_Par_Dodatkowe.Wartosc("Przedrostek nazwy kolumny zawierającej kod waluty (np. WAL_Detaliczna dla ceny Detalicznej lub W_hurtowa 1 dla ceny hurtowa 1)")
        JK_Dodaj_Handler_MouseEnter_Leave1(Me)
    End Sub

    Private Sub Button_Wczytaj_Click(sender As Object, e As EventArgs) Handles Button_Wczytaj.Click
        If MyApp_Par_Dodatkowe.Wartosc("Format danych wejściowych") = "API Grodno" Then
            Wczytaj_Grodno()
        ElseIf OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Wczytaj_Excel(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Imports the grid: prices, after the additional actions window when the parameter asks for
    ''' it (nothing is imported when that window is closed without "Zapisz"), or discounts.
    ''' </summary>
    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click
        Dim _Dzialania_Dodatkowe As Boolean = RB_Ceny.Checked AndAlso MyApp_Par_Dodatkowe.Wartosc("Czy używać działań dodatkowych na importowanych cenach") = "Tak"
        ' Mono's ShowDialog keeps the result of the window's last showing: without "Zapisz" it is not OK.
        form_Dzialania_Dodatkowe.DialogResult = DialogResult.None
        If _Dzialania_Dodatkowe AndAlso form_Dzialania_Dodatkowe.ShowDialog() <> DialogResult.OK Then
            Return
        End If
        JK_Progres_Pokaz_Center_Control(Me, JK_Progres, DataGridView1)
        JK_Powiedz(True)
        Zapisz_XLS(_Dzialania_Dodatkowe, form_Dzialania_Dodatkowe.DataGridView1)
        JK_Powiedz(False)
        JK_Progres_Ukryj(JK_Progres)
    End Sub

    ''' <summary>
    ''' Reads the sheet that the mode names ("Nazwa arkusza z cenami" / "z rabatami") of an .xlsx or
    ''' .xls file, its first row as the column names, and shows it. A missing sheet or an unreadable
    ''' file is said and leaves the grid as it was.
    ''' </summary>
    Private Sub Wczytaj_Excel(_Plik As String)
        Dim _Arkusz As String = MyApp_Par_Dodatkowe.Wartosc(If(RB_Ceny.Checked, "Nazwa arkusza z cenami", "Nazwa arkusza z rabatami"))
        Dim _Tabela As New DataTable
        Try
            Using _Strumien As IO.Stream = IO.File.Open(_Plik, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite),
                  _Czytnik As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(_Strumien)
                Do Until _Czytnik.Name = _Arkusz
                    If Not _Czytnik.NextResult() Then
                        Blad_Wczytania("Brak arkusza """ & _Arkusz & """ w pliku " & _Plik & ".")
                        Return
                    End If
                Loop
                If _Czytnik.Read() Then
                    For i As Integer = 0 To _Czytnik.FieldCount - 1
                        _Tabela.Columns.Add(JK_Null(_Czytnik.GetValue(i), "").ToString.Trim, GetType(Object))
                    Next
                    Do While _Czytnik.Read()
                        Dim _Wiersz As DataRow = _Tabela.Rows.Add()
                        For i As Integer = 0 To _Tabela.Columns.Count - 1
                            _Wiersz(i) = JK_Null(_Czytnik.GetValue(i), DBNull.Value)
                        Next
                    Loop
                End If
            End Using
        Catch ex As Exception
            Blad_Wczytania("Nie można odczytać pliku " & _Plik & ":|" & ex.Message)
            Return
        End Try
        Pokaz_Dane(_Tabela)
    End Sub

    ''' <summary>
    ''' Downloads Grodno's price list from "Adres API" with "Login API" and "Hasło API" and shows it:
    ''' the product key that "Kolumna identyfikująca towar" names becomes __Kod__, the price goes
    ''' into the column named by "Nazwa ceny w Optimie"; with "Pobieraj tylko ceny dostępnych
    ''' towarów" only goods in stock come. A wrong login or an unreachable address is said and
    ''' leaves the grid as it was.
    ''' </summary>
    Private Sub Wczytaj_Grodno()
        Dim _Adres As String = MyApp_Par_Dodatkowe.Wartosc("Adres API")
        Dim _Cennik As New DataSet
        Try
            Using _Klient As New Net.WebClient With {.Encoding = System.Text.Encoding.UTF8,
                                                     .Credentials = New Net.NetworkCredential(MyApp_Par_Dodatkowe.Wartosc("Login API"), MyApp_Par_Dodatkowe.Wartosc("Hasło API"))}
                _Cennik.ReadXml(New IO.StringReader(_Klient.DownloadString(_Adres)))
            End Using
        Catch ex As Exception
            Blad_Wczytania("Nie można pobrać cennika z " & _Adres & ":|" & ex.Message)
            Return
        End Try

        Dim _Klucz As String = If(MyApp_Par_Dodatkowe.Wartosc("Kolumna identyfikująca towar") = "Nr katalogowy", "nr_katalogowy", "symbol")
        Dim _Tylko_Dostepne As Boolean = MyApp_Par_Dodatkowe.Wartosc("Pobieraj tylko ceny dostępnych towarów") = "Tak"
        Dim _Tabela As New DataTable
        _Tabela.Columns.Add("__Kod__", GetType(Object))
        _Tabela.Columns.Add(MyApp_Par_Dodatkowe.Wartosc("Nazwa ceny w Optimie"), GetType(Object))
        If _Cennik.Tables.Contains("produkt") Then
            For Each _Produkt As DataRow In _Cennik.Tables("produkt").Rows
                If Not _Tylko_Dostepne OrElse Decimal.Parse(_Produkt("dostepnosc"), Globalization.CultureInfo.InvariantCulture) > 0 Then
                    _Tabela.Rows.Add(_Produkt(_Klucz), Decimal.Parse(_Produkt("cena"), Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End If
        Pokaz_Dane(_Tabela)
    End Sub

    ''' <summary>
    ''' Puts the loaded table into DataTable_CENY and the grid. Its columns are renamed by the mode's
    ''' "Konwersja nazw kolumn" pairs ("from;to#"), the KOD column becomes "__Kod__" and, for
    ''' discounts, the GR_KNT column "GR_KNT". For prices each column named as a price definition, or
    ''' as the currency prefix and a price definition, is tagged with its DfC_Lp; any other column
    ''' gets a red header (Zapisz_XLS skips it) and is hidden unless the other columns are shown.
    ''' </summary>
    Private Sub Pokaz_Dane(_Tabela As DataTable)
        For Each _Para As String In MyApp_Par_Dodatkowe.Wartosc(If(RB_Ceny.Checked, "Konwersja nazw kolumn z cenami", "Konwersja nazw kolumn z rabatami")).Split("#"c)
            Dim _Nazwy As String() = _Para.Split(";"c)
            If _Nazwy.Length = 2 AndAlso _Tabela.Columns.Contains(_Nazwy(0)) Then
                _Tabela.Columns(_Nazwy(0)).ColumnName = _Nazwy(1)
            End If
        Next
        Dim _Kolumna_Kod As String = MyApp_Par_Dodatkowe.Wartosc("Nazwa kolumny 'KOD'")
        If _Tabela.Columns.Contains(_Kolumna_Kod) Then
            _Tabela.Columns(_Kolumna_Kod).ColumnName = "__Kod__"
        End If
        Dim _Kolumna_Gr_Knt As String = MyApp_Par_Dodatkowe.Wartosc("Nazwa kolumny 'GR_KNT'")
        If RB_Rabaty.Checked AndAlso _Tabela.Columns.Contains(_Kolumna_Gr_Knt) Then
            _Tabela.Columns(_Kolumna_Gr_Knt).ColumnName = "GR_KNT"
        End If

        DataTable_CENY = _Tabela
        DataGridView1.DataSource = DataTable_CENY

        If RB_Ceny.Checked Then
            Dim _Definicje_Cen As DataTable = Tabela_Select("DfC_Lp, DfC_Nazwa", "CDN.DefCeny", "", "", False, 0)
            Dim _Pokazuj_Pozostale As Boolean = MyApp_Par_Dodatkowe.Wartosc("Czy pokazywać pozostałe kolumny <Tak/Nie>") <> "Nie"
            For Each _Column As DataGridViewColumn In DataGridView1.Columns
                If _Column.Name <> "__Kod__" Then
                    Dim _Nazwa As String = _Column.Name.Trim.ToUpper
                    Dim _Cena As DataRow = _Definicje_Cen.Rows.Cast(Of DataRow).FirstOrDefault(Function(d) d("DfC_Nazwa").ToString.Trim.ToUpper = _Nazwa)
                    If _Cena Is Nothing AndAlso _Przedrostek_Waluty <> "" AndAlso _Nazwa.StartsWith(_Przedrostek_Waluty.ToUpper) Then
                        _Cena = _Definicje_Cen.Rows.Cast(Of DataRow).FirstOrDefault(Function(d) d("DfC_Nazwa").ToString.Trim.ToUpper = _Nazwa.Substring(_Przedrostek_Waluty.Length))
                    End If
                    If _Cena IsNot Nothing Then
                        _Column.Tag = _Cena("DfC_Lp")
                    Else
                        _Column.HeaderCell.Style.BackColor = Color.Red
                        _Column.Visible = _Pokazuj_Pozostale
                    End If
                End If
            Next
        End If

        Label1.Visible = DataTable_CENY.Rows.Count = 0
        Button_Zapisz.Enabled = True
        TSL_Status_Ustaw_Ikone(My.Resources.Resources.META_ZIELONA_16x16, "Wczytano pozycji: " & DataTable_CENY.Rows.Count & ".", False, False)
    End Sub

    ''' <summary>
    ''' Says why nothing was loaded: a message, the status window and the bottom strip.
    ''' </summary>
    Private Sub Blad_Wczytania(_Opis As String)
        Form_Status_Dodaj_Opis("#C" & _Opis, False, "", False, False)
        TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, _Opis, False, False)
        JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Brak, JK_Funkcje_Graficzne._Ikona.Uwaga, "Uwaga", _Opis, "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak,
                     True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, Nothing)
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
