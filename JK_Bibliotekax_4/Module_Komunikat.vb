''' <summary>
''' The message window of JK_Komunikat: icon, text and up to three buttons.
''' </summary>
Public Class JK_Form_Komunikat
    Inherits Form

    Public ReadOnly Label_Tresc As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Public ReadOnly PB_Ikona As New PictureBox With {.Dock = DockStyle.Left, .Width = 64, .SizeMode = PictureBoxSizeMode.CenterImage}
    Public ReadOnly FLP_Przyciski As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
    Public Wynik As Module_Komunikat.JK_Komunikat_DialogResult_Enum = Module_Komunikat.JK_Komunikat_DialogResult_Enum.Brak

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 180)
        MaximizeBox = False
        MinimizeBox = False
        Controls.Add(Label_Tresc)
        Controls.Add(PB_Ikona)
        Controls.Add(FLP_Przyciski)
    End Sub

    ''' <summary>
    ''' Adds a button when it has a text or an icon; an icon-only button is named by its place.
    ''' </summary>
    Friend Function Dodaj_Przycisk(_Tekst As String, _Ikona As JK_Funkcje_Graficzne._Button_Ikona, _Nazwa_Domyslna As String,
                                   _Wynik As Module_Komunikat.JK_Komunikat_DialogResult_Enum) As Button
        If _Tekst = "" AndAlso _Ikona = JK_Funkcje_Graficzne._Button_Ikona.Brak Then
            Return Nothing
        End If
        Dim _Przycisk As New Button With {.Text = If(_Tekst = "", _Nazwa_Domyslna, _Tekst), .AutoSize = True}
        AddHandler _Przycisk.Click, Sub()
                                        Wynik = _Wynik
                                        Close()
                                    End Sub
        FLP_Przyciski.Controls.Add(_Przycisk)
        Return _Przycisk
    End Function

End Class

Public Module Module_Komunikat

    Public Enum JK_Komunikat_DialogResult_Enum
        ''' <summary>The window was closed without a button.</summary>
        Brak = 0
        OK = 1
        Anuluj = 2
        Nie = 3
    End Enum

    ''' <summary>
    ''' Shows a message: background, icon (warning or stop), title, text ('|' starts a new line) and
    ''' up to three buttons, each shown when it has a text or an icon: the first answers OK, the
    ''' second Anuluj, the third Nie. _Domyslny OK makes the first the Enter button. Not modal, the
    ''' window is only shown and the answer is Brak. _Sekundy and _Szerokosc are taken for the
    ''' callers' form; this program passes -1 (no limit, own width) and they change nothing.
    ''' </summary>
    Public Function JK_Komunikat(_Tlo As JK_Funkcje_Graficzne._Tlo, _Ikona As JK_Funkcje_Graficzne._Ikona, _Tytul As String, _Tresc As String,
                                 _Button1_Tekst As String, _Button1_Ikona As JK_Funkcje_Graficzne._Button_Ikona,
                                 _Button2_Tekst As String, _Button2_Ikona As JK_Funkcje_Graficzne._Button_Ikona,
                                 _Modalny As Boolean, _Sekundy As Integer, _Domyslny As DialogResult, _Szerokosc As Integer,
                                 _Button3_Tekst As String, _Button3_Ikona As JK_Funkcje_Graficzne._Button_Ikona, _Wlasciciel As Object) As JK_Komunikat_DialogResult_Enum
        Dim _Okno As New JK_Form_Komunikat With {.Text = _Tytul, .BackColor = JK_Funkcje_Graficzne.Kolor_Tla(_Tlo)}
        _Okno.Label_Tresc.Text = _Tresc.Replace("|", vbLf)
        _Okno.PB_Ikona.Image = If(_Ikona = JK_Funkcje_Graficzne._Ikona.Ikona_Stop_64, SystemIcons.Error, SystemIcons.Warning).ToBitmap
        Dim _Przycisk1 As Button = _Okno.Dodaj_Przycisk(_Button1_Tekst, _Button1_Ikona, "OK", JK_Komunikat_DialogResult_Enum.OK)
        _Okno.Dodaj_Przycisk(_Button2_Tekst, _Button2_Ikona, "Anuluj", JK_Komunikat_DialogResult_Enum.Anuluj)
        _Okno.Dodaj_Przycisk(_Button3_Tekst, _Button3_Ikona, "Nie", JK_Komunikat_DialogResult_Enum.Nie)
        If _Domyslny = DialogResult.OK Then
            _Okno.AcceptButton = _Przycisk1
        End If
        If Not _Modalny Then
            _Okno.Show(_Wlasciciel)
            Return JK_Komunikat_DialogResult_Enum.Brak
        End If
        _Okno.ShowDialog(_Wlasciciel)
        Return _Okno.Wynik
    End Function

End Module
