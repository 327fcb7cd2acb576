' Handles the mode switches and discount export on the form. The RB_Ceny and RB_Rabaty handlers
' swap checkbox images and store the chosen mode in each button's Tag. They also decide whether
' Panel_KNT, CheckBox1, the two group boxes and the export and delete buttons can be used. The six
' prefix and suffix handlers share the fields przed and przy, and each one rebuilds the
' Label_Wynik preview from both. Export and delete each wrap their worker call between showing and
' hiding the progress indicator, with JK_Powiedz(True) before the work and JK_Powiedz(False) after
' it.
Imports System.Data.SqlClient
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_Komunikat
Imports JK_Bibliotekax_4.Module_Pokaz_Form
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.module_jk_progres

Partial Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' Sets a light green back colour on one cell per DataGridView1 column, using the column's
    ''' Index as the cell index, so the row passed in needs at least as many cells as DataGridView1
    ''' has columns.
    ''' </summary>
    Private Sub Koloruj_Cele(ByVal pom_row As DataGridViewRow)
        For Each KC As DataGridViewColumn In DataGridView1.Columns
            pom_row.Cells(KC.Index).Style.BackColor = Color.LightGreen
            pom_row.Cells(KC.Index).Style.ApplyStyle(pom_row.Cells(KC.Index).Style)
        Next
    End Sub

    Private Sub DataGridView1_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles DataGridView1.RowPrePaint


    End Sub
    ''' <summary>
    ''' Price mode disables Panel_KNT and sets RB_Ceny.Tag to True and RB_Rabaty.Tag to False; it
    ''' leaves the export and delete buttons alone, because only RB_Rabaty's handler turns them off,
    ''' in its Else branch.
    ''' </summary>
    Private Sub RB_Ceny_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Ceny.CheckedChanged
        If RB_Ceny.Checked = True Then
            Panel_KNT.Enabled = False

            RB_Ceny.Tag = True
            RB_Rabaty.Tag = False

            ' Each mode handler puts the light gradient background on the other button only;
            ' neither handler changes the background of the button just checked.
            RB_Rabaty.BackgroundImage = My.Resources.Resources.Grad_niebieski_Jasny2
            RB_Rabaty.TextImageRelation = TextImageRelation.ImageBeforeText
            RB_Rabaty.ImageAlign = ContentAlignment.MiddleRight
            RB_Rabaty.Image = My.Resources.Resources.CheckBox_UnChecked_16x16
            RB_Ceny.TextImageRelation = TextImageRelation.ImageBeforeText
            RB_Ceny.ImageAlign = ContentAlignment.MiddleRight
            RB_Ceny.Image = My.Resources.Resources.CheckBox_Checked_16x16

            ' If CheckBox1 was checked, unchecking it fires CheckBox1_CheckedChanged, which
            ' disables both group boxes; here the user may tick it again, while discount mode
            ' locks it.
            CheckBox1.Checked = False
            CheckBox1.Enabled = True
        End If

    End Sub
    Private Sub RB_Rabaty_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Rabaty.CheckedChanged

        If RB_Rabaty.Checked = True Then
            Panel_KNT.Enabled = True
            RB_Ceny.Tag = False
            RB_Ceny.BackgroundImage = My.Resources.Resources.Grad_niebieski_Jasny2
            RB_Rabaty.Tag = True

            RB_Rabaty.TextImageRelation = TextImageRelation.ImageBeforeText
            RB_Rabaty.ImageAlign = ContentAlignment.MiddleRight
            RB_Rabaty.Image = My.Resources.Resources.CheckBox_Checked_16x16
            RB_Ceny.TextImageRelation = TextImageRelation.ImageBeforeText
            RB_Ceny.ImageAlign = ContentAlignment.MiddleRight
            RB_Ceny.Image = My.Resources.Resources.CheckBox_UnChecked_16x16
            ' In discount mode CheckBox1 is unchecked and disabled, so GroupBox1 and GroupBox2
            ' stay disabled for as long as this mode lasts.
            CheckBox1.Checked = False
            CheckBox1.Enabled = False

            ' Export and delete are reachable only while RB_Rabaty is checked; when it reports
            ' unchecked, the Else branch switches both buttons off again.
            Button_Eksportuj.Enabled = True
            Button_Kasuj_Rabaty.Enabled = True
        Else
            Button_Eksportuj.Enabled = False
            Button_Kasuj_Rabaty.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' GroupBox1 and GroupBox2 follow CheckBox1 exactly, being enabled when it is checked and
    ''' disabled when it is not.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
        Else
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
        End If

    End Sub
    Private Sub RB_Prze_Brak_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Prze_Brak.CheckedChanged
        If RB_Prze_Brak.Checked = True Then
            ' An empty prefix with przy set to "%" makes the preview read "<kolumna KOD>%".
            przed = ""

            Label_Wynik.Text = przed & "<kolumna KOD>" & przy

        End If
    End Sub
    Private Sub RB_Prze_All_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Prze_All.CheckedChanged
        If RB_Prze_All.Checked = True Then
            ' With przed "%" and an empty przy, the preview reads "%<kolumna KOD>".
            przed = "%"
            Label_Wynik.Text = przed & "<kolumna KOD>" & przy

        End If

    End Sub

    Private Sub RB_Prze_TXT_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Prze_TXT.CheckedChanged

        If RB_Prze_TXT.Checked = True Then
            ' The prefix is the trimmed text of TextBox_Prze read when this option gets checked;
            ' in this code later edits to the box change przed only when the option is checked
            ' again.
            przed = TextBox_Prze.Text.Trim
            Label_Wynik.Text = przed & "<kolumna KOD>" & przy

        End If

    End Sub
    Private Sub RB_Przy_Brak_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Przy_Brak.CheckedChanged
        If RB_Przy_Brak.Checked = True Then
            ' Each suffix handler sets przy and then rebuilds the preview from the current przed,
            ' so prefix and suffix can be chosen in any order.
            przy = ""
            Label_Wynik.Text = przed & "<kolumna KOD>" & przy

        End If
    End Sub
    Private Sub RB_Przy_All_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Przy_All.CheckedChanged
        If RB_Przy_All.Checked = True Then
            przy = "%"
            Label_Wynik.Text = przed & "<kolumna KOD>" & przy

        End If

    End Sub

    Private Sub RB_Przy_TXT_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Przy_TXT.CheckedChanged

        If RB_Przy_TXT.Checked = True Then
            ' Same as the prefix text option: the trimmed TextBox_Przy content is read only at the
            ' moment RB_Przy_TXT becomes checked.
            przy = TextBox_Przy.Text.Trim
            Label_Wynik.Text = przed & "<kolumna KOD>" & przy

        End If

    End Sub
    Private Sub Button_Eksportuj_Click(sender As Object, e As EventArgs) Handles Button_Eksportuj.Click
        ' The progress indicator is centred over DataGridView1 and hidden again after
        ' Eksportuj_Rabaty returns, including when the user cancels the save dialog.
        JK_Progres_Pokaz_Center_Control(Me, JK_Progres, DataGridView1)
        JK_Powiedz(True)

        Eksportuj_Rabaty()

        JK_Powiedz(False)
        JK_Progres_Ukryj(JK_Progres)
    End Sub
    Private Shared Function Pole_Csv(_Tekst As String) As String
        ' A field holding the separator, a quote or a line break is quoted, its quotes doubled.
        If _Tekst.IndexOfAny({";"c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then
            ' For example, ab;c comes back as "ab;c" in quotes, and He said "x" becomes "He said
            ' ""x""" in quotes; plain text is returned unchanged.
            Return _Tekst
        End If
        Return """" & _Tekst.Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' Only the first checked type option in the ElseIf chain is exported. Each branch passes
    ''' Tabela_Select a select list, a join, a filter and an ordering, followed by False, 0. Every
    ''' select list aliases its columns to KOD, GR_KNT, Wartość, Uwagi, Waluta, E_SklepRabat,
    ''' Rab_DataOd and Rab_DataDo, so the row loop below can read any type the same way.
    ''' </summary>
    Private Sub Eksportuj_Rabaty()
        Dim Rabaty As New DataTable
        ' If no type option is checked, Rabaty stays an empty table and the file name stays empty,
        ' so the result is a header line only.
        Dim pom_plik As String = ""

        If RB__1.Checked = True Then
            ' Type 1 puts the name of a group with Gru_Typ 31 into KOD and leaves GR_KNT empty. In
            ' every query a blank Rab_Waluta is exported as PLN.
            Rabaty = Tabela_Select("CDN.Grupy.Gru_Nazwa AS KOD, '' AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi,  CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Grupy ON CDN.Rabaty.Rab_PodmiotId = CDN.Grupy.Gru_GruID", "(CDN.Rabaty.Rab_Typ = 1) AND (CDN.Grupy.Gru_Typ = 31)", "Gru_Nazwa", False, 0)
            pom_plik = "Rabaty_1.csv"

        ElseIf RB__2.Checked = True Then
            ' Type 2 puts Knt_Kod or Knt_Nip into GR_KNT, depending on RB_KNT_Kod, and joins on
            ' both the id and PodmiotTyp. Rows are ordered by Knt_Kod even when the NIP is the
            ' value written out.
            Rabaty = Tabela_Select("'' AS KOD, " & IIf(RB_KNT_Kod.Checked, "CDN.Kontrahenci.Knt_Kod", "CDN.Kontrahenci.Knt_Nip") & " AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Kontrahenci ON CDN.Rabaty.Rab_PodmiotId = CDN.Kontrahenci.Knt_KntId AND CDN.Rabaty.Rab_PodmiotTyp = CDN.Kontrahenci.Knt_PodmiotTyp", "(CDN.Rabaty.Rab_Typ = 2) ", "Knt_Kod", False, 0)
            pom_plik = "Rabaty_2.csv"

        ElseIf RB__3.Checked = True Or RB__9.Checked = True Then
            ' Options 3 and 9 run the same query, filtered on Rab_Typ = 3, and differ only in the
            ' suggested file name.
            Rabaty = Tabela_Select("CDN.TwrGrupy.TwG_Kod AS KOD, CDN.Grupy.Gru_Nazwa AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Grupy ON CDN.Rabaty.Rab_PodmiotId = CDN.Grupy.Gru_GruID INNER JOIN CDN.TwrGrupy ON CDN.Rabaty.Rab_TwrId = CDN.TwrGrupy.TwG_GIDNumer", "(CDN.Grupy.Gru_Typ = 31) AND (CDN.TwrGrupy.TwG_GrOTyp = - 16) AND (CDN.TwrGrupy.TwG_GIDTyp = - 16) AND (CDN.Rabaty.Rab_Typ = 3)", "TwG_Kod, Gru_Nazwa", False, 0)

            ' This gives Rabaty_3.csv when RB__3 is checked and Rabaty_9.csv otherwise.
            pom_plik = "Rabaty_" & IIf(RB__3.Checked = True, "3", "9") & ".csv"

        ElseIf RB__4.Checked = True Then
            Rabaty = Tabela_Select("CDN.Towary.Twr_Kod AS KOD, CDN.Grupy.Gru_Nazwa AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Grupy ON CDN.Rabaty.Rab_PodmiotId = CDN.Grupy.Gru_GruID INNER JOIN CDN.Towary ON CDN.Rabaty.Rab_TwrId = CDN.Towary.Twr_TwrId", "(CDN.Grupy.Gru_Typ = 31) AND (CDN.Rabaty.Rab_Typ = 4)", "Twr_Kod, Gru_Nazwa", False, 0)
            pom_plik = "Rabaty_4.csv"

        ElseIf RB__5.Checked = True Then
            Rabaty = Tabela_Select("CDN.TwrGrupy.TwG_Kod AS KOD, " & IIf(RB_KNT_Kod.Checked, "CDN.Kontrahenci.Knt_Kod", "CDN.Kontrahenci.Knt_Nip") & " AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Kontrahenci ON CDN.Rabaty.Rab_PodmiotId = CDN.Kontrahenci.Knt_KntId AND CDN.Rabaty.Rab_PodmiotTyp = CDN.Kontrahenci.Knt_PodmiotTyp INNER JOIN CDN.TwrGrupy ON CDN.Rabaty.Rab_TwrId = CDN.TwrGrupy.TwG_GIDNumer", "(CDN.Rabaty.Rab_Typ = 5) AND (CDN.TwrGrupy.TwG_GIDTyp = - 16) AND (CDN.TwrGrupy.TwG_GrOTyp = - 16)", "TwG_Kod, Knt_Kod", False, 0)
            pom_plik = "Rabaty_5.csv"

        ElseIf RB__6.Checked = True Or RB__10.Checked = True Then
            ' Options 6 and 10 likewise share one query, filtered on Rab_Typ = 6, and differ only
            ' in the file name built on the next line.
            Rabaty = Tabela_Select("CDN.Towary.Twr_Kod AS KOD, " & IIf(RB_KNT_Kod.Checked, "CDN.Kontrahenci.Knt_Kod", "CDN.Kontrahenci.Knt_Nip") & " AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Kontrahenci ON CDN.Rabaty.Rab_PodmiotId = CDN.Kontrahenci.Knt_KntId AND CDN.Rabaty.Rab_PodmiotTyp = CDN.Kontrahenci.Knt_PodmiotTyp INNER JOIN CDN.Towary ON CDN.Rabaty.Rab_TwrId = CDN.Towary.Twr_TwrId", "(CDN.Rabaty.Rab_Typ = 6)", "Twr_Kod, Knt_Kod", False, 0)
            pom_plik = "Rabaty_" & IIf(RB__6.Checked = True, "6", "10") & ".csv"

        ElseIf RB__7.Checked = True Then
            Rabaty = Tabela_Select("'' AS KOD, CDN.TwrGrupy.TwG_Kod AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.TwrGrupy ON CDN.Rabaty.Rab_TwrId = CDN.TwrGrupy.TwG_GIDNumer", "(CDN.Rabaty.Rab_Typ = 7) AND (CDN.TwrGrupy.TwG_GIDTyp = - 16) AND (CDN.TwrGrupy.TwG_GrOTyp = - 16)", "TwG_Kod", False, 0)
            pom_plik = "Rabaty_7.csv"

        ElseIf RB__8.Checked = True Then
            Rabaty = Tabela_Select("CDN.Towary.Twr_Kod AS KOD, '' AS GR_KNT, CDN.Rabaty.Rab_Rabat AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Towary ON CDN.Rabaty.Rab_TwrId = CDN.Towary.Twr_TwrId", "(CDN.Rabaty.Rab_Typ = 8)", "Twr_Kod", False, 0)
            pom_plik = "Rabaty_8.csv"

        ElseIf RB__11.Checked = True Then
            ' Types 11 to 13 export Rab_Cena instead of Rab_Rabat as Wartość and add TypCenyNB.
            ' This is why the header and the row loop test the same three options to add one more
            ' column.
            Rabaty = Tabela_Select("CDN.Towary.Twr_Kod AS KOD, '' AS GR_KNT, CDN.Rabaty.Rab_Cena AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_TypCenyNB as TypCenyNB, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Towary ON CDN.Rabaty.Rab_TwrId = CDN.Towary.Twr_TwrId", "(CDN.Rabaty.Rab_Typ = 11)", "Twr_Kod", False, 0)
            pom_plik = "Rabaty_11.csv"

        ElseIf RB__12.Checked = True Then
            Rabaty = Tabela_Select("CDN.Towary.Twr_Kod AS KOD, CDN.Grupy.Gru_Nazwa AS GR_KNT, CDN.Rabaty.Rab_Cena AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_TypCenyNB as TypCenyNB, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Grupy ON CDN.Rabaty.Rab_PodmiotId = CDN.Grupy.Gru_GruID INNER JOIN CDN.Towary ON CDN.Rabaty.Rab_TwrId = CDN.Towary.Twr_TwrId", "(CDN.Grupy.Gru_Typ = 31) AND (CDN.Rabaty.Rab_Typ = 12)", "Twr_Kod, Gru_Nazwa", False, 0)
            pom_plik = "Rabaty_12.csv"

        ElseIf RB__13.Checked = True Then
            Rabaty = Tabela_Select("CDN.Towary.Twr_Kod AS KOD, " & IIf(RB_KNT_Kod.Checked, "CDN.Kontrahenci.Knt_Kod", "CDN.Kontrahenci.Knt_Nip") & " AS GR_KNT, CDN.Rabaty.Rab_Cena AS Wartość, CDN.Rabaty.Rab_Opis AS Uwagi, CASE WHEN Rab_Waluta = '' THEN 'PLN' ELSE Rab_Waluta END AS Waluta, CDN.Rabaty.Rab_RabatISklep AS E_SklepRabat, Rab_TypCenyNB as TypCenyNB, Rab_DataOd, Rab_DataDo", "CDN.Rabaty INNER JOIN CDN.Towary ON CDN.Rabaty.Rab_TwrId = CDN.Towary.Twr_TwrId INNER JOIN CDN.Kontrahenci ON CDN.Rabaty.Rab_PodmiotId = CDN.Kontrahenci.Knt_KntId AND CDN.Rabaty.Rab_PodmiotTyp = CDN.Kontrahenci.Knt_PodmiotTyp", "(CDN.Rabaty.Rab_Typ = 13)", "Twr_Kod, Knt_Kod", False, 0)
            pom_plik = "Rabaty_13.csv"
        End If

        ' The header has eight columns, or nine with TypNettoBrutto for types 11 to 13. This
        ' condition must match the one at the end of the row loop, or the header and the rows will
        ' have different column counts.
        Dim csv_tresc As String = "KOD;GR_KNT;Wartość;Uwagi;Waluta;E_SklepRabat;Data_Od;Data_Do" & IIf(RB__11.Checked Or RB__12.Checked Or RB__13.Checked, ";TypNettoBrutto", "") & vbCrLf


        For Each row As DataRow In Rabaty.Rows
            ' A KOD or GR_KNT value that IsNumeric accepts gets a leading apostrophe, so 00123 is
            ' written as '00123 while A1 stays A1. Wartość and E_SklepRabat have every dot turned
            ' into a comma, so 12.5 becomes 12,5. Waluta is written as it comes, without Pole_Csv.
            ' A date formatted as 1900-01-01 or 2999-12-31 becomes an empty field, and any other
            ' date is written as yyyy-MM-dd.
            csv_tresc &= (IIf(IsNumeric(row("KOD").ToString.Trim), "'", "") & Pole_Csv(row("KOD").ToString.Trim) & ";") &
                (IIf(IsNumeric(row("GR_KNT").ToString.Trim), "'", "") & Pole_Csv(row("GR_KNT").ToString.Trim) & ";") &
                 row("Wartość").ToString.Replace(".", ",") & ";" &
                 Pole_Csv(row("Uwagi").ToString.Trim) & ";" &
                 row("Waluta").ToString.Trim & ";" &
                 row("E_SklepRabat").ToString.Replace(".", ",") & ";" &
                    IIf(Format(row("Rab_DataOd"), "yyyy-MM-dd") = "1900-01-01" Or Format(row("Rab_DataOd"), "yyyy-MM-dd") = "2999-12-31", "", Format(row("Rab_DataOd"), "yyyy-MM-dd")) & ";" &
                    IIf(Format(row("Rab_DataDo"), "yyyy-MM-dd") = "1900-01-01" Or Format(row("Rab_DataDo"), "yyyy-MM-dd") = "2999-12-31", "", Format(row("Rab_DataDo"), "yyyy-MM-dd"))
            If RB__11.Checked Or RB__12.Checked Or RB__13.Checked Then
                ' TypCenyNB is appended as it comes, without trimming or Pole_Csv quoting.
                csv_tresc &= (";" & row("TypCenyNB"))
            End If

            ' Every record ends with CRLF, including the last one, so the file ends with a line
            ' break.
            csv_tresc &= vbCrLf
        Next


        ' The suggested name is empty when no type option was checked; in that case the text holds
        ' only the header.
        SaveFileDialog1.FileName = pom_plik

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Passing False for append replaces any existing file. If the dialog is cancelled,
            ' nothing is written and the built text is discarded.
            My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, csv_tresc, False)


        End If


    End Sub
    Private Sub Button_Kasuj_Rabaty_Click(sender As Object, e As EventArgs) Handles Button_Kasuj_Rabaty.Click
        ' Kasuj_Rabaty runs only when JK_Komunikat returns OK, after a red stop message that asks
        ' the user to confirm a database backup was made. Any other result leaves everything
        ' untouched, and the progress indicator is never shown.
        If JK_Komunikat(_Tlo.Tlo_Czerwone, _Ikona.Ikona_Stop_64,
                                "", "||Potwierdzam wykonanie kopii bazy przed uruchomieniem kasowania rabatów!||Brak potwierdzenia uniemożliwi skasowanie rabatów!",
                                "Potwierdzam wykonanie kopii.",
                                _Button_Ikona.Brak, "", _Button_Ikona.Button_Usuń,
                                True, -1, Windows.Forms.DialogResult.OK, -1, "", _Button_Ikona.Brak, Nothing) = JK_Komunikat_DialogResult_Enum.OK Then

            JK_Progres_Pokaz_Center_Control(Me, JK_Progres, DataGridView1)
            JK_Powiedz(True)
            Kasuj_Rabaty()
            JK_Powiedz(False)
            JK_Progres_Ukryj(JK_Progres)
        End If

    End Sub
End Class
