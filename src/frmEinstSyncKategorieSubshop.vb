''' <summary>
''' Lets the user map top-level article categories from the local category table to subshop IDs read
''' from the Shopware database, stored as one text of "categoryNr-shopID" pairs joined by ";" (for
''' example "0-1;1-2"). Shown fills two grids, one with the categories whose ParentNr is 0 and one
''' with the shops, then colours them and validates the text. Double-clicking either grid appends
''' the two selected IDs to the text. ZuweisungKorrektur normalises that text before colouring,
''' assigning and saving, so later substring searches can rely on clean ";" boundaries. The form's
''' field values are loaded from and written back to the "APPPARAMETER" store.
''' </summary>
Public Class FrmEinstSyncKategorieSubShop
    Private Sub FrmEinstSyncKategorieSubShop_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Normalise first so the saved text has no spaces and no leading or trailing semicolons.
        ZuweisungKorrektur()
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstSyncKategorieSubShop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shown loads the form fields again, so the text box holds the stored mapping both before
        ' and after the form becomes visible.
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul: Einstellungen->Kategorie Subshop wurde aufgerufen", 999)
    End Sub

    ''' <summary>
    ''' Validates the mapping text in stages and stops at the first failure, showing one error box
    ''' and returning False. Cheap text checks run on every pair first, then a pair count against
    ''' the shop grid, and only then per-pair lookups in the local category table and the Shopware
    ''' database, so no lookup runs on malformed input.
    ''' </summary>
    Public Function CheckSubShops() As Boolean
        Dim arrMerkmale() As String = Split(txtZuweisungSubShop.Text, ";")
        If arrMerkmale.Length = 0 Then
            Meldung = "Keine Zuweisung gefunden - bitte mind. 1 Zuweisung hinterlegen."
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End If
        For index = 0 To arrMerkmale.Length - 1
            ' Every pair needs at least one dash. The exact split into two parts is checked later
            ' in the loop below.
            If InStr(arrMerkmale(index), "-") = 0 Then
                Meldung = "Da stimmt was nicht mit der Zuweisung zwischen Hauptkategorie im büro+ und den Subshops im Shop." & vbNewLine
                Meldung &= "Bitte prüfen."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If
        Next
        ' More pairs than shop rows means at least one shop must occur twice. Example: three pairs
        ' against two shop rows fails here.
        If arrMerkmale.Length > DGVSWSubShops.Rows.Count Then
            Meldung = "Es sind mehr Subshopzuweisungen vorhanden als Subshops existieren!"
            Meldung &= "Bitte prüfen."
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End If
        BPArtikelkategorien.First()
        BPArtikelkategorien.Indices("Nr").Select()
        BPArtikelkategorien.SetKey()
        ' jetzt arrMerkmale durchlaufen, und zuerst gucken, ob die Kategorie existiert (im büro+) 
        ' und auch eine Hauptkategorie ist und auch im Shopware auch wirklich vorhanden ist.
        Dim arrKat() As String
        Dim SelectSubShop As String = ""
        For index = 0 To arrMerkmale.Length - 1
            arrKat = Split(arrMerkmale(index), "-")
            ' "1-2-3" splits into three parts and "1-" yields an empty second part, which the
            ' IsNumeric check after this rejects.
            If arrKat.Length <> 2 Then
                Meldung = "Da stimmt was nicht mit der Zuweisung zwischen Hauptkategorie im büro+ und den Subshops im Shop. " & vbNewLine
                Meldung &= "Bitte prüfen."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            ElseIf Not IsNumeric(arrKat(0)) Then
                Meldung = "Da stimmt was nicht mit der Zuweisung zwischen Hauptkategorie im büro+ und den Subshops im Shop. " & vbNewLine
                Meldung &= "büro+ Kategorie falsch! - Bitte prüfen."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            ElseIf Not IsNumeric(arrKat(1)) Then
                Meldung = "Da stimmt was nicht mit der Zuweisung zwischen Hauptkategorie im büro+ und den Subshops im Shop. " & vbNewLine
                Meldung &= "Shopware Kategorie falsch. - Bitte prüfen"
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If
            ' The index and key mode are selected again for every pair, so each GotoKey searches
            ' the "Nr" index with only the number set just below.
            BPArtikelkategorien.Indices("Nr").Select()
            BPArtikelkategorien.SetKey()
            BPArtikelkategorien.Fields("Nr").AsInteger = CInt(arrKat(0))
            If Not BPArtikelkategorien.GotoKey Then
                Meldung = "Die Kategorie: " & arrKat(0).ToString & " im büro+ ist nicht vorhanden." & vbNewLine
                Meldung &= "Bitte prüfen."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' Only categories with ParentNr 0 count as top-level. This is the same condition Shown
            ' uses to fill the category grid.
            If BPArtikelkategorien.Fields("ParentNr").AsInteger <> 0 Then 'die ausgewählte ist keine Hauptkategorie. 
                'Dann als nicht korrekt melden. - es kann jedoch vorkommen, das die gleiche Kategorienummer mehrere Main Kategorien hat, das 
                'kann heissen, das die Kategorie Unterkategorien hat, aber auch eine Hauptkategorie. return noch False melden, sichereitshalber.
                Meldung = "Die ausgewählte Kategorie (" & arrKat(0).ToString & ") ist keine Hauptkategorie im büro+" & vbNewLine
                Meldung &= "Bitte korrigieren."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' The shop table depends on the Shopware version: s_core_shops from 5100 upward,
            ' s_core_multilanguage below that. The ID is put into the SQL text only after the
            ' IsNumeric check above.
            If SWVersionInteger >= 5100 Then 'Shopware 5 holt sich die SubShops jetzt aus Shops statt wie früher aus s_core_multilanguage. 
                SelectSubShop = "Select name from s_core_shops where s_core_shops.id = " & arrKat(1).ToString & ";"
            Else 'Die SelectAnweisung für 4.3 und niedriger
                SelectSubShop = "Select name from s_core_multilanguage where s_core_multilanguage.id = " & arrKat(1).ToString & ";"
            End If
            ' An empty result rejects the pair in two cases: the ID does not exist, or that shop
            ' has an empty name.
            If MySQLGetStringVALUE(SelectSubShop) = "" Then
                Meldung = "Entweder trägt der Subshop im Shopware keinen Namen oder er wurde nicht mit der Nummer: " & arrKat(1).ToString & " gefunden." & vbNewLine
                Meldung &= "Bitte korrigieren."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If

        Next
        Return True
    End Function

    Private Sub TxtZuweisungSubShop_LostFocus(sender As Object, e As EventArgs) Handles txtZuweisungSubShop.LostFocus
        ' Colour first: Dgveinfaerben normalises the text, so CheckSubShops then sees the cleaned
        ' value.
        Call Dgveinfaerben()
        CheckSubShops()
    End Sub

    Private Sub CmdAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdAktualisieren.Click
        ' Recolours both grids from the current text, for example after the user has edited it by
        ' hand.
        Call Dgveinfaerben()
    End Sub

    Private Sub FrmEinstSyncKategorieSubShop_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Builds both grids, then colours and validates the stored mapping. The grid column
        ' headers set here are the ones Dgveinfaerben and Cmdconnect_Click later look up by text.
        Dim StrSQL As String = ""

        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Meldung = "Zuweisung der Webkategorien im büro+ zu den Subshops im Shopware." & vbNewLine
        Meldung &= "Kategorienummer im büro+ - SubshopID im Shopware, beispielsweise:  0-1;1-2;" & vbNewLine
        Meldung &= "Beide Auflistungen müssen komplett grün sein, als Hinweis, dass alle Werte zugewiesen sind. (mit Doppelklick zuweisen)"

        '#0200 Überschrift Zuweisungfeld neu belegen
        lblZuweisungSubshop.Text = Meldung

        ' The table is removed before it is re-added because DataSet.Tables.Add throws when a
        ' table of that name already exists, as it would on a second opening of the form.
        If FBDataset.Tables.Contains("BPKATEGORIEN") Then FBDataset.Tables.Remove("BPKATEGORIEN")
        FBDataset.Tables.Add("BPKATEGORIEN")
        FBDataset.Tables("BPKATEGORIEN").Columns.Add("NR", Type.GetType("System.Int32"))
        FBDataset.Tables("BPKATEGORIEN").Columns.Add("BEZ", Type.GetType("System.String"))
        ' An active range would limit First, RecordCount and the key search to a subset of the
        ' records.
        If BPArtikelkategorien.IsRanged Then BPArtikelkategorien.CancelRange()

        BPArtikelkategorien.First()
        ' With no categories at all, every mapping control is disabled and the light turns red, so
        ' nothing can be assigned.
        If BPArtikelkategorien.RecordCount = 0 Then
            MessageBox.Show("Bitte legen Sie eine mind. EINE Artikelkategorie im büro+ an.")
            DGVBPHauptKategorien.Enabled = False
            DGVSWSubShops.Enabled = False
            cmdAktualisieren.Enabled = False
            cmdconnect.Enabled = False
            txtZuweisungSubShop.Enabled = False
            PicBoxAmpel.Image = My.Resources.AmpelRot
            Exit Sub
        End If
        BPArtikelkategorien.First()
        ' The ParentNr index is used with one key field set to 0. GotoKey then lands on the first
        ' top-level category.
        BPArtikelkategorien.Indices("ParentNr").Select()
        BPArtikelkategorien.SetKey()
        BPArtikelkategorien.KeyFieldCount = 1
        BPArtikelkategorien.Fields("ParentNr").AsInteger = 0
        If Not BPArtikelkategorien.GotoKey Then
            MessageBox.Show("Bitte legen Sie mind. EINE Webshopkategorie im büro+ an.")
        Else
            ' The loop relies on the ParentNr index order. It reads records until the first one
            ' whose ParentNr is not 0, or until the end of the table.
            Do While IntegerNotDBNull(BPArtikelkategorien.Fields("ParentNr").Value, 0) = 0 And Not BPArtikelkategorien.Eof
                Try
                    Dim dr As DataRow
                    dr = FBDataset.Tables("BPKATEGORIEN").NewRow
                    dr("NR") = IntegerNotDBNull(BPArtikelkategorien.Fields("Nr").Value, 0)
                    dr("BEZ") = StringNOTDBNull(BPArtikelkategorien.Fields("Bez").Text, "")
                    FBDataset.Tables("BPKATEGORIEN").Rows.Add(dr)
                Catch ex As Exception
                    ' A failing row is logged and skipped. The loop still moves to the next
                    ' record, so one bad row does not end the import.
                    Protokoll.WriteErrorEntry("Fehler beim Einlesen der büro+ Kategorien! " & ex.Message)
                End Try

                BPArtikelkategorien.Next()

            Loop
        End If

        DGVBPHauptKategorien.DataSource = FBDataset.Tables("BPKATEGORIEN")
        DGVBPHauptKategorien.AutoBinding = True
        DGVBPHauptKategorien.ShowFilterRow = False
        DGVBPHauptKategorien.AllowAutomaticColumnResizing = True
        DGVBPHauptKategorien.ShowFxRow = False
        DGVBPHauptKategorien.ShowFxText = False
        DGVBPHauptKategorien.ShowInsertRow = False
        DGVBPHauptKategorien.AllowBanding = False
        DGVBPHauptKategorien.AllowCellMerge = False
        DGVBPHauptKategorien.AllowDataItem = False
        DGVBPHauptKategorien.AllowDeleting = False
        DGVBPHauptKategorien.AllowEditing = False
        DGVBPHauptKategorien.AllowFixedColumnChange = False
        DGVBPHauptKategorien.AllowRowHeightChange = False
        DGVBPHauptKategorien.AllowSorting = False
        DGVBPHauptKategorien.ShowFilterRow = False
        DGVBPHauptKategorien.AutoBinding = True
        ' The same column text is given here to the header that Dgveinfaerben and Cmdconnect_Click
        ' look up.
        DGVBPHauptKategorien.DataBind()
        DGVBPHauptKategorien.Columns(0).Text = "KAT Nr."
        DGVBPHauptKategorien.Columns(0).ReadOnly = True
        DGVBPHauptKategorien.Columns(1).Text = "Bezeichnung"
        DGVBPHauptKategorien.Columns(1).ReadOnly = True
        DGVBPHauptKategorien.Columns(0).Width = 80
        DGVBPHauptKategorien.Columns(1).Width = 235

        If SWVersionInteger >= 5100 Then 'Shopware 5 holt sich die SubShops jetzt aus Shops statt wie früher aus s_core_multilanguage. 
            StrSQL = "Select id,name from s_core_shops;"
        Else 'Die SelectAnweisung für 4.3 und niedriger
            StrSQL = "Select id,name from s_core_multilanguage;"
        End If
        ' Fills MySQLDataset.Tables("multilanguage"), which the shop grid binds to next. The table
        ' name is the same for both Shopware versions.
        MySQLFillDataset("multilanguage", 380, "", StrSQL, "")

        DGVSWSubShops.DataSource = MySQLDataset.Tables("multilanguage")
        DGVSWSubShops.ShowFilterRow = False
        DGVSWSubShops.AllowAutomaticColumnResizing = True
        DGVSWSubShops.ShowFxRow = False
        DGVSWSubShops.ShowFxText = False
        DGVSWSubShops.ShowInsertRow = False
        DGVSWSubShops.AutoBinding = True
        DGVSWSubShops.DataBind()
        ' Headers are set by column name here; the widths below are set by index.
        DGVSWSubShops.Columns("id").Text = "ID"
        DGVSWSubShops.Columns(0).Width = 80
        DGVSWSubShops.Columns("name").Text = "Beschreibung"
        DGVSWSubShops.Columns(1).Width = 235

        Call Dgveinfaerben()
        CheckSubShops()

    End Sub

    Private Sub DGVBPHauptKategorien_DoubleClick(sender As Object, e As EventArgs) Handles DGVBPHauptKategorien.DoubleClick
        ' A double-click in either grid runs the same assignment as the connect button, using the
        ' current selection of both grids.
        cmdconnect.PerformClick()
    End Sub

    Private Sub DGVSWSubShops_DoubleClick(sender As Object, e As EventArgs) Handles DGVSWSubShops.DoubleClick
        cmdconnect.PerformClick()
    End Sub

    ''' <summary>
    ''' Liste einfärben in rot wenn im Textfeld nicht vorhanden, und grün wenn vorhanden
    ''' </summary>
    ''' <remarks>09.02.2023</remarks>
    Public Sub Dgveinfaerben()
        ' Spaltenr and SpalteMarke hold the columns found by header text. GruenCounter is reused:
        ' it counts green shop rows first, then green category rows.
        Dim SpalteMarke As Integer = -1, Spaltenr As Integer = -1, GruenCounter As Integer = 0
        Dim Suchkriterium As String = ""
        Dim AllesDa As Boolean = False
        Dim ausgabe As String = ""
        Dim i As Integer = 0, j As Integer = 0

        ZuweisungKorrektur()
        ' The text is wrapped in ";" so that every pair has delimiters on both sides. This keeps
        ' shop "1" from matching inside "-12;", and category "1" from matching inside ";11-".
        ausgabe = ";" & txtZuweisungSubShop.Text & ";"

        'Grid für die Subshops färben 
        For i = 0 To DGVSWSubShops.Columns.Count - 1
            If DGVSWSubShops.Columns.Item(i).Text = "ID" Then
                Spaltenr = i
                Exit For
            End If
        Next
        For j = 0 To DGVSWSubShops.Rows.Count - 1
            Suchkriterium = CStr(DGVSWSubShops.Rows(j).Cells(Spaltenr).Value)
            'sicherheitshalber erstmal Zelle wiederherstellen
            DGVSWSubShops.Rows(j).Cells(0).UseLocalStyle = True
            DGVSWSubShops.Rows(j).Cells(0).UseLocalStyle = True

            ' A shop is green only if "-ID;" occurs exactly once. Zero or repeated occurrences
            ' turn it pink. Example: ";0-1;1-2;" gives shop 1 one match, so it is green, and shop
            ' 3 no match, so it is pink.
            Dim Anzahl As Integer = CountChars_Zeichenkette(ausgabe, "-" & Suchkriterium & ";")
            If Anzahl = 1 Then
                DGVSWSubShops.Rows(j).Cells(0).Style.BackColor = Color.LightGreen
                DGVSWSubShops.Rows(j).Cells(1).Style.BackColor = Color.LightGreen
                GruenCounter += 1
            Else
                DGVSWSubShops.Rows(j).Cells(0).Style.BackColor = Color.LightPink
                DGVSWSubShops.Rows(j).Cells(1).Style.BackColor = Color.LightPink
            End If
        Next
        ' AllesDa is set only when every shop row is green.
        If GruenCounter = DGVSWSubShops.Rows.Count Then
            AllesDa = True
        Else
            AllesDa = False
        End If

        'Grid für die büro+ Hauptkategorien färben 
        GruenCounter = 0
        For i = 0 To DGVBPHauptKategorien.Columns.Count - 1
            If DGVBPHauptKategorien.Columns.Item(i).Text = "KAT Nr." Then
                SpalteMarke = i
                Exit For
            End If
        Next
        For j = 0 To DGVBPHauptKategorien.Rows.Count - 1
            Suchkriterium = CStr(DGVBPHauptKategorien.Rows(j).Cells(SpalteMarke).Value)

            'sicherheitshalber erstmal Zelle wiederherstellen
            DGVBPHauptKategorien.Rows(j).Cells(0).UseLocalStyle = True
            DGVBPHauptKategorien.Rows(j).Cells(0).UseLocalStyle = True

            ' Categories are matched as ";Nr-". One or more matches make the row green, because a
            ' category may serve several shops. Example: ";0-1;0-2;" gives category 0 two matches,
            ' still green.
            Dim Anzahl As Integer = CountChars_Zeichenkette(ausgabe, ";" & Suchkriterium & "-")

            If Anzahl = 0 Then
                DGVBPHauptKategorien.Rows(j).Cells(0).Style.BackColor = Color.LightPink
                DGVBPHauptKategorien.Rows(j).Cells(1).Style.BackColor = Color.LightPink
            Else
                DGVBPHauptKategorien.Rows(j).Cells(0).Style.BackColor = Color.LightGreen
                DGVBPHauptKategorien.Rows(j).Cells(1).Style.BackColor = Color.LightGreen
                GruenCounter += 1
            End If
        Next
        ' The light turns green only if every shop is assigned and at least one category is
        ' assigned. Unassigned categories do not turn it red.
        If GruenCounter > 0 And AllesDa = True Then
            PicBoxAmpel.Image = My.Resources.AmpelGrün
        Else
            PicBoxAmpel.Image = My.Resources.AmpelRot
        End If
        PicBoxAmpel.Visible = True
    End Sub

    ''' <summary>
    ''' Zugriff auf die ausgewählten Zeilen in den Listen, die zugewiesen werde sollen
    ''' </summary>
    Private Sub Cmdconnect_Click(sender As Object, e As EventArgs) Handles cmdconnect.Click
        Dim SpalteMarkeShop As Integer = 0
        Dim SpalteMarkeKAT As Integer = 0
        ' Both grids need a selected row. Otherwise there is no pair to build.
        If IsNothing(DGVSWSubShops.SelectedRow) Then
            MessageBox.Show("Keine Shopware Subshop zum Zuweisen ausgewählt.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If IsNothing(DGVBPHauptKategorien.SelectedRow) Then
            MessageBox.Show("Keine büro+ Kategorie zum Zuweisen ausgewählt.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim i As Integer = 0

        For i = 0 To DGVSWSubShops.Columns.Count - 1
            If DGVSWSubShops.Columns.Item(i).Text = "ID" Then
                SpalteMarkeShop = i
                Exit For
            End If
        Next
        For i = 0 To DGVBPHauptKategorien.Columns.Count - 1
            If DGVBPHauptKategorien.Columns.Item(i).Text = "KAT Nr." Then
                SpalteMarkeKAT = i
                Exit For
            End If
        Next

        ' The IDs come from the first selected row of each grid. Trim keeps stray blanks out of
        ' the pair.
        Dim katnr As String = Trim(CStr(DGVBPHauptKategorien.SelectedRows(0).Cells(SpalteMarkeKAT).Value))
        Dim shopnr As String = Trim(CStr(DGVSWSubShops.SelectedRows(0).Cells(SpalteMarkeShop).Value))


        ZuweisungKorrektur()
        ' Only the shop side is checked for duplicates, matching the rule in Dgveinfaerben that
        ' each shop may appear once. A category may be appended again with a different shop.
        If InStr(";" & txtZuweisungSubShop.Text & ";", "-" & shopnr & ";") > 0 Then
            'ist schon drinne
            Hinweiszeigen("Shopware SubhopID: '" & shopnr & "' schon in der Zuweisung.")
            Exit Sub
        Else
            ' A separator is added only when text already exists. Example: "0-1" plus category 1
            ' and shop 2 gives "0-1;1-2"; an empty text gives just "1-2".
            If StringNOTDBNull(txtZuweisungSubShop.Text, "").Length > 0 Then
                txtZuweisungSubShop.Text &= ";"
            End If
            txtZuweisungSubShop.Text &= katnr
            txtZuweisungSubShop.Text &= "-"
            txtZuweisungSubShop.Text &= shopnr
            Dgveinfaerben()
        End If
    End Sub

    ''' <summary>
    ''' Korrektur der eingetragenen Daten. 
    ''' Vorkommende Leerstellen raus, doppelte Semikola raus.
    ''' Doppelseitig, etwas umständlicher, aber besser.
    ''' </summary>
    Public Sub ZuweisungKorrektur()
        ' Removes all spaces, then strips trailing and then leading semicolons. Example: " ;0-1;
        ' 1-2;;" becomes "0-1;1-2". Each step checks the length again because the previous step
        ' may have left the text empty.
        If StringNOTDBNull(txtZuweisungSubShop.Text, "").Length > 0 Then
            txtZuweisungSubShop.Text = Replace(txtZuweisungSubShop.Text, " ", "")
        End If
        If StringNOTDBNull(txtZuweisungSubShop.Text, "").Length > 0 Then
            While txtZuweisungSubShop.Text.EndsWith(";")
                txtZuweisungSubShop.Text = Strings.Left(txtZuweisungSubShop.Text, txtZuweisungSubShop.Text.Length - 1)
            End While
        End If
        If StringNOTDBNull(txtZuweisungSubShop.Text, "").Length > 0 Then
            While txtZuweisungSubShop.Text.StartsWith(";")
                txtZuweisungSubShop.Text = Mid(txtZuweisungSubShop.Text, 2)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Prozedur die den Hilfetext generiert und anzeigt
    ''' </summary>
    ''' <param name="Hinweistext">Der anzuzeigende Hilfetext, durch Aufruf  mit variablem Text
    ''' </param>
    ''' <remarks>Löst den Timer der den Text wieder ausblendet aus</remarks>
    Public Sub Hinweiszeigen(ByVal Hinweistext As String)

        ' The mouse position is converted to form coordinates so it can be compared with the form
        ' height.
        Dim pos As Point = Me.PointToClient(MousePosition)

        lblHinweis.Text = Hinweistext
        ' Near the bottom edge (within 130 pixels), the label is pinned 100 pixels above the
        ' form's bottom. Otherwise it sits 30 pixels below the cursor.
        If pos.Y + 130 > Me.Height Then
            Try
                lblHinweis.Top = Me.Height - 100
            Catch ex As Exception

            End Try
        Else
            lblHinweis.Top = pos.Y + 30
        End If
        ' The label starts at the left edge of the category grid. Its width is the right edge of
        ' the shop grid, so it covers both lists.
        lblHinweis.Left = DGVBPHauptKategorien.Left
        lblHinweis.Width = DGVSWSubShops.Left + DGVSWSubShops.Width
        lblHinweis.Height = 60
        lblHinweis.Visible = True
        ' The timer's Tick hides the label again and stops the timer, so each call shows the hint
        ' for one timer interval.
        TimerHinweis.Start()
    End Sub

    Private Sub TimerHinweis_Tick(sender As Object, e As EventArgs) Handles TimerHinweis.Tick
        'Tooltip unsichtbar machen
        lblHinweis.Visible = False
        'Timer anhalten
        TimerHinweis.Stop()
    End Sub
End Class
