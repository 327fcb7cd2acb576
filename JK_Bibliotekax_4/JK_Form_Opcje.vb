''' <summary>
''' The parameters window: a tab for each group of MyApp_Par_Dodatkowe, a row for each parameter
''' that is not hidden: its name and a box with its value, or for ComboBox parameters a list that
''' offers only their registered values. "Zapisz" keeps the values for the next starts.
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
            Dim _Tabela As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
            _Tabela.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            _Tabela.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            For Each _Parametr In _Grupa
                Dim _Edytor As Control
                If _Parametr.Typ = JK_Struktury.MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox Then
                    Dim _Lista As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                    _Lista.Items.AddRange(_Parametr.Wartosci)
                    _Lista.SelectedItem = _Parametr.Wartosc
                    _Edytor = _Lista
                Else
                    _Edytor = New TextBox With {.Text = _Parametr.Wartosc}
                End If
                _Edytor.Tag = _Parametr.Nazwa
                _Edytor.Dock = DockStyle.Fill
                _Tabela.Controls.Add(New Label With {.Text = _Parametr.Nazwa, .Dock = DockStyle.Fill, .AutoEllipsis = True})
                _Tabela.Controls.Add(_Edytor)
            Next
            Dim _Zakladka As New TabPage(_Grupa.Key)
            _Zakladka.Controls.Add(_Tabela)
            TC_Grupy.TabPages.Add(_Zakladka)
        Next
        ' The forms' designers park this window minimized and out of sight.
        WindowState = FormWindowState.Normal
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(800, 360)
        ShowDialog(_Wlasciciel)
    End Sub

    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click
        For Each _Zakladka As TabPage In TC_Grupy.TabPages
            For Each _Edytor As Control In _Zakladka.Controls(0).Controls
                If _Edytor.Tag IsNot Nothing Then
                    MyApp_Par_Dodatkowe.Ustaw(_Edytor.Tag, _Edytor.Text)
                End If
            Next
        Next
        DialogResult = DialogResult.OK
    End Sub

End Class
