' STAND-IN for two hosts that the program asks and that can't be had here:
'  - the maker's licence server (http://127.0.0.1:<port>/licencja/): it refuses every licence, always;
'  - Grodno's price API (http://127.0.0.1:<port>/cennik/): with the login and password of its
'    Basic authentication it serves its price list file (XML, as DataSet.ReadXml reads it).
' Use: mono Hosty.exe <licence port> <Grodno port> <price list file> <login> <password>
Imports System.IO
Imports System.Text

Module Hosty

    Sub Main(_Argumenty As String())
        Dim _Cennik As String = _Argumenty(2)
        Dim _Konto As String = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(_Argumenty(3) & ":" & _Argumenty(4)))
        Dim _Sluchacz As New HttpListener
        _Sluchacz.Prefixes.Add("http://127.0.0.1:" & _Argumenty(0) & "/licencja/")
        _Sluchacz.Prefixes.Add("http://127.0.0.1:" & _Argumenty(1) & "/cennik/")
        _Sluchacz.Start()
        Console.WriteLine("Hosty: licencja na porcie " & _Argumenty(0) & ", cennik Grodno na porcie " & _Argumenty(1))
        Do
            Dim _Kontekst As HttpListenerContext = _Sluchacz.GetContext()
            Dim _Odpowiedz As HttpListenerResponse = _Kontekst.Response
            Dim _Tresc As String
            If _Kontekst.Request.Url.AbsolutePath.StartsWith("/licencja") Then
                _Tresc = "NIE"
            ElseIf _Kontekst.Request.Headers("Authorization") <> _Konto Then
                _Odpowiedz.StatusCode = 401
                _Odpowiedz.AddHeader("WWW-Authenticate", "Basic realm=""Grodno""")
                _Tresc = "Błędny login lub hasło."
            Else
                _Odpowiedz.ContentType = "application/xml; charset=utf-8"
                _Tresc = File.ReadAllText(_Cennik, Encoding.UTF8)
            End If
            Dim _Bajty As Byte() = Encoding.UTF8.GetBytes(_Tresc)
            _Odpowiedz.ContentLength64 = _Bajty.Length
            _Odpowiedz.OutputStream.Write(_Bajty, 0, _Bajty.Length)
            _Odpowiedz.Close()
        Loop
    End Sub

End Module
