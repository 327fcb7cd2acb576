Imports System.Configuration

''' <summary>
''' The licence: the licence server (appSettings "Adres serwera licencji" in App.config) is asked
''' whether this computer may use the program's modules. Without its "TAK" (refused, unreachable,
''' or not asked) the program is the demo version.
''' </summary>
Public Module Module_JK_Licencja

    Public _Czy_Wersja_Demo As Boolean = True
    ''' <summary>The licence is fetched from the server at start; without it none is fetched.</summary>
    Public _Wymus_Pobranie_Licencji As Boolean
    ''' <summary>The request names the program's version, so the server can check it.</summary>
    Public _Sprawdzac_Wersje As Boolean

    Private _Moduly As String = ""

    Friend Sub JK_Sprawdz_Licencje(_Moduly_Licencji As String)
        _Moduly = _Moduly_Licencji
        If JK_Czy_Demo() Then
            Form_Status_Dodaj_Opis("#PBrak licencji: wersja demo (tylko 5 pierwszych pozycji).", False, "", False, False)
            TSL_Status_Ustaw_Ikone(Nothing, "Wersja demo.")
        End If
    End Sub

    ''' <summary>
    ''' Asks the licence server again; True (and _Czy_Wersja_Demo) while there is no licence.
    ''' </summary>
    Public Function JK_Czy_Demo() As Boolean
        _Czy_Wersja_Demo = True
        If _Wymus_Pobranie_Licencji Then
            Dim _Adres As String = ConfigurationManager.AppSettings("Adres serwera licencji") & "?moduly=" & Uri.EscapeDataString(_Moduly) & "&komputer=" & Uri.EscapeDataString(Environment.MachineName)
            If _Sprawdzac_Wersje Then
                _Adres &= "&wersja=" & Application.ProductVersion
            End If
            Try
                Dim _Zapytanie As Net.HttpWebRequest = Net.WebRequest.Create(_Adres)
                _Zapytanie.Timeout = 5000
                Using _Odpowiedz As Net.WebResponse = _Zapytanie.GetResponse(), _Czytnik As New IO.StreamReader(_Odpowiedz.GetResponseStream())
                    _Czy_Wersja_Demo = _Czytnik.ReadToEnd().Trim <> "TAK"
                End Using
            Catch ex As Net.WebException
                Form_Status_Dodaj_Opis("#PSerwer licencji: " & ex.Message, False, "", False, False)
            End Try
        End If
        Return _Czy_Wersja_Demo
    End Function

End Module
