Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: one UI thread for every form of the tests, modal windows answered from a timer,
''' the stand-in database's sample restored, and Form1 built and shown as the program does it.
''' </summary>
Public Module Pomocnicze

    Private _Watek_UI As Control

    ''' <summary>
    ''' Runs the action on the tests' UI thread; its exception comes back to the test.
    ''' </summary>
    Public Sub W_UI(_Akcja As Action)
        If _Watek_UI Is Nothing Then
            Dim _Gotowe As New ManualResetEvent(False)
            Dim _Watek As New Thread(Sub()
                                         _Watek_UI = New Control
                                         _Watek_UI.CreateControl()
                                         _Gotowe.Set()
                                         Application.Run()
                                     End Sub) With {.IsBackground = True}
            _Watek.SetApartmentState(ApartmentState.STA)
            _Watek.Start()
            _Gotowe.WaitOne()
        End If
        Dim _Blad As ExceptionDispatchInfo = Nothing
        _Watek_UI.Invoke(New MethodInvoker(Sub()
                                               ' A modal window that no test answers (a job that failed) is closed after
                                               ' 30 s, so the test fails on its assertions instead of hanging.
                                               Dim _Straz As New Windows.Forms.Timer With {.Interval = 30000}
                                               AddHandler _Straz.Tick, Sub()
                                                                           For Each _Okno As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
                                                                               _Okno.Close()
                                                                           Next
                                                                       End Sub
                                               _Straz.Start()
                                               Try
                                                   _Akcja()
                                               Catch ex As Exception
                                                   _Blad = ExceptionDispatchInfo.Capture(ex)
                                               Finally
                                                   _Straz.Dispose()
                                               End Try
                                           End Sub))
        _Blad?.Throw()
    End Sub

    ''' <summary>
    ''' Once a window of type T (that _Warunek accepts) is open, hands it to the action: for a modal
    ''' window shown next.
    ''' </summary>
    Public Sub Gdy_Otwarte(Of T As Form)(_Akcja As Action(Of T), Optional _Warunek As Func(Of T, Boolean) = Nothing)
        Dim _Zegar As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler _Zegar.Tick, Sub()
                                    Dim _Okno As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (_Warunek Is Nothing OrElse _Warunek(f)))
                                    If _Okno IsNot Nothing Then
                                        _Zegar.Dispose()
                                        _Akcja(_Okno)
                                    End If
                                End Sub
        _Zegar.Start()
    End Sub

    ''' <summary>
    ''' Answers the next file dialog (Mono's own window) with the file, as a user types it in.
    ''' </summary>
    Public Sub Odpowiedz_Oknu_Pliku(_Plik As String)
        Gdy_Otwarte(Of Form)(Sub(o)
                                 Dim _Kontrolki As New List(Of Control) From {o}
                                 For i As Integer = 0 To Integer.MaxValue
                                     If i = _Kontrolki.Count Then Exit For
                                     _Kontrolki.AddRange(_Kontrolki(i).Controls.Cast(Of Control))
                                 Next
                                 _Kontrolki.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = _Plik
                                 CType(o.AcceptButton, Button).PerformClick()
                             End Sub, Function(o) o.GetType.Namespace = "System.Windows.Forms" AndAlso o.AcceptButton IsNot Nothing)
    End Sub

    ''' <summary>Loads a workbook of tests/dane through "Wczytaj plik" and its file dialog.</summary>
    Public Sub Wczytaj(_Form As Form1, _Plik As String)
        Odpowiedz_Oknu_Pliku(Plik(IO.Path.Combine("dane", _Plik)))
        _Form.Button_Wczytaj.PerformClick()
    End Sub

    ''' <summary>
    ''' Answers the next JK_Komunikat with the button of that text; returns what the window said.
    ''' </summary>
    Public Function Odpowiedz_Komunikat(_Przycisk As String) As Func(Of String)
        Dim _Tresc As String = Nothing
        Gdy_Otwarte(Of JK_Form_Komunikat)(Sub(k)
                                               _Tresc = k.Label_Tresc.Text
                                               k.FLP_Przyciski.Controls.OfType(Of Button).First(Function(b) b.Text = _Przycisk).PerformClick()
                                           End Sub)
        Return Function() _Tresc
    End Function

    ''' <summary>Restores the stand-in database's sample data.</summary>
    Public Sub Przywroc_Baze()
        Assert.True(Module_JK_Tabele.Tabela_WykonajPolecenie(IO.File.ReadAllText(Plik("dane.sql")), False, 0) > 0)
    End Sub

    Public Function Plik(_Nazwa As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _Nazwa)
    End Function

    ''' <summary>
    ''' Builds Form1 as Sub Main does, sets its parameters (the defaults, then the given pairs of
    ''' name and value) and shows it. Call on the UI thread.
    ''' </summary>
    Public Function Pokaz_Form1(ParamArray _Parametry As String()) As Form1
        Dim _Form As New Form1
        Dim _Wartosci As String() = {"Nazwa kolumny 'KOD'", "KOD", "Czy pokazywać pozostałe kolumny <Tak/Nie>", "Tak",
            "Nazwa arkusza z cenami", "Ceny", "Konwersja nazw kolumn z cenami", "Cena zakupu;Zakupu#Cena hurtowa 1;Hurtowa 1#",
            "Przedrostek nazwy kolumny zawierającej kod waluty (np. WAL_Detaliczna dla ceny Detalicznej lub W_hurtowa 1 dla ceny hurtowa 1)", "Wal_",
            "Czy używać działań dodatkowych na importowanych cenach", "Nie", "Nazwa arkusza z rabatami", "Rabaty",
            "Konwersja nazw kolumn z rabatami", "Wartość;Rabat_Cena#Uwagi;Opis#Waluta;Waluta#E_SklepRabat;RabatISklep#",
            "Nazwa kolumny 'GR_KNT'", "GR_KNT", "Format danych wejściowych", "Plik Excel"}.Concat(_Parametry).ToArray
        For i As Integer = 0 To _Wartosci.Length - 1 Step 2
            MyApp_Par_Dodatkowe.Ustaw(_Wartosci(i), _Wartosci(i + 1))
        Next
        _Form.Show()
        Return _Form
    End Function

    ''' <summary>The values of a column of the stand-in database, in the given order.</summary>
    Public Function Kolumna(_Kolumna As String, _Tabele As String, _Warunek As String, _Sortowanie As String) As String()
        Return Module_JK_Tabele.Tabela_Select(_Kolumna, _Tabele, _Warunek, _Sortowanie, False, 0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray
    End Function

End Module
