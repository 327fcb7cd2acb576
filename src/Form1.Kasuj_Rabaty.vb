Imports JK_Bibliotekax_4

Partial Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' For each grid row, looks up database IDs from the row's "__Kod__" and "GR_KNT" cells
    ''' according to the checked discount-type option, deletes the matching cdn.rabaty records, and
    ''' paints the row green when the delete call returns True. A lookup that finds nothing is
    ''' logged to the status text and the status tree, and the loop moves on to the next row. Only
    ''' the demo limit stops the loop early.
    ''' </summary>
    Private Sub Kasuj_Rabaty()
        ' Shows the progress control centred over the grid. It is hidden again at the end of the
        ' method, and also before the demo notice.
        JK_Bibliotekax_4.JK_Progres_Pokaz_Center_Control(Me, JK_Progres, DataGridView1)
        ' Selected cells are drawn with the selection colour, which would hide the green back
        ' colour that Koloruj_Cele sets, so the selection is cleared before any row is coloured.
        DataGridView1.ClearSelection()
        ' Repaints the grid so the cleared selection is visible before the loop starts.
        DataGridView1.Refresh()

        ' For types 4, 6, 8, 11, 12 and 13, Zakres is inserted into the SQL as a CDN.Towary column
        ' name, not as a value. With a selected value of "Twr_Kod" the condition reads
        ' CDN.Towary.Twr_Kod = N'<code>'.
        Dim Zakres As String = ComboBox_Odszukaj.SelectedValue


        ' Counts every row the loop visits, including blank rows and rows whose lookups fail. It
        ' is used only for the demo limit below.
        Dim Ilość As Integer = 0

        ' One table is reused for every lookup. A branch that needs two IDs therefore copies the
        ' first into a local Integer before the second Tabela_Select replaces the table.
        Dim tabela As New DataTable

        '-----------------------
        Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("Rozpoczynam aktualizację cen / rabatów...", False, "", False, False)
        ' The start entry goes in at level 0 with the info icon. Per-row errors are added below
        ' with level 4 and level 2 arguments.
        Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Info, "Rozpoczynam aktualizację cen / rabatów...", JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Info, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Domyslne, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0)
        '--------------------

        For Each row As DataGridViewRow In DataGridView1.Rows
            ' The loop runs inside the button's click handler, so the progress control is
            ' repainted by hand on each row to stay visible.
            JK_Progres.Refresh()

            ' In price mode none of the discount-type branches below run, so nothing is deleted
            ' for the row. The row still counts towards Ilość.
            If RB_Ceny.Checked Then
                JK_Bibliotekax_4.oo()
            Else
                ' A row is handled when either cell is non-blank after apostrophes are removed and
                ' spaces trimmed, so a cell holding only "'" counts as blank. Or evaluates both
                ' sides, so both cells must hold a value, since ToString is called on each. A row
                ' with both cells blank is skipped without a log entry.
                If row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim <> "" Or row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim <> "" Then   ' ---- i też Kod nie jest pusty!

                    ' Logs the code and group of the row before the type branch runs, so each
                    ' error entry below follows the row it belongs to.
                    Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("Aktualizuję : |Kod = " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "    |GR_KNT = " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)

                    ''2 -zakres Grupa nazwa to grupa kontr




                    '1 -grupy kontrahetów
                    '-Grupy odkrywa Nazwa z nagłówka=Gru_Nazwa
                    '-Wtedy  wczytaj tego typu rabaty rab-typ=1 oraz Prb_PodmiotiD =Gru_GruID 
                    '** Niezależnie od parametru  Grupa-kontr = nazwa grupy  depracowane
                    If RB__1.Checked Then
                        'Rabaty na grupy kontahentów
                        tabela = Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Only the first matching group is used. Names are compared after
                        ' apostrophes are removed, so "AB'C" in the grid is looked up as "ABC".
                        If tabela.Rows.Count > 0 Then
                            ' Type 1 deletes only group-wide records: no goods item (Rab_TwrId is
                            ' null), subject type 1, the found group ID, and an empty currency,
                            ' which the export writes as PLN.
                            If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 1 and Rab_TwrId is null and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & tabela.Rows(0)("Gru_GruID") & " and Rab_Waluta = '' ", False, 0) Then
                                ' The row turns green only when the delete call returns True. Any
                                ' other result leaves the row's colour unchanged and adds no log
                                ' entry here.
                                Call Koloruj_Cele(row)

                            End If
                        Else
                            ' Each error's status-text form carries the "#C" prefix, which the
                            ' start and end messages lack. The tree entry repeats the text without
                            ' it and uses the error icon.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__2.Checked Then
                        'Rabaty kontrahentów:
                        '-Wtedy odszukaj rabaty, dla których Rab_Typ = 2 oraz PodmiotiD  Knt_kntID = wartości z nagłówka zgodnie z filtrami opisanymi dla RB__2 xprimm
                        tabela = Tabela_Select("knt_kntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked, " knt_kod = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", " Knt_Nip = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)

                        ' The lookup above matches a contractor by code or by NIP, as RB_KNT_Kod
                        ' selects. For NIP, spaces and dashes are also removed, so "123-456 78 90"
                        ' is looked up as "1234567890".
                        If tabela.Rows.Count > 0 Then
                            ' Same record shape as type 1, but the subject ID is the contractor's
                            ' knt_kntID.
                            If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 2 and Rab_TwrId is null and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & tabela.Rows(0)("knt_kntID") & " and Rab_Waluta = '' ", False, 0) Then
                                Call Koloruj_Cele(row)
                            End If

                        Else
                            ' No contractor matched the code or NIP, so nothing is deleted for
                            ' this row.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak kontrahenta: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak kontrahenta: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__3.Checked Or RB__9.Checked Then

                        'Rabaty na rabaty na grupy towarowe dla grupy kontahenta o podad  nazwie :
                        '-Tu przyjmiemy że pod nazwą grupy rozumiemy Gru_Nazwa (z rodzaju GrupyKontrachentów  –GrupyTowarów)

                        'rabaty towarowe i grupowe ceny dla  grupy dla grupy konntra i grup


                        '-odszukaj tego typu grupy kontrahnetów Gru_Nazwa = xxxx z nagłówka 
                        '-3Odszukaj grupy towarowe (Gru_Nazwa = xxxx)
                        '-wtedy -wczytaj rabaty dla których Rab_Typ = 3 oraz Rbb_TwrId =Gru_GruID oraz Rbb_PodmiotiD =Gru_GruID 


                        'wczytuję GRUPĘ KONTRAHENTA z nagłówka Excela
                        tabela = Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Types 3 and 9 need both the customer group from GR_KNT and the goods
                        ' group whose TwG_Kod equals __Kod__. The goods group is searched for only
                        ' once the customer group is found.
                        If tabela.Rows.Count > 0 Then
                            ' Copied out because the next Tabela_Select replaces tabela.
                            Dim IdGrupyKontrahenta As Integer = tabela.Rows(0)("Gru_GruID")

                            'wczytuję GRUPĘ TOWARÓW
                            tabela = Tabela_Select("TwG_GIDNumer", "cdn.TwrGrupy", " (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16) and TwG_Kod = N'" & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)
                            ' Goods groups are limited to TwG_GIDTyp and TwG_GrOTyp of -16, the
                            ' same filter the export uses for these types.
                            If tabela.Rows.Count > 0 Then
                                Dim IdGrupyTowarow As Integer = tabela.Rows(0)("TwG_GIDNumer")

                                ' RB__3 and RB__9 both delete Rab_Typ 3 records. Here Rab_TwrId
                                ' holds the goods-group number, not a goods ID.
                                If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 3 and Rab_TwrId = " & IdGrupyTowarow & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & IdGrupyKontrahenta & " and Rab_Waluta = '' ", False, 0) Then
                                    Call Koloruj_Cele(row)
                                End If
                            Else
                                ' The customer group exists, but no goods group has this code.
                                Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy towarowej: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy towarowej: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            End If

                        Else
                            ' The customer group is missing, so the goods-group lookup does not
                            ' run.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__4.Checked Then
                        'rabaty towarowe i grupowe ceny dla  grupy towaru i  grupy kontrachentów:
                        '- odszukaj tego typu grupy kontrahentów Gru_Nazwa = xxxx z nagłówka 
                        'Rab_Typ =   4 something Wtedy -wczytaj tego typu rabaty Rab_TwrId =Twr_TwrID _TwrKod Rab_PodmiotId = gru_gruiD
                        'odszukaj towary => towar =_TwrKod

                        'wczytuję GRUPĘ KONTRAHENTA z nagłówka Excela
                        tabela = Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Type 4 pairs a customer group with a single goods item, which is found
                        ' through the Zakres column.
                        If tabela.Rows.Count > 0 Then
                            Dim IdGrupyKontrahenta As Integer = tabela.Rows(0)("Gru_GruID")

                            tabela = Tabela_Select("Twr_TwrID", "cdn.Towary", "CDN.Towary." & Zakres & " = N'" & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                            ' The goods lookup trims the code and uses an N'' Unicode literal,
                            ' like the group lookups.
                            If tabela.Rows.Count > 0 Then
                                ' The conditions are written in a different order, but they select
                                ' the same kind of record as the other branches: type 4, the goods
                                ' ID, the group ID, subject type 1 and an empty currency.
                                If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 4 and Rab_TwrId = " & tabela.Rows(0)("Twr_TwrID") & " and Rab_PodmiotId = " & IdGrupyKontrahenta & " and Rab_PodmiotTyp = 1 and Rab_Waluta = '' ", False, 0) Then
                                    Call Koloruj_Cele(row)
                                End If
                            Else
                                ' Only the goods item is missing. The customer group was found.
                                Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            End If
                        Else
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__5.Checked Then
                        'Rabaty grupowe/Ceny grupowe dla grupy towarów i kontrahenta:
                        'Odszukaj grupę towarów: TwG_GIDNumer) z Twg_kod _GrupyTowaru
                        'wczytaj grupy rabat/cen  dla grup towarów Rab_Typ = 5 oraz  Rab_TwrId =TwG_GIDNumer  ) i Kontrachenta  Knt_kod  lub Knt_nip 


                        'wczytuję GRUPĘ TOWARÓW
                        tabela = Tabela_Select("TwG_GIDNumer", "cdn.TwrGrupy", " (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16) and TwG_Kod = N'" & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                        ' Type 5 reverses the order: the goods group from __Kod__ is found first,
                        ' then the contractor from GR_KNT by code or NIP.
                        If tabela.Rows.Count > 0 Then
                            ' Saved before the contractor lookup replaces tabela.
                            Dim IdGrupyTowarow As Integer = tabela.Rows(0)("TwG_GIDNumer")

                            ' The same contractor lookup as type 2, so the same NIP normalisation
                            ' applies.
                            tabela = Tabela_Select("knt_kntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked, " knt_kod = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", " Knt_Nip = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)

                            If tabela.Rows.Count > 0 Then
                                ' Reads Knt_KntID although the select asked for knt_kntID. DataRow
                                ' column lookup falls back to a case-insensitive match, so both
                                ' names resolve to the same column.
                                If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 5 and Rab_TwrId = " & IdGrupyTowarow & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & tabela.Rows(0)("Knt_KntID") & " and Rab_Waluta = '' ", False, 0) Then
                                    Call Koloruj_Cele(row)
                                End If
                            Else
                                ' Reached when the goods group exists but no contractor matched.
                                Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            End If
                        Else
                            ' Reached when the goods group is missing. The contractor lookup does
                            ' not run.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__6.Checked Or RB__10.Checked Then

                        'Indywidualne Ceny towarowe dla kontrahenta pojedyncze ceny 
                        '-Odszukaj kontrahenta  Knt_kntID z GR_KNT
                        '-odszukaj towar Twr_TwrID := Twr_kod
                        '-wtedy odszukaj rabaty dla których  Rab_Typ = 6 oraz  Rab_TwrId =Twr_TwrID orazRab_PodmiotId :=Knt_kntID 

                        'wczytuję KONTRAHENTA z nagłówka Excela
                        tabela = Tabela_Select("knt_kntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked, " knt_kod = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", " Knt_Nip = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)

                        ' Types 6 and 10 both find the contractor first, then the goods item
                        ' through Zakres, and both delete Rab_Typ 6 records.
                        If tabela.Rows.Count > 0 Then
                            ' Saved before the goods lookup replaces tabela.
                            Dim IdKontrahenta As Integer = tabela.Rows(0)("knt_kntID")

                            tabela = Tabela_Select("Twr_TwrID", "cdn.Towary", "CDN.Towary." & Zakres & " = N'" & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)

                            If tabela.Rows.Count > 0 Then
                                ' Deletes subject type 1 records for the contractor ID with an
                                ' empty currency.
                                If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 6 and Rab_TwrId = " & tabela.Rows(0)("Twr_TwrID") & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & IdKontrahenta & " and Rab_Waluta = '' ", False, 0) Then
                                    Call Koloruj_Cele(row)
                                End If
                            Else
                                ' The contractor was found, but no goods item matched in the
                                ' Zakres column.
                                Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak towaru: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            End If

                        Else
                            ' No contractor matched, so the goods lookup is skipped.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak kontrahena: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak kontrahena: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__7.Checked Then
                        'Grupowe ceny/Rabaty grupowe - grupy rabatowe towarów 
                        'wybieramy grupę towarową   GR_KNT
                        tabela = Tabela_Select("TwG_GIDNumer", "cdn.TwrGrupy", " (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16) and TwG_Kod = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)
                        ' Type 7 reads the goods-group code from GR_KNT, not from __Kod__ as types
                        ' 3 and 5 do.
                        If tabela.Rows.Count > 0 Then
                            ' Type 7 records have no subject, so both subject columns must be
                            ' null. A record tied to a subject is not removed.
                            If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 7 and Rab_TwrId = " & tabela.Rows(0)("TwG_GIDNumer") & " and Rab_PodmiotTyp is null and Rab_PodmiotId is null and Rab_Waluta = '' ", False, 0) Then
                                Call Koloruj_Cele(row)
                            End If
                        Else
                            ' No goods group matched, so nothing is deleted.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__8.Checked Then
                        'Domyślne ceny/rabaty towarowe/ grupowe (pojedynczy towar oraz jego ceny):
                        ' -Odszukaj towar Twr_TwrID := Twr_kod 
                        ' -wtedy odszukaj rabaty dla których Rab_Typ = 8 oraz Rab_TwrId =Twr_TwrID 

                        tabela = Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & Zakres & " = '" & row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)
                        ' For types 8, 11, 12 and 13 the goods code is not trimmed and is written
                        ' as a plain '' literal, so spaces around the cell value are part of the
                        ' compared text.
                        If tabela.Rows.Count > 0 Then
                            ' Type 8 deletes default records for the goods item: no subject and an
                            ' empty currency.
                            If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 8 and Rab_TwrId = " & tabela.Rows(0)("Twr_TwrID") & " and Rab_PodmiotTyp is null and Rab_PodmiotId is null and Rab_Waluta = '' ", False, 0) Then
                                Call Koloruj_Cele(row)
                            End If
                        Else
                            ' No goods item matched the code, so nothing is deleted.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__11.Checked Then
                        'Domyślne ceny/rabaty towarowe/ grupowe (pojedynczy towar oraz jego ceny):
                        ' -Odszukaj towar Twr_TwrID := Twr_kod 
                        ' -wtedy odszukaj rabaty dla których Rab_Typ = 11 oraz Rab_TwrId =Twr_TwrID 

                        tabela = Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & Zakres & " = '" & row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)
                        ' Type 11 uses the same untrimmed goods lookup as type 8.
                        If tabela.Rows.Count > 0 Then
                            ' Unlike types 1 to 8, the currency comes from the row's Waluta cell,
                            ' with apostrophes doubled inside the literal. Rab_TypCenyNB is 1 when
                            ' RadioButton17 is checked and 2 otherwise. So a row with Waluta "EUR"
                            ' removes only EUR records of the chosen price type.
                            If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 11 and Rab_TypCenyNB = " & IIf(RadioButton17.Checked, 1, 2) & " and Rab_TwrId = " & tabela.Rows(0)("Twr_TwrID") & " and Rab_PodmiotTyp is null and Rab_PodmiotId is null and Rab_Waluta = '" & row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "' ", False, 0) Then
                                Call Koloruj_Cele(row)
                            End If
                        Else
                            ' No goods item matched, so nothing is deleted.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If

                    ElseIf RB__12.Checked Then
                        'Grupowe ceny rabatowanie - cena towarowa dla grupy kontrahentów
                        'Odszukaj towar i wszystkie ceny dla niej szukając : 
                        'Wtedy odszukaj rabaty dla których Rab_Typ = 12 oraz Rab_TwrId =Twr_TwrID 
                        'odnajdujemy Rab_PodmiotId = KGr_KGrID



                        tabela = Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & Zakres & " = '" & row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)
                        ' Type 12 finds the goods item first, then the customer group by name from
                        ' GR_KNT.
                        If tabela.Rows.Count > 0 Then
                            ' Saved before tabela is reused for the group lookup.
                            Dim IdTowaru As Integer = tabela.Rows(0)("Twr_TwrID")

                            tabela = Tabela_Select("Gru_GruID", "cdn.Grupy", " (Gru_Typ = 31) and Gru_Nazwa = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim & "'", "", False, 0)
                            If tabela.Rows.Count > 0 Then
                                ' Type 12 keeps Rab_PodmiotTyp null while Rab_PodmiotId holds the
                                ' group ID. It filters by the row's currency, as type 11 does, but
                                ' without a price-type condition.
                                If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 12 and Rab_TwrId = " & IdTowaru & " and Rab_PodmiotTyp is null and Rab_PodmiotId = " & tabela.Rows(0)("Gru_GruID") & " and Rab_Waluta = '" & row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "' ", False, 0) Then
                                    Call Koloruj_Cele(row)
                                End If
                            Else
                                ' Reached when the goods item exists but no customer group has the
                                ' GR_KNT name.
                                Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            End If

                        Else
                            ' The goods item is missing, so the group lookup is skipped.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If
                    ElseIf RB__13.Checked Then
                        'Ceny indywidualne jeżeli zadano kolumny to cenę obejmuje przy pobieraniu 
                        tabela = Tabela_Select("Twr_TwrID", "CDN.Towary", "(CDN.Towary." & Zakres & " = '" & row.Cells("__Kod__").Value.ToString.Replace("'", "") & "')", "", False, 0)
                        ' Type 13 finds the goods item first, then the contractor.
                        If tabela.Rows.Count > 0 Then
                            ' Saved before the contractor lookup replaces tabela.
                            Dim IdTowaru As Integer = tabela.Rows(0)("Twr_TwrID")
                            ' In code mode the contractor code is not trimmed, unlike the other
                            ' contractor lookups. The NIP path trims the value and strips spaces
                            ' and dashes.
                            tabela = Tabela_Select("Knt_KntID", "cdn.Kontrahenci", IIf(RB_KNT_Kod.Checked, " knt_kod = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "") & "'", " Knt_Nip = N'" & row.Cells("GR_KNT").Value.ToString.Replace("'", "").Trim.Replace(" ", "").Replace("-", "") & "'"), "", False, 0)
                            If tabela.Rows.Count > 0 Then
                                ' Deletes type 13 records for that goods item and contractor
                                ' (subject type 1) in the row's currency.
                                If Tabela_WykonajPolecenie("delete from cdn.rabaty where Rab_Typ = 13 and Rab_TwrId = " & IdTowaru & " and Rab_PodmiotTyp = 1 and Rab_PodmiotId = " & tabela.Rows(0)("Knt_KntID") & " and Rab_Waluta = '" & row.Cells("Waluta").Value.ToString.Trim.Replace("'", "''") & "' ", False, 0) Then
                                    Call Koloruj_Cele(row)
                                End If
                            Else
                                ' Reached when the goods item exists but no contractor matched.
                                Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak grupy kontrahentów: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                                Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak grupy kontrahentów: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                            End If
                        Else
                            ' The goods item is missing, so the contractor lookup is skipped.
                            Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("#CBrak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, False, "", False, False)
                            Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Error, "Brak towaru: " & row.Cells("__Kod__").Value.ToString.Replace("'", "").Trim, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_4, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Error, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_2)
                        End If


                    End If

                End If
            End If
            ' Incremented for every row whatever branch ran, so blank rows and failed rows also
            ' use up the demo allowance.
            Ilość += 1

            ' The check comes after the row's work. After the sixth row Ilość is 6, so the loop
            ' stops with six rows handled. When the demo flag is False the loop runs over every
            ' row.
            If JK_Bibliotekax_4.Module_JK_Licencja._Czy_Wersja_Demo AndAlso Ilość > 5 Then
                ' Hidden before the modal notice so the progress control is not left over the
                ' grid.
                JK_Bibliotekax_4.JK_Progres_Ukryj(JK_Progres)
                JK_Bibliotekax_4.JK_Komunikat(JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Brak, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Ikona.Uwaga, "Uwaga", "Wersja demo pozwala zaktualizować |tylko 5 pierwszych pozycji towarowych!||Przerywam dalszy import.", "", JK_Bibliotekax_4.JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Bibliotekax_4.JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Bibliotekax_4.JK_Funkcje_Graficzne._Button_Ikona.Brak, Nothing)
                JK_Bibliotekax_4.JK_Czy_Demo()
                ' Exit For jumps to the closing log entries below, so they and the grid refresh
                ' still run after a demo stop.
                Exit For
            End If
        Next
        '-----------------------

        Call JK_Bibliotekax_4.Form_Status_Dodaj_Opis("Koniec aktualizacji cen / rabatów.", False, "", False, False)
        ' Closing entry at level 0, matching the start entry.
        Call JK_Bibliotekax_4.Form_StatusTree_Opis_AddNew(JK_Bibliotekax_4.JK_TreeView._TN_Status.Ikona_Info, "Koniec aktualizacji cen / rabatów.", JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0, -1, JK_Bibliotekax_4.JK_Funkcje_Graficzne._TN_Image.Info, False, JK_Bibliotekax_4.JK_Funkcje_Graficzne._Tlo.Domyslne, JK_Bibliotekax_4.JK_TreeView._TN_Poziom.Poziom_0)
        '--------------------
        DataGridView1.Refresh()

        ' Button_Kasuj_Rabaty_Click also hides the progress control after this method returns, so
        ' on the normal path it is hidden twice.
        JK_Bibliotekax_4.JK_Progres_Ukryj(JK_Progres)
    End Sub

End Class
