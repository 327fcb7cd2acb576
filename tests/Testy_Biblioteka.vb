Imports JK_Bibliotekax_4.JK_Struktury

''' <summary>
''' The library's parameters window and status functions, as Form1 uses them.
''' </summary>
Public Class Testy_Biblioteka

    ''' <summary>
    ''' Opens the parameters window from the status-bar item, edits two values on the "Import cen"
    ''' tab and saves; a fresh MyApp_Par_Dodatkowe_Class must then read the saved values.
    ''' </summary>
    <Fact>
    Public Sub Okno_parametrow_zapisuje_wartosc_ktora_odczyta_nowy_MyApp_Par_Dodatkowe()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     Dim _Wartosci_Listy As String() = Nothing
                     ' Registered before the click, because the window that the click opens is
                     ' answered from the timer in Gdy_Otwarte while it is shown.
                     Gdy_Otwarte(Of JK_Form_Opcje)(Sub(o)
                                                        ' The editors are the controls of the tab page's
                                                        ' first child, and each is found by the parameter
                                                        ' name in its Tag.
                                                        Dim _Edytory = o.TC_Grupy.TabPages.Cast(Of TabPage).First(Function(t) t.Text = "Import cen").Controls(0).Controls.Cast(Of Control)
                                                        _Edytory.First(Function(c) c.Tag = "Nazwa arkusza z cenami").Text = "Cennik 2027"
                                                        Dim _Lista As ComboBox = _Edytory.First(Function(c) c.Tag = "Czy używać działań dodatkowych na importowanych cenach")
                                                        ' The items are taken before the selection changes,
                                                        ' so the check below sees the list exactly as
                                                        ' offered: "Tak", then "Nie".
                                                        _Wartosci_Listy = _Lista.Items.Cast(Of String).ToArray
                                                        _Lista.SelectedItem = "Tak"
                                                        o.Button_Zapisz.PerformClick()
                                                    End Sub)
                     _Form.TSSL_Parametry.PerformClick()

                     Assert.Equal({"Tak", "Nie"}, _Wartosci_Listy)
                     Dim _Nowy As New MyApp_Par_Dodatkowe_Class
                     ' AddNew passes defaults ("Ceny", "Nie") that differ from the saved values,
                     ' so the assertions show that Wartosc returns the stored value and not the
                     ' default.
                     _Nowy.AddNew(False, "Nazwa arkusza z cenami", "Ceny", "Import cen")
                     _Nowy.AddNew(False, "Czy używać działań dodatkowych na importowanych cenach", "Nie", "Import cen")
                     Assert.Equal("Cennik 2027", _Nowy.Wartosc("Nazwa arkusza z cenami"))
                     Assert.Equal("Tak", _Nowy.Wartosc("Czy używać działań dodatkowych na importowanych cenach"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Funkcje_statusu_pisza_do_okna_statusu_programu()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     Dim _Opis As RichTextBox = _Status.RTB_Opis
                     Dim _Poczatek As Integer = _Opis.TextLength
                     ' By the expected text below, "#C" gives red text and "#P" orange, and "|"
                     ' splits a message onto separate lines ("Brak grupy:", then "HURT").
                     Form_Status_Dodaj_Opis("#CBrak grupy:|HURT", False, "", False, False)
                     Form_Status_Dodaj_Opis("#PNie znalazłem towaru", False, "", False, False)
                     Form_Status_Dodaj_Opis("Koniec.", False, "", False, False)
                     Assert.Equal("Brak grupy:" & vbLf & "HURT" & vbLf & "Nie znalazłem towaru" & vbLf & "Koniec." & vbLf, _Opis.Text.Substring(_Poczatek))
                     _Opis.Select(_Poczatek, 4)
                     Assert.Equal(Color.Red.ToArgb, _Opis.SelectionColor.ToArgb)
                     ' Offset 17 is "Brak grupy:" (11) plus LF plus "HURT" (4) plus LF, the start
                     ' of "Nie", which must be orange.
                     _Opis.Select(_Poczatek + 17, 3)
                     Assert.Equal(Color.Orange.ToArgb, _Opis.SelectionColor.ToArgb)

                     Dim _Drzewo As TreeView = _Status.TV_Status
                     Form_StatusTree_Opis_AddNew(0, "Rozpoczynam", 0, -1, 17, False, 0, 0)
                     Form_StatusTree_Opis_AddNew(1, "Brak towaru: X", 4, -1, 20, False, 1, 2)
                     Form_StatusTree_Opis_AddNew(2, "Nie znalazłem towaru: Y", 4, -1, 20, False, 2, 2)
                     ' The first call must add a new top-level node, and the two later calls must
                     ' become its children, in call order, coloured red then orange.
                     Dim _Wezel As TreeNode = _Drzewo.Nodes(_Drzewo.Nodes.Count - 1)
                     Assert.Equal("Rozpoczynam", _Wezel.Text)
                     Assert.Equal({"Brak towaru: X", "Nie znalazłem towaru: Y"}, _Wezel.Nodes.Cast(Of TreeNode).Select(Function(w) w.Text))
                     Assert.Equal({Color.Red, Color.Orange}, _Wezel.Nodes.Cast(Of TreeNode).Select(Function(w) w.ForeColor))

                     TSL_Status_Ustaw_Ikone(New Bitmap(16, 16), "Koniec aktualizacji.|Bez błędów", False, False)
                     ' The "|" in the text passed to TSL_Status_Ustaw_Ikone becomes a space in the
                     ' status-bar label.
                     Assert.Equal("Koniec aktualizacji. Bez błędów", _Form.TSSL_Status.Text)
                 End Using
             End Sub)
    End Sub

End Class
