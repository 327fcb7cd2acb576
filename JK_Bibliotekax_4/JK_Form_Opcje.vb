''' <summary>
''' The parameters window: a tab for each group of MyApp_Par_Dodatkowe, a row for each parameter
''' that is not hidden. ComboBox parameters offer only their registered values. "Zapisz" keeps
''' the values for the next starts.
''' </summary>
Public Class JK_Form_Opcje
    Inherits Form

    Public ReadOnly TC_Grupy As New TabControl With {.Dock = DockStyle.Fill}
    Public WithEvents Button_Zapisz As New Button With {.Text = "Zapisz", .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = "Parametry"
        Controls.Add(TC_Grupy)
        Controls.Add(Button_Zapisz)
    End Sub

    ''' <summary>
    ''' Shows the parameters, as they are now, in front of the given form.
    ''' </summary>
    Public Sub Pokaz(_Wlasciciel As Form)
        TC_Grupy.TabPages.Clear()
        For Each _Grupa In MyApp_Par_Dodatkowe.Lista.Where(Function(p) Not p.Ukryty).GroupBy(Function(p) p.Grupa)
            Dim _Tabela As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False,
                                                   .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            _Tabela.Columns.Add("Nazwa", "Parametr")
            _Tabela.Columns.Add("Wartosc", "Wartość")
            _Tabela.Columns("Nazwa").ReadOnly = True
            For Each _Parametr In _Grupa
                Dim _Wiersz As Integer = _Tabela.Rows.Add(_Parametr.Nazwa, _Parametr.Wartosc)
                If _Parametr.Typ = JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox Then
                    Dim _Lista As New DataGridViewComboBoxCell
                    _Lista.Items.AddRange(_Parametr.Wartosci)
                    _Lista.Value = _Parametr.Wartosc
                    _Tabela.Rows(_Wiersz).Cells("Wartosc") = _Lista
                End If
            Next
            Dim _Zakladka As New TabPage(_Grupa.Key)
            _Zakladka.Controls.Add(_Tabela)
            TC_Grupy.TabPages.Add(_Zakladka)
        Next
        ' The forms' designers park this window minimized and out of sight.
        WindowState = FormWindowState.Normal
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(640, 360)
        ShowDialog(_Wlasciciel)
    End Sub

    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click
        For Each _Zakladka As TabPage In TC_Grupy.TabPages
            For Each _Wiersz As DataGridViewRow In CType(_Zakladka.Controls(0), DataGridView).Rows
                MyApp_Par_Dodatkowe.Ustaw(_Wiersz.Cells("Nazwa").Value, _Wiersz.Cells("Wartosc").Value & "")
            Next
        Next
        DialogResult = DialogResult.OK
    End Sub

End Class
