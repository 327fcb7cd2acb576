''' <summary>
''' Form1's mode (prices or discounts) and the code pattern controls.
''' </summary>
Public Class Testy_Tryby

    <Fact>
    Public Sub Tryb_rabatow_wlacza_kontrahentow_eksport_i_kasowanie_a_tryb_cen_je_wylacza()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     _Form.CheckBox1.Checked = True
                     _Form.RB_Rabaty.Checked = True
                     Assert.True(_Form.Panel_KNT.Enabled)
                     Assert.True(_Form.Button_Eksportuj.Enabled And _Form.Button_Kasuj_Rabaty.Enabled)
                     ' The three flags are joined with Or, so all three must be false. Checking
                     ' CheckBox1 first shows that discount mode clears it, not only disables it.
                     Assert.False(_Form.CheckBox1.Checked Or _Form.CheckBox1.Enabled Or _Form.GroupBox1.Enabled)

                     _Form.RB_Ceny.Checked = True
                     ' Back in price mode, the contractor panel, export and delete buttons are all
                     ' disabled again.
                     Assert.False(_Form.Panel_KNT.Enabled Or _Form.Button_Eksportuj.Enabled Or _Form.Button_Kasuj_Rabaty.Enabled)
                     ' Only the enabling of CheckBox1 is checked here; whether it gets re-checked
                     ' is not.
                     Assert.True(_Form.CheckBox1.Enabled)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Wzorzec_kodu_pokazuje_przedrostek_i_przyrostek()
        W_UI(Sub()
                 Using _Form As Form1 = Pokaz_Form1()
                     _Form.CheckBox1.Checked = True
                     ' Both pattern group boxes follow CheckBox1.
                     Assert.True(_Form.GroupBox1.Enabled And _Form.GroupBox2.Enabled)
                     _Form.RB_Prze_All.Checked = True
                     _Form.TextBox_Przy.Text = "-A"
                     _Form.RB_Przy_TXT.Checked = True
                     ' "All" puts the LIKE wildcard % on its side, "TXT" puts the text box content
                     ' and "Brak" nothing. Here that gives % before the code and "-A" after it.
                     Assert.Equal("%<kolumna KOD>-A", _Form.Label_Wynik.Text)
                     _Form.TextBox_Prze.Text = "X"
                     _Form.RB_Prze_TXT.Checked = True
                     _Form.RB_Przy_All.Checked = True
                     ' The text is typed before its radio button is chosen, and the label still
                     ' shows it, so the label is rebuilt when the choice changes.
                     Assert.Equal("X<kolumna KOD>%", _Form.Label_Wynik.Text)
                     _Form.RB_Prze_Brak.Checked = True
                     _Form.RB_Przy_Brak.Checked = True
                     Assert.Equal("<kolumna KOD>", _Form.Label_Wynik.Text)
                 End Using
             End Sub)
    End Sub

End Class
