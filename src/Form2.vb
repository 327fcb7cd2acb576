' Lets the user build a list of price operations in a grid, each row naming a calculated price
' definition, an operation and its arguments. Load fills the selection lists from the active price
' definitions in CDN.DefCeny and the currencies in CDN.WalNazwy. Choosing an operation enables
' only the inputs that operation uses, and the Kiedy list can then switch the control price list
' on or off. Dodaj appends one row of plain text built from the current selections, Usun removes
' one row, and Zapisz closes the form with DialogResult OK while the rows stay in DataGridView1.
Imports System.Windows.Forms

Public Class Form2
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' The default grid colours can only be applied after InitializeComponent, because
    ''' DataGridView1 does not exist before that call.
    ''' </summary>
    Public Sub New()
        ' Wywołanie wymagane przez projektanta.
        InitializeComponent()
        ' Dodaj wszelkie elementy inicjowane po wywołaniu funkcji InitializeComponent().
        JK_Bibliotekax_4.JK_Funkcje_DGV.JK_Funkcje_DGV_Set_Default_Colors(Me.DataGridView1)
    End Sub


    ''' <summary>
    ''' Populates every list and picks its first entry, so the form opens with a complete selection.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SS_Dolny.Visible = False
        Me.TSSL_Label_Tytul.Visible = True
        Me.TSSL_Label_Tytul.Text = "Dodatkowe działania"


        ' Setting the index raises SelectedIndexChanged, which sets the enabled state of the
        ' inputs for the first operation before the price lists are filled.
        Me.ComboBox_Dzialnie.SelectedIndex = 0

        ' Allows values from -999999.9999 to 999999.9999, matching the four decimal places written
        ' into the grid.
        Me.NumericUpDown1.Minimum = -999999.9999D
        Me.NumericUpDown1.Maximum = 999999.9999D

        Dim DT_Definicje_Cen As DataTable

        ' Each of the three price lists gets its own DataTable. Combo boxes bound to one shared
        ' source on the same form share a position, so choosing in one list would move the other
        ' two.
        DT_Definicje_Cen = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("*", "CDN.DefCeny", "DfC_Nieaktywna = 0 or DfC_Nieaktywna is null", "", False, 0)
        Me.ComboBox_Wyliczana.DisplayMember = "DfC_Nazwa"
        Me.ComboBox_Wyliczana.ValueMember = "DfC_Lp"
        Me.ComboBox_Wyliczana.DataSource = DT_Definicje_Cen
        ' SelectedIndex = 0 throws ArgumentOutOfRangeException if the query returns no active
        ' price definitions.
        Me.ComboBox_Wyliczana.SelectedIndex = 0

        DT_Definicje_Cen = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("*", "CDN.DefCeny", "DfC_Nieaktywna = 0 or DfC_Nieaktywna is null", "", False, 0)
        Me.ComboBox_Bazowa.DisplayMember = "DfC_Nazwa"
        Me.ComboBox_Bazowa.ValueMember = "DfC_Lp"
        Me.ComboBox_Bazowa.DataSource = DT_Definicje_Cen
        Me.ComboBox_Bazowa.SelectedIndex = 0

        DT_Definicje_Cen = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("*", "CDN.DefCeny", "DfC_Nieaktywna = 0 or DfC_Nieaktywna is null", "", False, 0)
        Me.ComboBox_Kontrolna.DisplayMember = "DfC_Nazwa"
        Me.ComboBox_Kontrolna.ValueMember = "DfC_Lp"
        Me.ComboBox_Kontrolna.DataSource = DT_Definicje_Cen
        Me.ComboBox_Kontrolna.SelectedIndex = 0

        Dim DT_Nazwa_Waluty As DataTable
        ' Only currencies with WNa_Nieaktualizowana = 0 are offered, and the symbol is shown while
        ' the ID is the value.
        DT_Nazwa_Waluty = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("*", "CDN.WalNazwy", "WNa_Nieaktualizowana = 0", "", True, 0)
        Me.ComboBox_Waluta.DisplayMember = "WNa_Symbol"
        Me.ComboBox_Waluta.ValueMember = "WNa_WNaID"
        Me.ComboBox_Waluta.DataSource = DT_Nazwa_Waluty
        Me.ComboBox_Waluta.SelectedIndex = 0

        ' This runs last, so its handler decides the final enabled state of ComboBox_Kontrolna
        ' over the one set by the operation handler.
        Me.ComboBox_Kiedy.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Matches the exact display text of the chosen operation. A new operation text needs its own
    ''' case here and in Button_Dodaj_Click, or it enables nothing and adds nothing.
    ''' </summary>
    Private Sub ComboBox_Dzialnie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Dzialnie.SelectedIndexChanged


        Select Case ComboBox_Dzialnie.Text
            Case "zmiana o procent % ceny bazowej"
                Me.ComboBox_Bazowa.Enabled = True
                Me.ComboBox_Waluta.Enabled = False
                Me.NumericUpDown1.Enabled = True
                Me.ComboBox_Kiedy.Enabled = True
                Me.ComboBox_Kontrolna.Enabled = True
            Case "zmiana o kwotę ceny bazowej"
                Me.ComboBox_Bazowa.Enabled = True
                Me.ComboBox_Waluta.Enabled = False
                Me.NumericUpDown1.Enabled = True
                Me.ComboBox_Kiedy.Enabled = True
                Me.ComboBox_Kontrolna.Enabled = True
            Case "zmiana o procent %"
                Me.ComboBox_Bazowa.Enabled = False
                Me.ComboBox_Waluta.Enabled = False
                Me.NumericUpDown1.Enabled = True
                Me.ComboBox_Kiedy.Enabled = False
                Me.ComboBox_Kontrolna.Enabled = False
            Case "zmiana o kwotę"
                Me.ComboBox_Bazowa.Enabled = False
                Me.ComboBox_Waluta.Enabled = False
                Me.NumericUpDown1.Enabled = True
                Me.ComboBox_Kiedy.Enabled = False
                Me.ComboBox_Kontrolna.Enabled = False
            Case "zmiana o marżę ceny bazowej"
                Me.ComboBox_Bazowa.Enabled = True
                Me.ComboBox_Waluta.Enabled = False
                Me.NumericUpDown1.Enabled = False
                Me.ComboBox_Kiedy.Enabled = True
                Me.ComboBox_Kontrolna.Enabled = True
            Case "ustaw walutę"
                Me.ComboBox_Bazowa.Enabled = False
                Me.ComboBox_Waluta.Enabled = True
                Me.NumericUpDown1.Enabled = False
                Me.ComboBox_Kiedy.Enabled = False
                Me.ComboBox_Kontrolna.Enabled = False
            ' Any other text leaves the enabled states unchanged.
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Every row is stored as display text only, so anything reading the grid must parse the " ; "
    ''' separated parts.
    ''' </summary>
    Private Sub Button_Dodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dodaj.Click


        Dim Wiersz As Integer

        Select Case ComboBox_Dzialnie.Text
            Case "zmiana o procent % ceny bazowej"
                Wiersz = DataGridView1.Rows.Add(1)
                DataGridView1.Rows(Wiersz).Cells("Column1").Value = ComboBox_Wyliczana.Text
                DataGridView1.Rows(Wiersz).Cells("Column2").Value = ComboBox_Dzialnie.Text + " ; " + Me.ComboBox_Kiedy.Text + " ; " + Me.ComboBox_Kontrolna.Text
                ' For base "Detaliczna" and 12.5 this gives "Detaliczna ; 12.5000%", and -3 gives
                ' "-3.0000%".
                DataGridView1.Rows(Wiersz).Cells("Column3").Value = ComboBox_Bazowa.Text + " ; " + Format(NumericUpDown1.Value, "########0.0000") + "%"
            Case "zmiana o kwotę ceny bazowej"
                Wiersz = DataGridView1.Rows.Add(1)
                DataGridView1.Rows(Wiersz).Cells("Column1").Value = ComboBox_Wyliczana.Text
                DataGridView1.Rows(Wiersz).Cells("Column2").Value = ComboBox_Dzialnie.Text + " ; " + Me.ComboBox_Kiedy.Text + " ; " + Me.ComboBox_Kontrolna.Text
                DataGridView1.Rows(Wiersz).Cells("Column3").Value = ComboBox_Bazowa.Text + " ; " + Format(NumericUpDown1.Value, "########0.0000")
            Case "zmiana o procent %"
                Wiersz = DataGridView1.Rows.Add(1)
                DataGridView1.Rows(Wiersz).Cells("Column1").Value = ComboBox_Wyliczana.Text
                DataGridView1.Rows(Wiersz).Cells("Column2").Value = ComboBox_Dzialnie.Text
                DataGridView1.Rows(Wiersz).Cells("Column3").Value = Format(NumericUpDown1.Value, "########0.0000") + "%"
            Case "zmiana o kwotę"
                Wiersz = DataGridView1.Rows.Add(1)
                DataGridView1.Rows(Wiersz).Cells("Column1").Value = ComboBox_Wyliczana.Text
                DataGridView1.Rows(Wiersz).Cells("Column2").Value = ComboBox_Dzialnie.Text
                DataGridView1.Rows(Wiersz).Cells("Column3").Value = Format(NumericUpDown1.Value, "########0.0000")
            Case "zmiana o marżę ceny bazowej"
                Wiersz = DataGridView1.Rows.Add(1)
                DataGridView1.Rows(Wiersz).Cells("Column1").Value = ComboBox_Wyliczana.Text
                DataGridView1.Rows(Wiersz).Cells("Column2").Value = ComboBox_Dzialnie.Text + " ; " + Me.ComboBox_Kiedy.Text + " ; " + Me.ComboBox_Kontrolna.Text
                ' The margin case still writes NumericUpDown1.Value even though that control is
                ' disabled for it, so the number is whatever was last entered.
                DataGridView1.Rows(Wiersz).Cells("Column3").Value = ComboBox_Bazowa.Text + " ; " + Format(NumericUpDown1.Value, "########0.0000")
            Case "ustaw walutę"
                Wiersz = DataGridView1.Rows.Add(1)
                DataGridView1.Rows(Wiersz).Cells("Column1").Value = ComboBox_Wyliczana.Text
                DataGridView1.Rows(Wiersz).Cells("Column2").Value = ComboBox_Dzialnie.Text
                DataGridView1.Rows(Wiersz).Cells("Column3").Value = ComboBox_Waluta.Text
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Only one row is removed per click, the one holding the first entry of SelectedCells, even if
    ''' cells in several rows are selected.
    ''' </summary>
    Private Sub Button_Usun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Usun.Click
        If Me.DataGridView1.SelectedCells.Count > 0 Then
            Me.DataGridView1.Rows.RemoveAt(Me.DataGridView1.SelectedCells(0).RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Closing with DialogResult OK is the only path that reports acceptance. Closing the form any
    ''' other way leaves the default result.
    ''' </summary>
    Private Sub Button_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Zapisz.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps Usun enabled only while something is selected, so the removal handler normally has a
    ''' row to remove.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.SelectionChanged
        Me.Button_Usun.Enabled = DataGridView1.SelectedCells.Count > 0
    End Sub

    Private Sub ComboBox_Kiedy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Kiedy.SelectedIndexChanged
        ' The control price matters only for the two comparison conditions. Any other Kiedy text
        ' disables ComboBox_Kontrolna, even for operations that enabled it.
        Me.ComboBox_Kontrolna.Enabled = Me.ComboBox_Kiedy.Text = "wyliczana jest wyższa od ceny kontrolnej" Or Me.ComboBox_Kiedy.Text = "wyliczana jest niższa od ceny kontrolnej"
    End Sub
End Class
