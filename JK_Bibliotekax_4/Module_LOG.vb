Public Module Module_LOG

    ''' <summary>
    ''' Appends a dated line to the log file _Plik ("" : LOG_yyyy-MM-dd.txt) in the folder that the
    ''' parameter _Parametr_Sciezki names, or in the program's LOG folder where it is not set.
    ''' </summary>
    Public Sub LOG_Zapisz_do_LOGu(_Tekst As String, _Plik As String, _Parametr_Sciezki As String)
        Dim _Folder As String = MyApp_Par_Dodatkowe.Wartosc(_Parametr_Sciezki)
        If _Folder = "" Then
            _Folder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LOG")
        End If
        If _Plik = "" Then
            _Plik = "LOG_" & Now.ToString("yyyy-MM-dd") & ".txt"
        End If
        IO.Directory.CreateDirectory(_Folder)
        IO.File.AppendAllText(IO.Path.Combine(_Folder, _Plik), Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & _Tekst & vbCrLf, Text.Encoding.UTF8)
    End Sub

End Module

Public Module Module_Obiekt_ToolStripLabel

    ''' <summary>
    ''' Sets the icon and text of the bottom status strip; the text can also go to the status
    ''' window and to the log.
    ''' </summary>
    Public Sub TSL_Status_Ustaw_Ikone(_Ikona As Image, _Tekst As String, Optional _Do_Statusu As Boolean = False, Optional _Do_Logu As Boolean = False)
        For Each _Form As Form_Pusta In Form_Pusta._Formy
            _Form.TSSL_Status.Image = _Ikona
            _Form.TSSL_Status.Text = _Tekst.Replace("|", " ")
        Next
        If _Do_Statusu Then
            Form_Status_Dodaj_Opis(_Tekst, False, "", False, False)
        End If
        If _Do_Logu Then
            LOG_Zapisz_do_LOGu(_Tekst, "", "Ścieżka do plików LOG")
        End If
    End Sub

End Module
