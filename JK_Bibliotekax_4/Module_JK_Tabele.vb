Imports System.Configuration
Imports System.Data.Common

''' <summary>
''' The program's database: the company database (connection string "Optima" in App.config) and
''' the configuration database ("Optima_Konfiguracja", the functions' _Konfiguracja argument), each
''' opened through the ADO.NET provider that App.config names. Errors are said in the status window.
''' </summary>
Public Module Module_JK_Tabele

    ''' <summary>Errors of the database functions also go to the log.</summary>
    Public _Bledy_Do_Logu As Boolean

    ''' <summary>
    ''' Checks both databases and, with _Sprawdz_Licencje, the licence of _Moduly ("KB;KP").
    ''' _Form.Tag becomes True when the databases answer, else False (and _Pokaz_Komunikat says so).
    ''' </summary>
    Public Sub Ustal_Connection(_Form As Form, _Sprawdz_Licencje As Boolean, _Moduly As String, _Pokaz_Komunikat As Boolean)
        Try
            Otworz(False).Dispose()
            Otworz(True).Dispose()
        Catch ex As Exception
            Blad("Brak połączenia z bazą danych: " & ex.Message, "")
            If _Pokaz_Komunikat Then
                JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Tlo_Czerwone, JK_Funkcje_Graficzne._Ikona.Ikona_Stop_64, "Błąd", "Brak połączenia z bazą danych:||" & ex.Message,
                             "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, Nothing)
            End If
            _Form.Tag = False
            Return
        End Try
        If _Sprawdz_Licencje Then
            JK_Sprawdz_Licencje(_Moduly)
        End If
        _Form.Tag = True
    End Sub

    ''' <summary>
    ''' SELECT _Kolumny FROM _Tabele [WHERE _Warunek] [ORDER BY _Sortowanie]; an empty table on error.
    ''' </summary>
    Public Function Tabela_Select(_Kolumny As String, _Tabele As String, _Warunek As String, _Sortowanie As String, _Konfiguracja As Boolean, _Limit_Czasu As Integer) As DataTable
        Dim _Sql As String = "SELECT " & _Kolumny & " FROM " & _Tabele & If(_Warunek.Trim = "", "", " WHERE " & _Warunek) & If(_Sortowanie.Trim = "", "", " ORDER BY " & _Sortowanie)
        Dim _Tabela As New DataTable
        Try
            Using _Polaczenie As DbConnection = Otworz(_Konfiguracja), _Polecenie As DbCommand = Polecenie(_Polaczenie, _Sql, _Limit_Czasu), _Czytnik As DbDataReader = _Polecenie.ExecuteReader()
                _Tabela.Load(_Czytnik)
            End Using
        Catch ex As Exception
            Blad(ex.Message, _Sql)
        End Try
        Return _Tabela
    End Function

    ''' <summary>
    ''' Runs a statement; the number of rows that it changed, 0 on error.
    ''' </summary>
    Public Function Tabela_WykonajPolecenie(_Sql As String, _Konfiguracja As Boolean, _Limit_Czasu As Integer) As Integer
        Try
            Using _Polaczenie As DbConnection = Otworz(_Konfiguracja), _Polecenie As DbCommand = Polecenie(_Polaczenie, _Sql, _Limit_Czasu)
                Return _Polecenie.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Blad(ex.Message, _Sql)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row and returns the _Kolumna_Zwracana of the row with the highest _Kolumna_Id
    ''' (the new row; both in one transaction), 0 on error.
    ''' </summary>
    Public Function Tabela_Insert(_Tabela As String, _Kolumny As String, _Wartosci As String, _Kolumna_Id As String, _Kolumna_Zwracana As String, _Konfiguracja As Boolean, _Limit_Czasu As Integer) As Integer
        Dim _Sql As String = "INSERT INTO " & _Tabela & " (" & _Kolumny & ") VALUES (" & _Wartosci & ")"
        Try
            Using _Polaczenie As DbConnection = Otworz(_Konfiguracja), _Transakcja As DbTransaction = _Polaczenie.BeginTransaction()
                Dim _Polecenie As DbCommand = Polecenie(_Polaczenie, _Sql, _Limit_Czasu)
                _Polecenie.Transaction = _Transakcja
                _Polecenie.ExecuteNonQuery()
                _Polecenie.CommandText = "SELECT " & _Kolumna_Zwracana & " FROM " & _Tabela & " WHERE " & _Kolumna_Id & " = (SELECT MAX(" & _Kolumna_Id & ") FROM " & _Tabela & ")"
                Dim _Id As Integer = _Polecenie.ExecuteScalar()
                _Transakcja.Commit()
                Return _Id
            End Using
        Catch ex As Exception
            Blad(ex.Message, _Sql)
            Return 0
        End Try
    End Function

    Private Function Otworz(_Konfiguracja As Boolean) As DbConnection
        Dim _Ustawienia As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(If(_Konfiguracja, "Optima_Konfiguracja", "Optima"))
        Dim _Polaczenie As DbConnection = DbProviderFactories.GetFactory(_Ustawienia.ProviderName).CreateConnection()
        _Polaczenie.ConnectionString = _Ustawienia.ConnectionString
        _Polaczenie.Open()
        Return _Polaczenie
    End Function

    Private Function Polecenie(_Polaczenie As DbConnection, _Sql As String, _Limit_Czasu As Integer) As DbCommand
        Dim _Polecenie As DbCommand = _Polaczenie.CreateCommand()
        _Polecenie.CommandText = _Sql
        _Polecenie.CommandTimeout = _Limit_Czasu
        Return _Polecenie
    End Function

    Private Sub Blad(_Opis As String, _Sql As String)
        Form_Status_Dodaj_Opis("#C" & _Opis & If(_Sql = "", "", "|" & _Sql), False, "", False, _Bledy_Do_Logu)
    End Sub

End Module
