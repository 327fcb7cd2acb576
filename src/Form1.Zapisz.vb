#Region "Imports"


Imports JK_Bibliotekax_4.Module_Obiekt_GroupBox
Imports JK_Bibliotekax_4.Module_Obiekt_ProgressBar
Imports JK_Bibliotekax_4.Module_Obiekt_ToolStripLabel
Imports JK_Bibliotekax_4.Module_Obiekt_ToolStripSplitButton

Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.Module_JK_Enkryptor
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.Module_JK_Rejestry
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_LOG
Imports JK_Bibliotekax_4.Module_Komunikat
Imports JK_Bibliotekax_4.Module_JK_Formularze

Imports JK_Bibliotekax_4.JK_DataGridView
Imports JK_Bibliotekax_4.JK_ProgressBar
Imports JK_Bibliotekax_4.JK_Button

Imports JK_Bibliotekax_4.Module_Form_Status
Imports JK_Bibliotekax_4.Module_Form_StatusTree

Imports JK_Bibliotekax_4.Module_Form_Cofnij_Cena
Imports JK_Bibliotekax_4.Module_Form_Ustaw_Parametry_DataGridView
Imports JK_Bibliotekax_4.Module_Form_Status_Log_Sql


#End Region

Partial Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

#Region "Procedury     -    Zapis cen i rabatów"

    ''' <summary>
    ''' Prepares a value for use inside a single-quoted SQL literal. The value is concatenated with
    ''' an empty string, so Nothing becomes an empty string, and each apostrophe is doubled: ab'c
    ''' becomes ab''c. No surrounding quotes are added; every caller in this file writes them itself
    ''' around the result.
    ''' </summary>
    Private Shared Function Tekst_Sql(_Wartosc As Object) As String
        Dim _Tekst As String = _Wartosc & ""
        Return _Tekst.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Turns a cell value into text that can stand as a numeric SQL literal. A decimal comma is
    ''' first replaced by a dot, so 12,5 becomes 12.5. ToString is called directly on the value, so
    ''' it must not be Nothing. A DBNull cell gives an empty string and therefore ends as 0.
    ''' </summary>
    Private Shared Function Liczba_Sql(_Wartosc As Object) As String
        Dim _Tekst As String = _Wartosc.ToString.Replace(",", ".")
        Dim _Liczba As Double
        ' Blank or whitespace-only input is written as 0. An empty discount or price cell
        ' therefore stores zero instead of leaving a gap in the SQL text.
        If _Tekst.Trim = "" Then
            Return "0"
        End If
        ' Parsing uses the invariant culture with NumberStyles.Float, which accepts a sign, a dot,
        ' an exponent and surrounding spaces but no group separators. On success the original text
        ' is returned, not the parsed Double, so 12.50 is passed to the server exactly as typed.
        If Double.TryParse(_Tekst, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, _Liczba) Then
            Return _Tekst
        End If
        ' Text that does not parse is handed to the server as a quoted string cast to decimal(18,
        ' 4), with apostrophes doubled, so SQL Server does the conversion. For example, 1 234.5
        ' fails invariant parsing because of the space and becomes CAST(N'1 234.5' AS decimal(18,
        ' 4)). Whether the server accepts that decides whether the whole statement succeeds.
        Return "CAST(N'" & _Tekst.Replace("'", "''") & "' AS decimal(18, 4))"
    End Function

    ''' <summary>
    ''' Writes the imported grid DataGridView1 to the database row by row. In price mode (RB_Ceny),
    ''' each eligible column of a row updates CDN.TwrCeny for the products matched by the __Kod__
    ''' cell. When Czy_Dodatkowe_Dzialania is True, the rule grid _dgv then recalculates dependent
    ''' prices. Otherwise each row becomes an update-or-insert on cdn.Rabaty, keyed by whichever
    ''' RB__ option is checked. Problems set Czy_Blad or Czy_Ostrzezenia, which pick the final
    ''' status icon.
    ''' </summary>
    Private Sub Zapisz_XLS(Czy_Dodatkowe_Dzialania As Boolean, _dgv As DataGridView)

        ' Selected cells are drawn in the selection colour instead of their own back colour.
        ' Clearing the selection before any write lets the light-green marks given to written
        ' cells show.
        DataGridView1.ClearSelection()
        DataGridView1.Refresh()

        ' SelectedValue must be the name of a CDN.Towary column. It is spliced unquoted after
        ' "CDN.Towary." in every lookup and update below, so the __Kod__ cell is always compared
        ' against that column. An empty or unknown name makes each of those statements malformed.
        Dim _Opis_Do_Zapisu As String = ComboBox_Odszukaj.SelectedValue

        ' Czy_Blad is set by failed discount lookups and failed margin calculations.
        ' Czy_Ostrzezenia is set only when price mode finds no product. At the end an error
        ' outranks a warning when the status icon is chosen.
        Dim Czy_Blad As Boolean = False
        Dim Czy_Ostrzezenia As Boolean = False

        ' Counts every grid row that has been handled, including rows skipped for an empty code.
        ' It feeds the demo-version limit checked at the bottom of the row loop.
        Dim Ilość As Integer = 0

        ' Shared by all lookups in discount mode, and each lookup overwrites it. An id found by
        ' one lookup must therefore be copied to a local variable before the next lookup replaces
        ' the table.
        Dim Tablica_do_Select As New Data.DataTable

#Region "Start Operacji"

        Form_Status_Dodaj_Opis("Rozpoczynam aktualizację cen / rabatów...", False, "", False, False)
        Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Info, "Rozpoczynam aktualizację cen / rabatów...", JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Info, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Domyslne, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0)
        TSL_Status_Ustaw_Ikone(My.Resources.Resources.STOPY_16x16, "Rozpoczynam aktualizację cen / rabatów...", False, False)
        ' DoEvents lets the three start messages paint before the long loop, which runs on the UI
        ' thread, begins writing.
        Application.DoEvents()

#End Region

        ' Each grid row takes exactly one of two branches, chosen by RB_Ceny. Price mode walks
        ' every column of the row. Discount mode reads the named cells __Kod__, GR_KNT, Data_Od,
        ' Data_Do, Rabat_Cena, RabatISklep, Opis and, for some options, Waluta.
        For Each _row As DataGridViewRow In DataGridView1.Rows

            'Pętla Wierszy

            If RB_Ceny.Checked Then 'Może być wybrane ceny albo rabaty, wszystko i Ceny obsługuję łącznie

                ' In price mode each eligible column writes one price number, taken from that
                ' column's Tag, for the products matched by the row's code. A row whose code is
                ' empty after removing apostrophes is skipped for all of its columns.
                For Each _Column As DataGridViewColumn In DataGridView1.Columns
                    'Pętla Kolumn

                    If _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim <> "" Then

                        ' The product match defaults to exact equality. The __Kod__ value has its
                        ' apostrophes removed, not doubled, and is placed between these two parts.
                        ' The finished clause reads like CDN.Towary.<column> = 'ABC'.
                        Dim _Select_Przypadek_Od As String = " = '"
                        Dim _Select_Przypadek_Do As String = "'"

                        ' With CheckBox1 checked, the prefix radios (RB_Prze_*) and suffix radios
                        ' (RB_Przy_*) choose one of nine patterns. Brak adds nothing, All adds a %
                        ' wildcard, and TXT adds the trimmed text from TextBox_Prze or
                        ' TextBox_Przy with apostrophes doubled. Every pair other than Brak/Brak
                        ' switches to LIKE. If no listed pair is checked, the exact-match default
                        ' stays.
                        If CheckBox1.Checked = True Then
                            If RB_Prze_Brak.Checked = True And RB_Przy_Brak.Checked = True Then
                                'jeżeli nie ustawiłem "przedrostka i przyrostka" to jest dokładnie to co jest w XLS
                                _Select_Przypadek_Od = " = '"
                                _Select_Przypadek_Do = "'"
                            ElseIf RB_Prze_Brak.Checked = True And RB_Przy_All.Checked = True Then
                                _Select_Przypadek_Od = " like '"
                                ' Example: prefix Brak, suffix All and code 123 give like '123%',
                                ' which matches every value that starts with 123.
                                _Select_Przypadek_Do = "%'"
                            ElseIf RB_Prze_Brak.Checked = True And RB_Przy_TXT.Checked = True Then
                                _Select_Przypadek_Od = " like '"
                                ' Example: suffix text -X in TextBox_Przy with code 123 gives like
                                ' '123-X'. The typed text is trimmed and its apostrophes doubled
                                ' before use.
                                _Select_Przypadek_Do = TextBox_Przy.Text.Trim().Replace("'", "''") & "'"

                            ElseIf RB_Prze_All.Checked = True And RB_Przy_Brak.Checked = True Then
                                ' Example: prefix All, suffix Brak and code 123 give like '%123',
                                ' which matches every product whose value ends in 123.
                                _Select_Przypadek_Od = " like '%"
                                _Select_Przypadek_Do = "'"
                            ElseIf RB_Prze_All.Checked = True And RB_Przy_All.Checked = True Then
                                _Select_Przypadek_Od = " like '%"
                                ' Prefix and suffix both All give like '%123%', so any value
                                ' containing the code matches. Every matched product is then
                                ' changed by each statement below, not only the first.
                                _Select_Przypadek_Do = "%'"
                            ElseIf RB_Prze_All.Checked = True And RB_Przy_TXT.Checked = True Then
                                _Select_Przypadek_Od = " like '%"
                                ' Example: prefix All, suffix text -X and code 123 give like
                                ' '%123-X'.
                                _Select_Przypadek_Do = TextBox_Przy.Text.Trim().Replace("'", "''") & "'"

                            ElseIf RB_Prze_TXT.Checked = True And RB_Przy_Brak.Checked = True Then
                                ' Example: prefix text A-, suffix Brak and code 123 give like
                                ' 'A-123'. With no wildcard this acts as equality, but % or _
                                ' inside the typed text still act as LIKE wildcards.
                                _Select_Przypadek_Od = " like '" & TextBox_Prze.Text.Trim.Replace("'", "''")
                                _Select_Przypadek_Do = "'"
                            ElseIf RB_Prze_TXT.Checked = True And RB_Przy_All.Checked = True Then
                                _Select_Przypadek_Od = " like '" & TextBox_Prze.Text.Trim.Replace("'", "''")
                                ' Example: prefix text A-, suffix All and code 123 give like
                                ' 'A-123%'.
                                _Select_Przypadek_Do = "%'"
                            ElseIf RB_Prze_TXT.Checked = True And RB_Przy_TXT.Checked = True Then
                                ' Example: prefix A-, suffix -X and code 123 give like 'A-123-X'.
                                _Select_Przypadek_Od = " like '" & TextBox_Prze.Text.Trim.Replace("'", "''")
                                _Select_Przypadek_Do = TextBox_Przy.Text.Trim().Replace("'", "''") & "'"
                            End If
                        End If

                        ' Two kinds of column never write. One is the key column __Kod__, compared
                        ' case-insensitively. The other is any column whose header cell back
                        ' colour is red, so that colour is the switch that keeps a price column
                        ' out of the save.
                        If _Column.Name.Trim.ToUpper <> "__Kod__".ToUpper And DataGridView1.Columns(_Column.Index).HeaderCell.Style.BackColor <> Color.Red Then

                            ' This query both checks that at least one product matches and fetches
                            ' the value of price number 1 (TwC_TwCNumer = 1). That value is the
                            ' denominator of the margin calculation below. The query repeats for
                            ' every eligible column of the row, so a missing product is reported
                            ' once per such column.
                            Dim _Sprawdz As Data.DataTable = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("CDN.TwrCeny.TwC_Wartosc", "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId",
                                                                                            "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = 1)", "", False, 0)

                            If _Sprawdz.Rows.Count > 0 Then

                                'Aktualizuję ceny dla wszystkich towarów

                                If Not IsDBNull(_row.Cells(_Column.Index).Value) Then

                                    ' The same text goes to the three status calls and to the log
                                    ' call. It includes the match clause and the column name, so
                                    ' each written cell can be traced afterwards.
                                    Form_Status_Dodaj_Opis("Aktualizuję towar => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & " - " & _Column.Name, False, "", False, False)
                                    Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Info, "Aktualizuję towar => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & " - " & _Column.Name, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0, -1, 14, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Domyslne, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0)
                                    TSL_Status_Ustaw_Ikone(My.Resources.Resources.STOPY_16x16, "Aktualizuję towar => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & " - " & _Column.Name, False, False)
                                    LOG_Zapisz_do_LOGu("Aktualizuję towar => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & " - " & _Column.Name, "", "Ścieżka do plików LOG")

                                    ' Columns whose name begins with the _Przedrostek_Waluty text,
                                    ' compared case-insensitively, hold a currency code rather
                                    ' than a price. Mid takes as many leading characters as the
                                    ' prefix has, so a column name shorter than the prefix cannot
                                    ' match.
                                    If Mid(_Column.Name.Trim.ToUpper, 1, _Przedrostek_Waluty.Length).ToUpper = _Przedrostek_Waluty.ToUpper Then

                                        If Not IsDBNull(_row.Cells(_Column.Index).Value) Then

                                            ' The currency cell value, trimmed, upper-cased and
                                            ' with apostrophes doubled, becomes TwC_Waluta for the
                                            ' price number held in the column's Tag. The Tag is
                                            ' concatenated as it is, so every writing column must
                                            ' carry its numeric price number in Tag.
                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Waluta = '" & _row.Cells(_Column.Index).Value.ToString.Trim.ToUpper.Replace("'", "''") & "'" _
                                                                                        & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                        & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                            ' Light green marks a cell that has been sent to the
                                            ' database. It is used for currency columns here and
                                            ' for price columns further down.
                                            _row.Cells(_Column.Index).Style.BackColor = Color.LightGreen
                                            _row.Cells(_Column.Index).Style.ApplyStyle(_row.Cells(_Column.Index).Style)

                                        End If

                                    Else

                                        ' The price cell is read as a Double; DBNull cells never
                                        ' reach this point because of the check above. _Marza and
                                        ' _Marza_w_sto stay 0 unless the column is a price other
                                        ' than number 1.
                                        Dim _Cena_Bez_Marzy As Double = JK_Bibliotekax_4.Module_JK_Funkcje.JK_Null(_row.Cells(_Column.Index).Value, 0)
                                        Dim _Marza As Double = 0
                                        Dim _Marza_w_sto As Double = 0

                                        ' Price number 1 is the base that margins are measured
                                        ' against, so it gets no margin of its own. For it, both
                                        ' margin values are written as 0 whenever its price is
                                        ' non-zero.
                                        If _Column.Tag <> 1 Then

                                            Try
                                                ' Markup over the base in percent, rounded to 2
                                                ' places: (price / base - 1) * 100. Example: base 80
                                                ' and cell 100 give (1.25 - 1) * 100 = 25.00. The
                                                ' division is late-bound on the cell and table
                                                ' objects, so a value that cannot be divided raises
                                                ' an exception and lands in the Catch.
                                                _Marza = Math.Round(((_row.Cells(_Column.Index).Value / _Sprawdz.Rows(0).Item("TwC_Wartosc")) - 1) * 100, 2)

                                            Catch ex As Exception
                                                'Błąd

                                                Form_Status_Dodaj_Opis("#CBłąd obliczania marży => CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value, False, "", False, False)
                                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Aktualizuję towar => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16, "Błąd obliczania marży => CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value)
                                                ' A failed calculation is reported as an error but
                                                ' does not stop the save. The price is still written
                                                ' below, with this margin left at 0.
                                                Czy_Blad = True

                                            End Try

                                            Try
                                                ' Margin as a share of the selling price: (price -
                                                ' base) / price * 100, rounded to 2 places. Example:
                                                ' base 80 and price 100 give 20 / 100 * 100 = 20.00,
                                                ' against a markup of 25.00 for the same pair.
                                                _Marza_w_sto = Math.Round(((_Cena_Bez_Marzy - _Sprawdz.Rows(0).Item("TwC_Wartosc")) / _Cena_Bez_Marzy) * 100, 2)

                                            Catch ex As Exception
                                                'Błąd

                                                Form_Status_Dodaj_Opis("#CBłąd obliczania marży w 100 => CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value, False, "", False, False)
                                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Błąd obliczania marży w 100 => CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16, "Błąd obliczania marży w 100 => CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value)
                                                Czy_Blad = True

                                            End Try

                                        End If

                                        ' A zero price takes the other branch. That branch writes
                                        ' only the value and leaves TwC_Marza and TwC_MarzaWStu as
                                        ' they were.
                                        If _Cena_Bez_Marzy <> 0 Then

                                            ' Each margin is capped at 999.99 from above only;
                                            ' negative values pass through unchanged. Example:
                                            ' base 10 and price 200 give a markup of 1900, written
                                            ' as 999.99, while the margin-in-hundred of 95 is
                                            ' written as is. Replace turns a current-culture
                                            ' decimal comma into a dot so each number is a valid
                                            ' SQL literal.
                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = " & Replace(_Cena_Bez_Marzy.ToString, ",", ".") & ", TwC_Marza = " & Replace(IIf(_Marza > 999.99, 999.99, _Marza.ToString), ",", ".") & ", TwC_MarzaWStu = " & Replace(IIf(_Marza_w_sto > 999.99, 999.99, _Marza_w_sto.ToString), ",", ".") _
                                                                                    & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                    & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                        Else 'Jeżeli nie mam ceny bazowej

                                            ' With no price the value is still written, as 0, but
                                            ' the two margin columns are not touched.
                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = " & Replace(_Cena_Bez_Marzy.ToString, ",", ".") _
                                                                                  & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                  & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                        End If

                                        'Uwzględniaj dodatkowe wyliczenia
                                        If Czy_Dodatkowe_Dzialania = True Then

                                            'Dodatkowe działania

                                            Dim Tablica_Wyb_Akcja As Data.DataTable = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("DfC_Nazwa", "CDN.DefCeny", "(DfC_Lp = " & _Column.Tag & ")", "", False, 0)
                                            'Cena, od której liczymy
                                            Dim Tablica_Cena_Z As Data.DataTable
                                            'Cena aktualizowana
                                            Dim Tablica_Cena_Do As Data.DataTable
                                            'Cena kontrolna
                                            Dim Tablica_Cena_Kontroln As Data.DataTable

                                            ' Tablica_Wyb_Akcja holds the DfC_Nazwa of the price
                                            ' definition whose DfC_Lp equals this column's Tag. It
                                            ' is read through Rows(0) without a count check, so a
                                            ' definition must exist for every Tag written. Every
                                            ' row of the rule grid _dgv is then scanned, so
                                            ' several rules for the same price run one after
                                            ' another in grid order.
                                            For iW As Integer = 0 To _dgv.Rows.Count - 1

                                                ' A rule row is chosen when its Column1 holds the
                                                ' target price name. Both sides are trimmed and
                                                ' upper-cased, so case and spacing do not matter.
                                                ' Rows naming any other price fall through the
                                                ' Select Case untouched.
                                                Select Case _dgv.Rows(iW).Cells("Column1").Value.ToString.Trim.ToUpper

                                                    Case Tablica_Wyb_Akcja.Rows(0).Item("DfC_Nazwa").ToString.Trim.ToUpper

                                                        TSL_Status_Ustaw_Ikone(My.Resources.Resources.Piorun_16x16_szary, "Wykonuję działania dodatkowe na cenie " & Tablica_Wyb_Akcja.Rows(0).Item("DfC_Nazwa").ToString.Trim.ToUpper & "...", False, False)
                                                        ' Column2 is a semicolon list: item 0 is the action,
                                                        ' item 1 the condition text and item 2 the control
                                                        ' price name. For the source-based actions, Column3
                                                        ' item 0 names the source price and item 1 holds the
                                                        ' percent or amount. Those actions index Column2
                                                        ' item 2, so Column2 must have at least three items.
                                                        Dim Akcja As String = _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(0).Trim

                                                        ' Actions are matched by exact, case-sensitive text.
                                                        ' An action text not listed here does nothing.
                                                        Select Case Akcja
                                                            ' Percent of source: the target is set to source *
                                                            ' (1 + p / 100), but only when the condition in
                                                            ' Column2 item 1 holds. Four condition texts are
                                                            ' recognised; any other text writes nothing.
                                                            Case "zmiana o procent % ceny bazowej"  '_Cena_z ----=== +% _Cena_do_1 ===---- _Cena_do_2 ====++---- % +
                                                                ' The source price is the stored value of the price
                                                                ' named in Column3 item 0. Its factor przelicznik is
                                                                ' 1 + Twr_Stawka / 100 when that definition has
                                                                ' DfC_Typ = 2, and 1 otherwise; for example,
                                                                ' Twr_Stawka 23 gives 1.23. All three tables are
                                                                ' later read at Rows(0) without a count check, so
                                                                ' each named price must exist for the matched
                                                                ' product.
                                                                Tablica_Cena_Z = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(0).Trim & "')", "", False, 0)

                                                                ' The target price is the definition named in
                                                                ' Column1, which is the one just written from the
                                                                ' sheet. Its value here is therefore already the
                                                                ' imported one, because the update above runs before
                                                                ' these lookups.
                                                                Tablica_Cena_Do = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column1").Value.ToString.Trim & "')", "", False, 0)

                                                                ' The control price is the definition named in
                                                                ' Column2 item 2, used only by the two control-price
                                                                ' conditions. When a LIKE pattern matches several
                                                                ' products, these tables hold one row per product.
                                                                ' Only the first row is compared, while the UPDATE
                                                                ' statements apply to every matched product.
                                                                Tablica_Cena_Kontroln = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(2).Trim & "')", "", False, 0)

                                                                ' Under this condition the target is rewritten only
                                                                ' when, on a common basis, it is currently above the
                                                                ' source. When only the source carries a factor, the
                                                                ' target is scaled by it. When only the target
                                                                ' carries one, the source is scaled instead.
                                                                ' Otherwise the raw values are compared.
                                                                If _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest wyższa od bazowej" Then
                                                                    'uaktualnij kolumne "Do", tylko jeśli jest taka potrzeba
                                                                    If Tablica_Cena_Z.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") < (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Z.Rows(0).Item("przelicznik")) Then

                                                                        ' Example: source 123 with factor 1.23, target 110
                                                                        ' with factor 1, and 10 in Column3 item 1. Because
                                                                        ' 123 < 110 * 1.23 = 135.3, the target becomes 123 *
                                                                        ' 1.1 = 135.3. The % sign is stripped and a comma
                                                                        ' turned into a dot, so both 10% and 2,5 are
                                                                        ' accepted.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Here the target carries the factor and the source
                                                                        ' does not, so the source is scaled. Example: source
                                                                        ' 100 with factor 1, target 130 with factor 1.23.
                                                                        ' Because 100 * 1.23 = 123 < 130, a 10 percent rule
                                                                        ' sets the target to 110.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' This raw comparison is reached when neither
                                                                        ' mixed-factor case applied, for instance when both
                                                                        ' factors are 1. Example: source 100 and target 105,
                                                                        ' both with factor 1. Because 100 < 105, a 10
                                                                        ' percent rule sets the target to 110.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest niższa od bazowej" Then 'domyślnie "_Cena_z" niższa od "Cena_do_1"

                                                                    ' The mirror condition with every comparison
                                                                    ' reversed: the target is rewritten only when, on
                                                                    ' the same basis, it is currently below the source.
                                                                    ' Example: source 120 with factor 1.23, target 90
                                                                    ' with factor 1. Because 120 > 90 * 1.23 = 110.7,
                                                                    ' the target is rewritten from the source.
                                                                    If Tablica_Cena_Z.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") > (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Z.Rows(0).Item("przelicznik")) Then

                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Target carries the factor: source 100 with factor
                                                                        ' 1 and target 110 with factor 1.23. Because 100 *
                                                                        ' 1.23 = 123 > 110, the target is rewritten.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Raw fallback: the target is written when the
                                                                        ' source is above it. Example: source 100 and target
                                                                        ' 95, both with factor 1.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest wyższa od ceny kontrolnej" Then

                                                                    ' The control-price conditions compare the control
                                                                    ' price, not the source, against the target using
                                                                    ' the same three-way basis logic. The written value
                                                                    ' still comes from the source. Example: control 100
                                                                    ' with factor 1.23 and target 90 with factor 1.
                                                                    ' Because 100 < 110.7, the target becomes source *
                                                                    ' (1 + p / 100).
                                                                    If Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") < (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Kontroln.Rows(0).Item("przelicznik")) Then

                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Here only the target carries the factor, so the
                                                                        ' control value is multiplied by it before the
                                                                        ' comparison.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Raw fallback for the control test: the target is
                                                                        ' written when the control is below it. The new
                                                                        ' value is still computed from the source price.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest niższa od ceny kontrolnej" Then

                                                                    ' The mirror of the previous condition: the target
                                                                    ' is written only when the control price, on the
                                                                    ' same basis, is above the target.
                                                                    If Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") > (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Kontroln.Rows(0).Item("przelicznik")) Then

                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' The control value is scaled by the target's factor
                                                                        ' and must exceed the target for a write.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Raw fallback: the target is written when the
                                                                        ' control exceeds it. The source still supplies the
                                                                        ' new value.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & "/100)))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                End If

                                                            ' Amount of source: the same three lookups and four
                                                            ' conditions as the percent case, but the new target
                                                            ' is source + amount. Column3 item 1 has any %
                                                            ' removed and its comma turned into a dot, so 5,50
                                                            ' adds 5.50.
                                                            Case "zmiana o kwotę ceny bazowej"
                                                                '_Cena_z ----=== +kwota _Cena_do_1 ===---- _Cena_do_2 ====++---- kwota +
                                                                Tablica_Cena_Z = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(0).Trim & "')", "", False, 0)

                                                                Tablica_Cena_Do = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column1").Value.ToString.Trim & "')", "", False, 0)

                                                                Tablica_Cena_Kontroln = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(2).Trim & "')", "", False, 0)

                                                                If _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest wyższa od bazowej" Then
                                                                    'uaktualnij kolumne "Do", tylko jeśli jest taka potrzeba
                                                                    If Tablica_Cena_Z.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") < (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Z.Rows(0).Item("przelicznik")) Then

                                                                        ' Example: source 100 with factor 1.23, target 90
                                                                        ' with factor 1, amount 5. Because 100 < 110.7, the
                                                                        ' target becomes 105.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Example: source 100 with factor 1, target 130 with
                                                                        ' factor 1.23, amount 5. Because 123 < 130, the
                                                                        ' target becomes 105.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Example: source 50 and target 60, both with factor
                                                                        ' 1, amount 5. Because 50 < 60, the target becomes
                                                                        ' 55. With a target of 40 nothing would be written.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest niższa od bazowej" Then 'domyślnie "_Cena_z" niższa od "Cena_do_1"

                                                                    ' In the amount variant this condition is wrapped in
                                                                    ' an outer raw test: nothing is written unless the
                                                                    ' source is strictly above the target before any
                                                                    ' factor is applied. The last inner test repeats the
                                                                    ' outer one, so once the outer test passes, exactly
                                                                    ' one of the three updates runs.
                                                                    If Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        If Tablica_Cena_Z.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") > (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Z.Rows(0).Item("przelicznik")) Then

                                                                            ' This branch runs only after the outer test has
                                                                            ' passed. Here the source carries the factor, and
                                                                            ' the target scaled by it must still be below the
                                                                            ' source.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        ElseIf Tablica_Cena_Z.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                            ' The source scaled by the target factor must exceed
                                                                            ' the target. Example: source 100 with factor 1,
                                                                            ' target 95 with factor 1.23. Because 123 > 95, the
                                                                            ' target becomes 100 + amount.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        ElseIf Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                            ' This test is the same as the outer one, so it
                                                                            ' catches every case the two factor branches did
                                                                            ' not.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        End If

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest wyższa od ceny kontrolnej" Then

                                                                    ' The outer raw test for the higher-than-control
                                                                    ' condition: the control value must be strictly
                                                                    ' below the target. As above, passing it always
                                                                    ' leads to one write, because the last inner test
                                                                    ' repeats it.
                                                                    If Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        If Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") < (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Kontroln.Rows(0).Item("przelicznik")) Then

                                                                            ' The control carries the factor and is compared
                                                                            ' with the target scaled by that factor.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        ElseIf Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                            ' The control, scaled by the target factor, must
                                                                            ' stay below the target.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        ElseIf Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                            ' This test repeats the outer one and catches every
                                                                            ' remaining case.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        End If

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest niższa od ceny kontrolnej" Then

                                                                    ' The outer raw test for the lower-than-control
                                                                    ' condition: the control must be strictly above the
                                                                    ' target. Once it passes, one of the three inner
                                                                    ' updates always runs.
                                                                    If Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        If Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") > (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Kontroln.Rows(0).Item("przelicznik")) Then

                                                                            ' The control carries the factor and must exceed the
                                                                            ' target scaled by it.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        ElseIf Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                            ' The control, scaled by the target factor, must
                                                                            ' exceed the target.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        ElseIf Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                            ' This test repeats the outer one and catches every
                                                                            ' remaining case.
                                                                            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = (" & Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc").ToString.Replace(",", ".") & " + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(1).Trim.Replace("%", ""), ",", ".") & ")" _
                                                                                                                                     & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                     & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                        End If

                                                                    End If

                                                                End If

                                                            ' Percent change of the target price itself. The
                                                            ' stored value, already the imported one, is
                                                            ' multiplied by 1 + p / 100, where p is the whole
                                                            ' Column3 text with % removed and comma turned into
                                                            ' dot. Example: 5% multiplies by 1.05 and -2,5 by
                                                            ' 0.975. No condition and no other price is
                                                            ' consulted.
                                                            Case "zmiana o procent %"
                                                                'Przechodzę do kolumn
                                                                'Aktualizuję tylko dla grupy ze stawkami , poruszam tylko jedną kolumne

                                                                JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString.Replace("%", ""), ",", ".") & "/100))" _
                                                                                                                         & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                         & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                            ' Adds the whole Column3 text, with comma turned
                                                            ' into dot, to the stored target value. Unlike the
                                                            ' percent case no % sign is stripped, so Column3
                                                            ' must hold a plain number. Example: 2,5 gives
                                                            ' TwC_Wartosc + 2.5.
                                                            Case "zmiana o kwotę"
                                                                'Przechodzę do kolumn
                                                                'Aktualizuję tylko dla grupy ze stawkami , poruszam tylko jedną kolumne

                                                                JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc + " & Replace(_dgv.Rows(iW).Cells("Column3").Value.ToString, ",", ".") _
                                                                                                                         & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                         & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                            ' In the margin case the source row also supplies
                                                            ' TwC_Marza. The target's stored value is multiplied
                                                            ' by 1 + TwC_Marza / 100 of that source price. The
                                                            ' same four conditions and basis tests as the
                                                            ' percent case decide whether anything is written.
                                                            Case "zmiana o marżę ceny bazowej" 'powinna byc i to dla wyliczanych od bazowej bo inaczej policzy wiecej niż gdyby było z BAZOWEJ
                                                                'Przechodzę do kolumn
                                                                'Aktualizuję tylko dla grupy ze stawkami , poruszam tylko jedną kolumne

                                                                'Sprawdz czy aktualizowana jest bazowa, a przeliczanych jest na podstawie bazowej NIE ZAKTYUALIZUJ !!!!
                                                                'Sprawdź czy aktualizowana była cena wyliczana wyżej od bazowej, pod bazową (NIE zaktualizuje), nic nie zrób.

                                                                Tablica_Cena_Z = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc, TwC_Marza",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column3").Value.ToString.Split(";")(0).Trim & "')", "", False, 0)

                                                                ' The target lookup matches the other cases; only
                                                                ' the source lookup above reads the extra TwC_Marza
                                                                ' column.
                                                                Tablica_Cena_Do = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column1").Value.ToString.Trim & "')", "", False, 0)

                                                                Tablica_Cena_Kontroln = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("case when DfC_Typ = 2 then (1 + (Twr_Stawka / 100)) else 1 end as przelicznik, TwC_Wartosc",
                                                                                                                                   "CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId INNER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp",
                                                                                                                                   "(CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (DfC_Nazwa = '" & _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(2).Trim & "')", "", False, 0)

                                                                ' The higher-than-source condition, with the same
                                                                ' three basis branches as in the percent case.
                                                                If _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest wyższa od bazowej" Then
                                                                    'uaktualnij kolumne "Do", tylko jeśli jest taka potrzeba
                                                                    If Tablica_Cena_Z.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") < (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Z.Rows(0).Item("przelicznik")) Then

                                                                        ' Example: source TwC_Marza 25 makes the statement
                                                                        ' TwC_Wartosc * (1 + (25/100)), so a target of 80
                                                                        ' becomes 100. Replace converts the margin to text
                                                                        ' in the current culture before a comma is swapped
                                                                        ' for a dot.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Only the target carries the factor, so the source
                                                                        ' is scaled by it. On a write, the target is again
                                                                        ' raised by the source's margin.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Raw fallback: the target is raised by the source
                                                                        ' margin when it is above the source.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest niższa od bazowej" Then 'domyślnie "_Cena_z" niższa od "Cena_do_1"

                                                                    ' The lower-than-source condition: all comparisons
                                                                    ' are reversed and the write itself is the same
                                                                    ' margin multiplication.
                                                                    If Tablica_Cena_Z.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") > (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Z.Rows(0).Item("przelicznik")) Then

                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' The source, scaled by the target factor, must
                                                                        ' exceed the target for the margin to be applied.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Z.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Raw fallback: the source must be above the target.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest wyższa od ceny kontrolnej" Then

                                                                    ' The control price decides, but the multiplier is
                                                                    ' still the source price's TwC_Marza.
                                                                    If Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") < (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Kontroln.Rows(0).Item("przelicznik")) Then

                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' The control, scaled by the target factor, must be
                                                                        ' below the target.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") < Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Raw fallback: the control must be below the
                                                                        ' target.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If

                                                                ElseIf _dgv.Rows(iW).Cells("Column2").Value.ToString.Split(";")(1).Trim = "wyliczana jest niższa od ceny kontrolnej" Then

                                                                    ' The lower-than-control condition, with every
                                                                    ' comparison reversed.
                                                                    If Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") > 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") = 1 AndAlso Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") > (Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Kontroln.Rows(0).Item("przelicznik")) Then

                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("przelicznik") = 1 And Tablica_Cena_Do.Rows(0).Item("przelicznik") > 1 AndAlso (Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") * Tablica_Cena_Do.Rows(0).Item("przelicznik")) > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' The control, scaled by the target factor, must
                                                                        ' exceed the target.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    ElseIf Tablica_Cena_Kontroln.Rows(0).Item("TwC_Wartosc") > Tablica_Cena_Do.Rows(0).Item("TwC_Wartosc") Then

                                                                        ' Raw fallback: the control must exceed the target.
                                                                        JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Wartosc = TwC_Wartosc * (1 + (" & Replace(Tablica_Cena_Z.Rows(0).Item("TwC_Marza"), ",", ".") & "/100))" _
                                                                                                                                 & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                                 & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                                    End If
                                                                End If

                                                                JK_Bibliotekax_4.Module_JK_Funkcje.oo()

                                                            ' Sets TwC_Waluta of the target price to the
                                                            ' trimmed, upper-cased Column3 text, with no
                                                            ' condition attached.
                                                            Case "ustaw walutę"

                                                                JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("UPDATE CDN.TwrCeny SET TwC_Waluta = '" & _dgv.Rows(iW).Cells("Column3").Value.ToString.Trim.ToUpper & "'" _
                                                                                                                          & " FROM CDN.TwrCeny INNER JOIN CDN.Towary ON CDN.TwrCeny.TwC_TwrID = CDN.Towary.Twr_TwrId" _
                                                                                                                          & " WHERE (CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do & ") AND (CDN.TwrCeny.TwC_TwCNumer = " & _Column.Tag & ")", False, 0)

                                                        End Select

                                                End Select

                                            Next

                                        End If

                                        'Koloruj taką cenę
                                        _row.Cells(_Column.Index).Style.BackColor = Color.LightGreen
                                        ' The cell is marked light green after the extra actions
                                        ' too. A written price cell is therefore green whether or
                                        ' not any rule applied to it.
                                        _row.Cells(_Column.Index).Style.ApplyStyle(_row.Cells(_Column.Index).Style)

                                    End If

                                End If

                            Else

                                ' No matching product is a warning, not an error. It sets only
                                ' Czy_Ostrzezenia, and nothing is written for this column.
                                Form_Status_Dodaj_Opis("#PNie znalazłem towaru => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do, False, "", False, False)
                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Warning, "Nie znalazłem towaru => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Tlo_Czerwone, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16, "Nie znalazłem towaru => CDN.Towary." & _Opis_Do_Zapisu & _Select_Przypadek_Od & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & _Select_Przypadek_Do, False, False)
                                Czy_Ostrzezenia = True

                            End If
                        End If
                    End If
                Next

                JK_Bibliotekax_4.Module_JK_Funkcje.oo()

            Else
                'RB_Rabaty.Checked

                If _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim <> "" Or _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim <> "" Then

                    ' Discount mode handles a row when either __Kod__ or GR_KNT is non-empty after
                    ' removing apostrophes. One RB__ option is expected to be checked. With none
                    ' checked, the row is only announced and nothing is written.
                    Form_Status_Dodaj_Opis("Aktualizuję : |Kod = " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "    |GR_KNT = " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                    TSL_Status_Ustaw_Ikone(My.Resources.Resources.STOPY_16x16, "Aktualizuję : |Kod = " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "    |GR_KNT = " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)

                    ' Option 1, a contractor group. The group is found in cdn.Grupy by the GR_KNT
                    ' name with Gru_Typ = 31. Its Gru_GruID becomes Rab_PodmiotId under Rab_Typ 1,
                    ' with no product and an empty currency.
                    If RB__1.Checked = True Then
                        'Promocja dla grupy kontrahentów ---------------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        If Tablica_do_Select.Rows.Count > 0 Then

                            ' The code updates first and inserts only when the update call returns
                            ' 0. The update WHERE and the inserted key columns (Rab_Typ,
                            ' Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Waluta) must stay in
                            ' step, or a repeated import inserts another record instead of
                            ' updating. Empty Data_Od and Data_Do cells fall back to fixed
                            ' earliest and latest dates. Discounts go through Liczba_Sql, so a
                            ' blank one becomes 0.
                            If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 1 and Rab_TwrId is null and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & Tablica_do_Select.Rows(0).Item("Gru_GruID") & " and Rab_Waluta = '' ", False, 0) = 0 Then

                                ' Insert column order is Rab_DataOd, Rab_DataDo, Rab_Typ,
                                ' Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId,
                                ' Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis. Here
                                ' that gives type 1, Rab_TypCenyNB 1, no product, subject type 1,
                                ' the group id, both discounts, price 0 and an empty currency. A
                                ' return above 0 marks the row.
                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                    "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 1,1,Null,1," & Tablica_do_Select.Rows(0).Item("Gru_GruID") & "," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                    Koloruj_Cele(_row)
                                End If
                            Else
                                ' A non-zero update result also marks the row, so the mark covers
                                ' both write paths. An insert that returns 0 or less leaves the
                                ' row unmarked and raises no error.
                                Koloruj_Cele(_row)
                            End If

                        Else
                            ' A missing group counts as an error: Czy_Blad is set and the row is
                            ' skipped, but the loop goes on to the next row.
                            Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True
                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__2.Checked = True Then
                        'Promocja dla kontrahenta ----------------------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("knt_kntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked = True, " knt_kod = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", " Knt_Nip = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)

                        ' Option 2, one contractor, found in cdn.Kontrahenci by code when
                        ' RB_KNT_Kod is checked and by tax number otherwise. For the tax number,
                        ' spaces and dashes are removed first, so 123-456-78-90 is searched as
                        ' 1234567890.
                        If Tablica_do_Select.Rows.Count > 0 Then

                            ' Stored under Rab_Typ 2, with the contractor id as Rab_PodmiotId and
                            ' no product. The update-then-insert rules are the same as for option
                            ' 1.
                            If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 2 and Rab_TwrId is null and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & Tablica_do_Select.Rows(0).Item("knt_kntID") & " and Rab_Waluta = '' ", False, 0) = 0 Then

                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                    "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 2,1,Null,1," & Tablica_do_Select.Rows(0).Item("knt_kntID") & "," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                    Koloruj_Cele(_row)
                                End If
                            Else
                                Koloruj_Cele(_row)
                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak kontrahenta: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak kontrahenta: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak kontrahenta: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__3.Checked = True Or RB__9.Checked Then
                        'Promocja dla towaru dla grupy kontrahentów ----------------------------------------------------------------------------------------------------

                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Options 3 and 9 both write Rab_Typ 3: a contractor group from GR_KNT
                        ' combined with a product group from __Kod__. The product group is looked
                        ' up only after the contractor group has been found.
                        If Tablica_do_Select.Rows.Count > 0 Then

                            ' The group id is kept in a local because the product-group lookup on
                            ' the next line overwrites Tablica_do_Select.
                            Dim _numer_Gru_Knt As Integer = Tablica_do_Select.Rows(0).Item("Gru_GruID")

                            ' Product groups are found in cdn.TwrGrupy by TwG_Kod equal to the
                            ' trimmed code, restricted to TwG_GIDTyp and TwG_GrOTyp both being
                            ' -16. Their TwG_GIDNumer becomes Rab_TwrId.
                            Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("TwG_GIDNumer", "cdn.TwrGrupy", " (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16) and TwG_Kod = N'" & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                            If Tablica_do_Select.Rows.Count > 0 Then
                                Dim _numer_Gru_Twr As Integer = Tablica_do_Select.Rows(0).Item("TwG_GIDNumer")

                                ' The key for this type is the product-group number in Rab_TwrId
                                ' plus the contractor-group id in Rab_PodmiotId, with subject type
                                ' 1 and an empty currency.
                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 3 and Rab_TwrId = " & _numer_Gru_Twr & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & _numer_Gru_Knt & " and Rab_Waluta = '' ", False, 0) = 0 Then

                                    If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                        "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 3,1," & _numer_Gru_Twr & ",1," & _numer_Gru_Knt & "," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                        Koloruj_Cele(_row)
                                    End If
                                Else
                                    Koloruj_Cele(_row)
                                End If

                            Else
                                ' A missing product group is reported with the __Kod__ value. A
                                ' missing contractor group, further down, is reported with the
                                ' GR_KNT value.
                                Form_Status_Dodaj_Opis("#CBrak grupy towarowej: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy towarowej: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy towarowej: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                                Czy_Blad = True

                            End If

                        Else 'Else od grupy kontrahentów
                            Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__4.Checked = True Then
                        'Promocja dla towaru dla grupy kontrahentów ----------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Option 4, a contractor group with a single product. The product is
                        ' matched exactly, with a trimmed code, on the column chosen in
                        ' ComboBox_Odszukaj. The prefix and suffix LIKE options of price mode do
                        ' not apply here.
                        If Tablica_do_Select.Rows.Count > 0 Then
                            Dim _numer_Gru_Knt As Integer = Tablica_do_Select.Rows(0).Item("Gru_GruID")

                            Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Twr_TwrID", "cdn.Towary", "CDN.Towary." & _Opis_Do_Zapisu & " = N'" & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                            If Tablica_do_Select.Rows.Count > 0 Then

                                ' Stored under Rab_Typ 4, keyed by Twr_TwrID and the group id. The
                                ' WHERE lists Rab_PodmiotId before Rab_PodmiotTyp, which does not
                                ' change which record matches.
                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 4 and Rab_TwrId = " & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & " and Rab_PodmiotId = " & _numer_Gru_Knt & " and Rab_PodmiotTyp = 1 and Rab_Waluta = '' ", False, 0) = 0 Then

                                    If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                        "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 4,1," & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & ",1," & _numer_Gru_Knt & "," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                        Koloruj_Cele(_row)
                                    End If
                                Else
                                    Koloruj_Cele(_row)
                                End If

                            Else
                                Form_Status_Dodaj_Opis("#CBrak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                                Czy_Blad = True

                            End If

                        Else 'Else od Grupy kontrahentów
                            Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__5.Checked = True Then
                        'Promocja dla grupy towarów dla kontrahenta ---------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("TwG_GIDNumer", "cdn.TwrGrupy", " (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16) and TwG_Kod = N'" & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Option 5 swaps the roles used in option 3. The product group comes from
                        ' __Kod__, and a single contractor, found by code or tax number from
                        ' GR_KNT, is the subject. It is stored as Rab_Typ 5.
                        If Tablica_do_Select.Rows.Count > 0 Then
                            ' The group number is saved before Tablica_do_Select is reused for the
                            ' contractor lookup.
                            Dim _numer_Gru_Twr As Integer = Tablica_do_Select.Rows(0).Item("TwG_GIDNumer")

                            Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("knt_kntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked = True, " knt_kod = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", " Knt_Nip = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)

                            If Tablica_do_Select.Rows.Count > 0 Then

                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 5 and Rab_TwrId = " & _numer_Gru_Twr & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & Tablica_do_Select.Rows(0).Item("Knt_KntID") & " and Rab_Waluta = '' ", False, 0) = 0 Then

                                    If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                        "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 5,1," & _numer_Gru_Twr & ",1," & Tablica_do_Select.Rows(0).Item("knt_kntID") & "," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                        Koloruj_Cele(_row)
                                    End If
                                Else
                                    Koloruj_Cele(_row)
                                End If

                            Else
                                Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                                Czy_Blad = True

                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__6.Checked = True Or RB__10.Checked Then
                        'Promocja dla towaru dla kontrahenta ----------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("knt_kntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked = True, " knt_kod = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", " Knt_Nip = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)

                        ' Options 6 and 10 both write Rab_Typ 6: a single contractor from GR_KNT,
                        ' found by code or tax number, with a single product from __Kod__ on the
                        ' selected column.
                        If Tablica_do_Select.Rows.Count > 0 Then
                            Dim _numer_Knt As Integer = Tablica_do_Select.Rows(0).Item("knt_kntID")

                            Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Twr_TwrID", "cdn.Towary", "CDN.Towary." & _Opis_Do_Zapisu & " = N'" & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                            If Tablica_do_Select.Rows.Count > 0 Then

                                ' The key is Twr_TwrID in Rab_TwrId and the contractor id in
                                ' Rab_PodmiotId, with subject type 1 and an empty currency.
                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 6 and Rab_TwrId = " & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & _numer_Knt & " and Rab_Waluta = '' ", False, 0) = 0 Then

                                    If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                        "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 6,1," & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & ",1," & _numer_Knt & "," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                        Koloruj_Cele(_row)
                                    End If
                                Else
                                    Koloruj_Cele(_row)
                                End If

                            Else
                                Form_Status_Dodaj_Opis("#CBrak towaru: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak towaru: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                                Czy_Blad = True

                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak kontrahena: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak kontrahena: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak kontrahena: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__7.Checked = True Then
                        'Grupa towarów -------------------------------------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("TwG_GIDNumer", "cdn.TwrGrupy", " (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16) and TwG_Kod = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Option 7, a product group with no subject. Unlike options 3 and 5, the
                        ' group code is read from GR_KNT, not __Kod__. Rab_PodmiotTyp and
                        ' Rab_PodmiotId are NULL, so the update matches them with "is null".
                        If Tablica_do_Select.Rows.Count > 0 Then

                            If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 7 and Rab_TwrId = " & Tablica_do_Select.Rows(0).Item("TwG_GIDNumer") & " and Rab_PodmiotTyp is null and Rab_PodmiotId is null and Rab_Waluta = '' ", False, 0) = 0 Then

                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                    "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 7,1," & Tablica_do_Select.Rows(0).Item("TwG_GIDNumer") & ",Null,Null," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                    Koloruj_Cele(_row)
                                End If
                            Else
                                Koloruj_Cele(_row)
                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__8.Checked = True Then
                        'Towar ---------------------------------------------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)

                        ' Option 8, a single product with no subject, stored under Rab_Typ 8. The
                        ' code goes into a plain quoted literal without trimming, so trailing
                        ' spaces in the cell take part in the match.
                        If Tablica_do_Select.Rows.Count > 0 Then

                            If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Rabat = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & " , Rab_RabatISklep = " & Liczba_Sql(_row.Cells("RabatISklep").Value) & " , Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 8 and Rab_TwrId = " & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & " and Rab_PodmiotTyp is null and Rab_PodmiotId is null and Rab_Waluta = '' ", False, 0) = 0 Then

                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                    "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 8,1," & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & ",Null,Null," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & "," & Liczba_Sql(_row.Cells("RabatISklep").Value) & ",0,''," & "'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "'", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                    Koloruj_Cele(_row)
                                End If
                            Else
                                Koloruj_Cele(_row)
                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__11.Checked = True Then
                        'Towar ---------------------------------------------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)

                        ' Option 11 writes a price, not a discount. Rabat_Cena goes into Rab_Cena,
                        ' both discount columns are inserted as 0, and Rab_Opis is inserted empty,
                        ' though the update does set it. Rab_TypCenyNB is 1 when RadioButton17 is
                        ' checked and 2 otherwise. The Waluta cell is part of the key, so one
                        ' product can hold a row per currency.
                        If Tablica_do_Select.Rows.Count > 0 Then

                            ' The update key includes Rab_TypCenyNB. Switching RadioButton17
                            ' between imports therefore inserts a second row instead of changing
                            ' the first.
                            If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Cena = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & ", Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 11 and Rab_TypCenyNB = " & IIf(RadioButton17.Checked = True, 1, 2) & " and Rab_TwrId = " & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & " and Rab_PodmiotTyp is null and Rab_PodmiotId is null and Rab_Waluta = '" & _row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "' ", False, 0) = 0 Then

                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                    "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 11," & IIf(RadioButton17.Checked = True, 1, 2) & "," & Tablica_do_Select.Rows(0).Item("Twr_TwrID") & ",Null,Null,0,0," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & ",'" & _row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "',''", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                    Koloruj_Cele(_row)
                                End If
                            Else
                                Koloruj_Cele(_row)
                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    ElseIf RB__12.Checked = True Then 'Grupa kontrahentów dla towarów
                        'Towar ---------------------------------------------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)

                        ' Option 12, a product price for a contractor group. The product is found
                        ' first and its id saved, then the group. Rab_PodmiotTyp stays NULL while
                        ' Rab_PodmiotId holds the group id.
                        If Tablica_do_Select.Rows.Count > 0 Then
                            Dim _Twr_TwrID As Integer = Tablica_do_Select.Rows(0).Item("Twr_TwrID")

                            Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                            If Tablica_do_Select.Rows.Count > 0 Then

                                ' This update key leaves out Rab_TypCenyNB. An existing row is
                                ' updated whatever RadioButton17 says and keeps its stored value;
                                ' only an insert takes the radio's value.
                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Cena = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & ", Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 12 and Rab_TwrId = " & _Twr_TwrID & " and Rab_PodmiotTyp is null and Rab_PodmiotId = " & Tablica_do_Select.Rows(0).Item("Gru_GruID") & " and Rab_Waluta = '" & _row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "' ", False, 0) = 0 Then

                                    If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                        "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 12," & IIf(RadioButton17.Checked = True, 1, 2) & "," & _Twr_TwrID & ",Null," & Tablica_do_Select.Rows(0).Item("Gru_GruID") & ",0,0," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & ",'" & _row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "',''", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                        Koloruj_Cele(_row)
                                    End If
                                Else
                                    Koloruj_Cele(_row)
                                End If

                            Else
                                Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                                Czy_Blad = True

                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                        'Jeden kontrahent dla wielu towarów
                    ElseIf RB__13.Checked = True Then
                        'Towar ---------------------------------------------------------------------------------------------------------------------------------------------
                        Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & _Opis_Do_Zapisu & " = '" & _row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)

                        ' Option 13, a product price for one contractor, with subject type 1. The
                        ' contractor code is not trimmed in this lookup, while the tax-number form
                        ' is trimmed.
                        If Tablica_do_Select.Rows.Count > 0 Then
                            Dim _Twr_TwrID As Integer = Tablica_do_Select.Rows(0).Item("Twr_TwrID")

                            Tablica_do_Select = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("Knt_KntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked = True, " knt_kod = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "") & "'", " Knt_Nip = N'" & _row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)

                            If Tablica_do_Select.Rows.Count > 0 Then

                                ' Keyed by product, contractor and the Waluta currency. As with
                                ' option 12, the update ignores Rab_TypCenyNB.
                                If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update cdn.rabaty set Rab_DataOd = '" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', Rab_DataDo = '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', Rab_Cena = " & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & ", Rab_Opis = N'" & _row.Cells("Opis").Value.ToString.Trim.Replace("'", "''") & "' where Rab_Typ = 13 and Rab_TwrId = " & _Twr_TwrID & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & Tablica_do_Select.Rows(0).Item("Knt_KntID") & " and Rab_Waluta = '" & _row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "' ", False, 0) = 0 Then

                                    If JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Insert("cdn.Rabaty", " Rab_DataOd, Rab_DataDo, Rab_Typ, Rab_TypCenyNB, Rab_TwrId, Rab_PodmiotTyp, Rab_PodmiotId, Rab_Rabat, Rab_RabatISklep, Rab_Cena, Rab_Waluta, Rab_Opis",
                                                                                        "'" & Tekst_Sql(IIf((_row.Cells("Data_Od").Value & "").ToString.Trim = "", "1900-01-01", _row.Cells("Data_Od").Value)) & "', '" & Tekst_Sql(IIf((_row.Cells("Data_Do").Value & "").ToString.Trim = "", "2999-12-31", _row.Cells("Data_Do").Value)) & "', 13," & IIf(RadioButton17.Checked = True, 1, 2) & "," & _Twr_TwrID & ",1," & Tablica_do_Select.Rows(0).Item("Knt_KntID") & ",0,0," & Liczba_Sql(_row.Cells("Rabat_Cena").Value) & ",'" & _row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "',''", "Rab_RabId", "Rab_RabId", False, 0) > 0 Then
                                        Koloruj_Cele(_row)
                                    End If
                                Else
                                    Koloruj_Cele(_row)
                                End If

                            Else
                                Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                                TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak grupy kontrahentów: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                                Czy_Blad = True

                            End If

                        Else
                            Form_Status_Dodaj_Opis("#CBrak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            TSL_Status_Ustaw_Ikone(My.Resources.Resources.Uwaga_16x16_czerwone, "Brak towaru: " & _row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, False)
                            Czy_Blad = True

                        End If
                        '-----------------------------------------------------------------------------------------------------------------------------------------------

                    End If

                End If

            End If

            ' Ilość goes up once for every grid row, whatever its mode or outcome.
            Ilość += 1

            ' In the demo version the check runs after the row has been written, so the loop stops
            ' once the counter exceeds 5. The sixth row is processed, then the message appears and
            ' Exit For leaves the row loop. The end-of-operation status below still runs.
            If _Czy_Wersja_Demo = True Then
                If Ilość > 5 Then
                    JK_Komunikat(JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Ikona.Uwaga, "Uwaga", "Wersja demo pozwala zaktualizować |tylko 5 pierwszych pozycji towarowych!||Przerywam dalszy import.", "", JK_Bibliotekax_4.JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Bibliotekax_4.JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Bibliotekax_4.JK_Funkcje_Graficzne._Button_Ikona.Brak, Nothing)
                    JK_Czy_Demo()
                    Exit For
                End If
            End If

        Next

#Region "Zakończenie Operacji"

        ' The closing messages run in every case, including after the demo stop. The icon is red
        ' when any error was flagged, otherwise orange when there were warnings, and otherwise
        ' green.
        Form_Status_Dodaj_Opis("Koniec aktualizacji cen / rabatów.", False, "", False, False)
        Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Info, "Koniec aktualizacji cen / rabatów.", JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Info, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Domyslne, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0)
        If Czy_Blad = True Then
            TSL_Status_Ustaw_Ikone(My.Resources.Resources.META_CZERWONA_16x16, "Koniec aktualizacji cen / rabatów z błedami!", False, False)
        ElseIf Czy_Ostrzezenia = True Then
            TSL_Status_Ustaw_Ikone(My.Resources.Resources.META_Pomaranczowa_16x16, "Koniec aktualizacji cen / rabatów z ostrzeżeniami!", False, False)
        Else
            TSL_Status_Ustaw_Ikone(My.Resources.Resources.META_ZIELONA_16x16, "Koniec aktualizacji cen / rabatów.", False, False)
        End If

#End Region
        ' A final Refresh repaints the grid so the light-green marks set during the loop are
        ' shown.
        DataGridView1.Refresh()
    End Sub


#End Region


End Class
