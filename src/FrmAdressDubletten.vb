''' <summary>
''' Lets the user resolve shop customers flagged as duplicates of existing address records. Load
''' verifies the MySQL table and Shown fills DGVSHOP with up to 25 flagged shop users taken from
''' USER_DUBLETTE. Clicking a shop row loads that user's candidate "AdrNr/AnsNr" pairs into DGVBP,
''' and clicking a candidate stores the pair. The two buttons then either create a new address or
''' add the shop user as a contact person of the chosen candidate, and afterwards delete the
''' USER_DUBLETTE entry. The hidden labels lblSWUserID and lblBPAdrNr carry the current selection
''' between these handlers, and a one-shot timer reapplies the grid layouts after every rebinding.
''' </summary>
Public Class FrmAdressDubletten
    ''' <summary>
    ''' Holds the single table "BPDublette" that BPAdressen_holen drops and rebuilds on every
    ''' shop-row click; DGVBP is bound to it.
    ''' </summary>
    Dim BPDubletteDataset As New DataSet
    ''' <summary>
    ''' Set by Load when the MySQL check fails twice; Shown reads it and closes the form before any
    ''' query runs.
    ''' </summary>
    Dim MySQLGestoert As Boolean = False

    ''' <summary>
    ''' Brings the main form back to the front whenever this form closes, whichever way it is
    ''' closed.
    ''' </summary>
    Private Sub FrmAdressDubletten_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FrmHauptForm.BringToFront()
    End Sub

    Private Sub FrmAdressDubletten_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both labels act as selection state for the button handlers, so they start empty and the
        ' buttons refuse to run until a row is clicked.
        lblSWUserID.Text = ""
        lblBPAdrNr.Text = ""

        ' A failed check is tried a second time before giving up. The Shown handler then closes the
        ' form without querying the shop.
        If Not Mysql_CheckTableState() Then
            If Not Mysql_CheckTableState() Then
                Protokoll.WriteErrorEntry("Fataler Fehler - die Mysql Verbindung ist gestört - hier wird abgebrochen.")
                Me.Cursor = Cursors.Default
                MessageBox.Show("Kein Zugriff auf die MySQL Tabelle möglich - hier kann nicht fortgesetzt werden.")
                ' Returning here skips the hint-label setup, because Shown will close the form
                ' anyway.
                MySQLGestoert = True
                Return
            End If
        End If

        lblHinweis.Visible = False
        ' Green is only the starting colour: CmdNeuerAsp switches between pink and green, while
        ' CmdNeueAdr keeps whatever colour was last set.
        lblHinweis.Style.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Reads up to 30 USER_DUBLETTE rows and builds one MySQL select for at most 25 of their shop
    ''' user ids, joined to the billing address, then binds the result to DGVSHOP. If none of those
    ''' ids is found in the shop, the listed entries are deleted. Shown calls it, and so does
    ''' BPAdressen_holen after removing an entry whose candidates cannot be found.
    ''' </summary>
    Sub Datagridview_initialisieren()
        ' Die Kunden des Shops ansehen,, denen bereits eine Dublette in SWK zugewiesen wurde.
        Dim Zaehler As Integer = 0
        Dim StrSQL As String = ""
        ' Only 30 rows are read here, and the loop below stops adding ids once 25 have been
        ' counted.
        StrSQL = "Select first 30 * from USER_DUBLETTE;"
        FBFillDataset("USER_DUBLETTE", 200, "", StrSQL, "", Nothing, Nothing)

        ' Hier die Dubletten im Shop anzeigen
        Zaehler = 0
        StrSQL = "SELECT " & vbCrLf

        StrSQL += " `s_user`.`email` as s_user_email," & vbCrLf
        StrSQL += " s_user.id," & vbCrLf
        StrSQL += " s_user.customergroup as s_user_customergroup,"

        ' Shop versions below 5200 join s_user_billingaddress by userID, and below 5000 the street
        ' is also joined with the street number. From 5200 on, s_user_addresses is joined through
        ' default_billing_address_id. The LEFT OUTER JOIN keeps users without an address row,
        ' whose address columns are then NULL.
        If SWVersionInteger < 5200 Then

            StrSQL += " `s_user_billingaddress`.`company` as Firma," & vbCrLf
            StrSQL += " concat(`s_user_billingaddress`.`firstname`,' ', `s_user_billingaddress`.`lastname`) as Kundenname," & vbCrLf
            If SWVersionInteger < 5000 Then
                StrSQL += " concat(`s_user_billingaddress`.`street`,' ', `s_user_billingaddress`.`streetnumber`) as Strasse," & vbCrLf
            Else
                StrSQL += " `s_user_billingaddress`.`street` as Strasse," & vbCrLf
            End If
            StrSQL += " concat(`s_user_billingaddress`.`zipcode`,' ', `s_user_billingaddress`.`city`) as Ort" & vbCrLf
            StrSQL += " FROM" & vbCrLf
            StrSQL += " `s_user`" & vbCrLf
            StrSQL += " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user`.`id` = `s_user_billingaddress`.`userID`)" & vbCrLf

        Else
            StrSQL += " `s_user_addresses`.`company` as Firma," & vbCrLf
            ' The doubled quotes in the VB literal put " " into the SQL, a one-space separator
            ' between first and last name, like ' ' in the older branch.
            StrSQL += " concat(  `s_user_addresses`.`firstname`,"" """ & ",  `s_user_addresses`.`lastname`) as Kundenname," & vbCrLf
            StrSQL += " `s_user_addresses`.`street` as Strasse," & vbCrLf

            StrSQL += " concat(  `s_user_addresses`.`zipcode`,"" """ & ",  `s_user_addresses`.`city`) as Ort" & vbCrLf
            StrSQL += " FROM" & vbCrLf
            StrSQL += " `s_user`" & vbCrLf
            StrSQL += "  LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_billing_address_id` = `s_user_addresses`.`id`)"
        End If

        StrSQL += " where " & vbCrLf
        ' Each non-empty SW_S_USER_ID appends " s_user.id=<id> OR". With ids 12 and 40 this gives
        ' "where s_user.id=12 OR s_user.id=40 OR", and the trailing OR is cut off below. The ids
        ' are inserted unquoted, so they must be numeric text.
        For Each TabellenRow As DataRow In FBDataset.Tables("USER_DUBLETTE").Rows
            If StringNOTDBNull(TabellenRow.Item("SW_S_USER_ID"), "") <> "" Then
                StrSQL += " s_user.id=" & StringNOTDBNull(TabellenRow.Item("SW_S_USER_ID"), "") & " OR"
                Zaehler += 1
            End If
            ' Rows with an empty id are not counted, so the cap applies to ids actually added. The
            ' message appears when the 25th id is reached, and the loop then ends.
            If Zaehler = 25 Then
                If Zaehler = 25 Then
                    Meldung = "Wenn Sie alle Dubletten zugewiesen haben, dann beenden Sie das Formular und öffnen Sie es erneut." & vbCrLf
                    Meldung += "Die Beschränkung auf 25 erhöht die Geschwindigkeit der Abarbeitung."

                    MessageBox.Show(Meldung, "Nur 25 werden angezeigt...", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False)
                    Exit For
                End If
            End If
        Next

        ' If no id was added, the statement ends with "where " and a line break instead of "OR",
        ' so the whole block is skipped and DGVSHOP keeps its previous data source.
        If StrSQL.EndsWith("OR") Then
            ' Removes the final two characters "OR", leaving a trailing space that MySQL ignores.
            StrSQL = Strings.Left(StrSQL, StrSQL.Length - 2)
            MySQLFillDataset("Dubletten", 430, "", StrSQL, "")

            ' The grid is bound directly to the filled table, so Dublette_entfernen can later
            ' delete a row from that table and have it disappear from the grid without querying
            ' again.
            DGVSHOP.DataSource = MySQLDataset.Tables("Dubletten")
            DGVSHOP.AutoBinding = True

            lblSWUserID.Text = ""
            Try
                ' Zero rows means none of the listed ids exist in the shop any more. The delete
                ' below removes only the rows of USER_DUBLETTE whose ids were listed in this
                ' query.
                If MySQLDataset.Tables("Dubletten").Rows.Count = 0 Then

                    MessageBox.Show("In der Dublettentabelle sind Datensätze enthalten, die es im Shop als Adresse gar nicht mehr gibt. Die Dublettentabelle wurde bereinigt.")
                    ' Kommt rein wenn die Adressen nicht mehr zu den Vor-Urgs im Shop existieren (z.B. im Shop gelöscht vor Reinigungsaktion )
                    StrSQL = "Delete from USER_DUBLETTE where " & StrSQL.Substring(StrSQL.LastIndexOf("where ") + 6).Replace("s_user.id=", "SW_S_USER_ID=")
                    FBExecuteSQLNonQuery(StrSQL, Nothing, "")
                End If
            Catch Ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Before closing, the form calls DublettenButton_Anzeigen on AnzeigeFormular; the CType
    ''' requires AnzeigeFormular to be a FrmAbgleich at this point.
    ''' </summary>
    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        CType(AnzeigeFormular, FrmAbgleich).DublettenButton_Anzeigen()
        Try
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads the BPAdrNr text stored for the selected shop user, a comma-separated list of
    ''' "AdrNr/AnsNr" pairs such as "10023/0,10057/2". Each pair is looked up in BPAdressen and then
    ''' BPAnschriften, and every pair that is found becomes one display row in DGVBP. Pairs that are
    ''' malformed or cannot be found are logged and skipped. If no pair yields a row, the entry is
    ''' deleted and the shop grid is reloaded.
    ''' </summary>
    Sub BPAdressen_holen()
        Dim meineAdressnummern As String = ""
        Dim Adressnummer As String = ""
        Dim BPAdressInt As Integer = 0

        Dim Zaehler As Integer = 0

        Dim MeinDataset As New DataSet

        ' lblSWUserID is filled only by DGVSHOP_CellClick and is concatenated unquoted into both
        ' statements here.
        meineAdressnummern = FBGetOneStringValue("Select BPAdrNr from USER_DUBLETTE where SW_S_USER_ID=" & lblSWUserID.Text & ";", "", Nothing)
        ' An empty result means there are no candidates to show, so the entry is deleted straight
        ' away instead of leaving an empty candidate grid.
        If meineAdressnummern = "" Then
            Meldung = "Keine büro+ Adressnummer zu dieser Shopware UserID gefunden..." & vbCrLf
            Meldung += "Die Dublette wird entfernt."
            MessageBox.Show(Meldung)
            FBExecuteSQLNonQuery("Delete from USER_DUBLETTE where SW_S_USER_ID=" & lblSWUserID.Text & ";", Nothing, "")
            Exit Sub
        End If

        Dim BPDublettes() As String
        Try
            BPDublettes = Split(meineAdressnummern, ",")
        Catch ex As Exception
            Exit Sub
        End Try

        Try
            ' On the first call there is no table yet, and the Try swallows the removal error.
            ' Afterwards the table is dropped and re-added, so every click starts with an empty
            ' table and fresh columns.
            BPDubletteDataset.Tables.Remove("BPDublette")
        Catch ex As Exception
        End Try
        BPDubletteDataset.Tables.Add("BPDublette")
        With BPDubletteDataset.Tables("BPDublette")
            .Columns.Add("BPAdrNr", GetType(String))
            .Columns.Add("NA1", GetType(String))
            .Columns.Add("NA2", GetType(String))
            .Columns.Add("NA3", GetType(String))
            .Columns.Add("STRASSE", GetType(String))
            .Columns.Add("ORT", GetType(String))
            .Columns.Add("EMAIL", GetType(String))
            .Columns.Add("PREISGRUPPE", GetType(String))
            .Columns.Add("STATUS", GetType(String))
            .Columns.Add("ISTSTDREANS", GetType(String))
            .Columns.Add("ISTSTDLIANS", GetType(String))

        End With

        For Zaehler = 0 To BPDublettes.Length - 1
            ' InStr returns 0 when there is no "/", so such entries are logged and skipped rather
            ' than split.
            If InStr(BPDublettes(Zaehler), "/") = 0 Then
                Meldung = "Da stimmt was nicht mit Dublettennummern: " & BPDublettes(Zaehler)
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End If
            Try
                ' "10023/2" splits into Adressnummer "10023" (trimmed) and BPAdressInt 2.
                Adressnummer = Strings.Left(BPDublettes(Zaehler), InStr(BPDublettes(Zaehler), "/") - 1).Trim
                BPAdressInt = CType(Mid(BPDublettes(Zaehler), InStr(BPDublettes(Zaehler), "/") + 1), Integer)
            Catch ex As Exception

            End Try
            ' Die BPAdressdaten suchen und füllen zunächst die Adressdatei....

            BPAdressen.Indices("Nr").Select()
            ' The lookup follows a fixed order: select the index, enter key mode, set the key
            ' field, then GotoKey. A False result means no address with that number, and the loop
            ' moves on to the next pair.
            BPAdressen.SetKey()
            BPAdressen.Fields("AdrNR").AsString = Adressnummer
            If Not BPAdressen.GotoKey Then
                Meldung = "Kann die Adresse: " & Adressnummer & " im büro+ nicht finden..."
                Protokoll.WriteErrorEntry(Meldung)
                MessageBox.Show(Meldung)
                Continue For
            End If

            ' dann die Anschrift
            BPAnschriften.Indices("AdrNrAnsNr").Select()
            ' The same pattern on the compound index, which needs both the address number and the
            ' Anschrift number set before GotoKey.
            BPAnschriften.SetKey()
            BPAnschriften_AdrNr.AsString = Adressnummer
            BPAnschriften_AnsNr.AsInteger = BPAdressInt
            If Not BPAnschriften.GotoKey Then
                Meldung = "Kann die Adresse: " & Adressnummer & " mit der Anschrift: " & BPAdressInt.ToString & " im büro+ nicht finden..."
                Protokoll.WriteErrorEntry(Meldung)
                MessageBox.Show(Meldung)
                Continue For
            End If

            ' Jetzt die Adresse eintragen....

            Dim MeineRow As DataRow = BPDubletteDataset.Tables("BPDublette").NewRow
            ' The pair is rebuilt as "AdrNr/AnsNr" so that DGVBP_CellClick can copy it to
            ' lblBPAdrNr and CmdNeuerAsp can split it again at "/".
            MeineRow.Item("BPAdrNr") = Adressnummer & "/" & BPAdressInt.ToString
            MeineRow.Item("NA1") = StringNOTDBNull(BPAnschriften.Fields("Na1").Text, "")
            MeineRow.Item("NA2") = StringNOTDBNull(BPAnschriften.Fields("Na2").Text, "")
            MeineRow.Item("NA3") = StringNOTDBNull(BPAnschriften.Fields("Na3").Text, "")
            MeineRow.Item("STRASSE") = StringNOTDBNull(BPAnschriften.Fields("STR").Text, "")
            ' Postal code and town share one display column, separated by a space.
            MeineRow.Item("ORT") = StringNOTDBNull(BPAnschriften.Fields("PLZ").Text, "") & " " & StringNOTDBNull(BPAnschriften.Fields("ORT").Text, "")
            MeineRow.Item("EMAIL") = StringNOTDBNull(BPAnschriften.Fields("EMAIL1").Text, "")
            MeineRow.Item("PREISGRUPPE") = "Preisgruppe:" & StringNOTDBNull(BPAdressen.Fields("ArtPrGrp").Text, "")
            MeineRow.Item("STATUS") = "Status:" & StringNOTDBNull(BPAdressen.Fields("STATUS").Text, "")

            ' A NULL flag counts as False, so the row then reads "nicht die Std." for that kind of
            ' address.
            If BooleanNotDBnull(BPAnschriften.Fields("StdReKz").Value, False) = True Then
                MeineRow.Item("ISTSTDREANS") = "ist die Std.-Rechnungsanschrift!"
            Else
                MeineRow.Item("ISTSTDREANS") = "--- nicht die Std.-RE-Anschrift!"
            End If
            If BooleanNotDBnull(BPAnschriften.Fields("StdLiKz").Value, False) = True Then
                MeineRow.Item("ISTSTDLIANS") = "ist die Std.-Lieferanschrift!"
            Else
                MeineRow.Item("ISTSTDLIANS") = "--- nicht die Std.-LI-Anschrift!"
            End If

            BPDubletteDataset.Tables("BPDublette").Rows.Add(MeineRow)
        Next

        DGVBP.DataSource = BPDubletteDataset.Tables("BPDublette")
        DGVBP.AutoBinding = True
        ' The timer applies the column layout only after the new binding, since SetLayOutOrder
        ' addresses the grid's columns by their text.
        Timer_SetLayoutOrderShop.Enabled = True

        ' Sollte es denn mal keinen Datensatz geben, dann hier weg
        ' das könnte sonst zur Schleife führen
        If BPDubletteDataset.Tables("BPDublette").Rows.Count = 0 Then
            Meldung = "Da stimmt was nicht beim Zuweisen der Dubletten." & vbCrLf
            Meldung += "Zur Shop-Adresse: " & lblSWUserID.Text & " wurde versucht eine der büro+ Adressen:" & vbCrLf
            Meldung += meineAdressnummern & vbCrLf
            Meldung += "zu finden - keine davon kann aber gefunden werden. Diese Dublette kann nicht zugewiesen werden und wird entfernt."
            MessageBox.Show(Meldung)
            ' The delete, the reload and the label reset happen in this order, so the reloaded
            ' shop grid no longer lists this user and no button can act on the stale id.
            FBExecuteSQLNonQuery("Delete from USER_DUBLETTE where SW_S_USER_ID=" & lblSWUserID.Text & ";", Nothing, "")
            Datagridview_initialisieren()
            lblSWUserID.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Finds the column titled "ID" in any case and reads the shop user id from the clicked row. A
    ''' column found at index 0 is treated like no column, because 0 is also the default. Both
    ''' labels are cleared first, so a candidate chosen for the previous shop row cannot carry over.
    ''' </summary>
    Private Sub DGVSHOP_CellClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVSHOP.CellClick

        Dim Spalte As Integer = 0
        lblSWUserID.Text = ""
        lblBPAdrNr.Text = ""

        For Each Spalte2 As PureComponents.EntrySet.Lists.LightGridColumn In DGVSHOP.Columns
            If Spalte2.Text.ToUpper = "ID" Then
                Spalte = Spalte2.Index
                Exit For
            End If
        Next
        If Spalte > 0 Then
            lblSWUserID.Text = StringNOTDBNull(DGVSHOP.Rows(e.Cell.Row.Index).Cells(Spalte).Text, "")
        End If

        If lblSWUserID.Text <> "" Then
            BPAdressen_holen()
        End If

    End Sub

    ''' <summary>
    ''' Each layout line describes one column as "Key:Value" pairs separated by "@@@", matched by
    ''' its Text. The shop grid gets the id column with width 0 so it can still be read by
    ''' DGVSHOP_CellClick. Every column of both grids is then set read-only.
    ''' </summary>
    Sub SetLayOutOrder()
        Dim Columns As String

        Columns = "Text:s_user_email@@@Width:300@@@BandVerticalIndex:0@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:Firma@@@Width:300@@@BandVerticalIndex:1@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:Kundenname@@@Width:300@@@BandVerticalIndex:2@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:Strasse@@@Width:300@@@BandVerticalIndex:3@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:Ort@@@Width:300@@@BandVerticalIndex:4@@@BandHorizontalIndex:-1@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:s_user_customergroup@@@Width:300@@@BandVerticalIndex:5@@@BandHorizontalIndex:-1@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:id@@@Width:0@@@BandVerticalIndex:4@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf

        LightGrid_LoadColumnLayoutOrder(DGVSHOP, Columns)
        For Zaehler = 0 To DGVSHOP.Columns.Count - 1
            DGVSHOP.Columns(Zaehler).ReadOnly = True
        Next

        Columns = "Text:BPAdrNr@@@Width:300@@@BandVerticalIndex:0@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:NA1@@@Width:300@@@BandVerticalIndex:1@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:NA2@@@Width:300@@@BandVerticalIndex:2@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:NA3@@@Width:300@@@BandVerticalIndex:3@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:STRASSE@@@Width:300@@@BandVerticalIndex:4@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:ORT@@@Width:300@@@BandVerticalIndex:5@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:EMAIL@@@Width:300@@@BandVerticalIndex:6@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:PREISGRUPPE@@@Width:300@@@BandVerticalIndex:7@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:STATUS@@@Width:300@@@BandVerticalIndex:8@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:ISTSTDREANS@@@Width:300@@@BandVerticalIndex:9@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        Columns += "Text:ISTSTDLIANS@@@Width:300@@@BandVerticalIndex:10@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Descending@@@BandName:@@@Visible:True" & vbCrLf
        LightGrid_LoadColumnLayoutOrder(DGVBP, Columns)
        For Zaehler = 0 To DGVBP.Columns.Count - 1
            DGVBP.Columns(Zaehler).ReadOnly = True
        Next

    End Sub

    ''' <summary>
    ''' Closes at once if Load flagged the MySQL check as failed. Outside the IDE the selection
    ''' labels shrink to zero size, hidden but still usable as state. The grid is then filled and
    ''' the layout timer started.
    ''' </summary>
    Private Sub FrmAdressDubletten_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If MySQLGestoert Then
            Me.Close()
            Return
        End If

        If Not IsIde() Then
            lblSWUserID.Size = New Size(0, 0)
            lblBPAdrNr.Size = New Size(0, 0)
        End If

        Datagridview_initialisieren()
        Timer_SetLayoutOrderShop.Enabled = True

    End Sub

    ''' <summary>
    ''' The timer runs only once: it disables itself after one layout pass, so each Enabled = True
    ''' gives a single reapplication.
    ''' </summary>
    Private Sub Timer_SetLayoutOrder_Tick(sender As Object, e As EventArgs) Handles Timer_SetLayoutOrderShop.Tick
        SetLayOutOrder()
        Timer_SetLayoutOrderShop.Enabled = False
    End Sub

    ''' <summary>
    ''' Needs a selected shop user and a confirmed Yes, and both answers are logged. It refreshes
    ''' the field-mapping tables for this shop version and calls the create routine with an empty
    ''' address number and Anschrift 0. A result of "-1" or "" counts as failure; otherwise the new
    ''' number is shown and the entry is removed.
    ''' </summary>
    Private Sub CmdNeueAdr_Click(sender As Object, e As EventArgs) Handles cmdNeueAdr.Click
        lblHinweis.Visible = False

        If lblSWUserID.Text.Length = 0 Then
            MessageBox.Show("Bitte erst die Adresse auswählen.")
            Exit Sub
        End If

        Meldung = "Sind Sie sicher, dass die Shopware Adresse als komplett neue Adresse im büro+ angelegt werden soll?"
        If MessageBox.Show(Meldung, "Adresse neu anlegen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False) = Windows.Forms.DialogResult.No Then
            Protokoll.WriteEntry("cmdNeueAdresse_Click: NEIN wurde gewählt " & Meldung, 999)
            Exit Sub
        Else
            Protokoll.WriteEntry("cmdNeueAdresse_Click: JA wurde gewählt " & Meldung, 999)
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim AdresseSelect As String
        ' Mapping rows are loaded only when they are active, visible, marked DOWN and have a
        ' non-empty Feldzuweisung, ordered by field name.
        AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ADRESSE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE'  and invisible=0  order by feldname;"
        FBFillDataset("FELDZUWEISUNGEN_ADRESSE", 130, "", AdresseSelect, "", Nothing, Nothing)

        ' Below 5200 there are separate billing (RE) and delivery (LI) mapping tables for
        ' Anschrift and Ansprechpartner; from 5200 on there is a single table for each.
        If SWVersionInteger < 5200 Then
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSCHRIFT_RE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Anschrift_RE", 140, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSCHRIFT_LI' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Anschrift_LI", 150, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSPRECHPARTNER_RE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Ansprechpartner_RE", 160, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSPRECHPARTNER_LI' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Ansprechpartner_LI", 170, "", AdresseSelect, "", Nothing, Nothing)
        Else

            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSCHRIFT' and char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Anschrift", 151, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSPRECHPARTNER' and char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Ansprechpartner", 171, "", AdresseSelect, "", Nothing, Nothing)
        End If

        Dim BPAdrNr As String
        If SWVersionInteger < 5200 Then
            ' CLng requires the label to hold a numeric id. The empty number and 0 distinguish
            ' this call from CmdNeuerAsp, which passes an existing address and Anschrift.
            BPAdrNr = BPAdresse_Anlegen(CLng(lblSWUserID.Text), False, "", 0)
        Else
            BPAdrNr = BPAdresse_Anlegen52(CLng(lblSWUserID.Text), False, "", 0)
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        ' On failure the method exits before Dublette_entfernen, so the entry stays listed and can
        ' be tried again.
        If BPAdrNr = "-1" Or BPAdrNr = "" Then
            Meldung = "Ein Fehler ist aufgetreten beim Versuch die Adresse zuzuweisen. " & vbCrLf & "Bitte prüfen Sie das Protokoll."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            lblHinweis.Text = Meldung
            lblHinweis.Visible = True
            Exit Sub
        Else
            lblHinweis.Text = "Adresse: " & BPAdrNr & " wurde angelegt."
            lblHinweis.Visible = True
        End If

        Dublette_entfernen()

    End Sub

    ''' <summary>
    ''' Deletes the USER_DUBLETTE entry of the selected shop user and removes the matching row from
    ''' the bound "Dubletten" table. It then clears both selection labels and empties DGVBP. It
    ''' reads lblSWUserID before clearing it, so callers must not reset the label first.
    ''' </summary>
    Sub Dublette_entfernen()
        FBExecuteSQLNonQuery("delete from USER_Dublette where SW_S_USER_ID=" & lblSWUserID.Text & ";", Nothing, "")

        ' hier die Zeile entfernen
        Dim Auswahl As DataRow()
        Dim suchstring As String

        suchstring = "ID = " & lblSWUserID.Text
        ' The filter "ID = <id>" needs the numeric id. At most one row is expected, and only the
        ' first match is deleted.
        Auswahl = MySQLDataset.Tables("Dubletten").Select(suchstring)
        If Auswahl.Length > 0 Then
            Auswahl(0).Delete()
        End If

        DGVSHOP.Refresh()
        lblSWUserID.Text = ""
        lblBPAdrNr.Text = ""
        DGVSHOP.Rows.ClearSelection()
        ' Removing index 0 Count times empties the grid from the front, since every removal shifts
        ' the remaining rows down.
        For Var = 0 To DGVBP.Rows.Count - 1
            DGVBP.Rows.RemoveAt(0)
        Next
        DGVBP.DataSource = Nothing
        DGVBP.Refresh()

        ' Re-arms the layout timer so both grids get their layout again after the changes.
        Timer_SetLayoutOrderShop.Enabled = True
    End Sub
    ''' <summary>
    ''' Needs both a shop user and a candidate pair, such as "10023/2", which splits into Name1
    ''' "10023" and BPAnsNr 2. After a logged confirmation it refreshes the mappings and calls the
    ''' create routine with that address and Anschrift. On success it removes the entry; on failure
    ''' the entry stays.
    ''' </summary>
    Private Sub CmdNeuerAsp_Click(sender As Object, e As EventArgs) Handles cmdNeuerAsp.Click
        Dim Name1 As String = ""
        Dim BPAnsNr As Integer = 0
        Dim AdressString As String = ""

        lblHinweis.Visible = False

        If lblSWUserID.Text.Length = 0 Then
            MessageBox.Show("Bitte erst die Adresse vom Shop auswählen.")
            Exit Sub
        End If

        ' A valid pair has at least one character before "/", so anything shorter than two
        ' characters is rejected before splitting.
        If lblBPAdrNr.Text.Length < 2 Then
            MessageBox.Show("Bitte erst die Adresse vom büro+ auswählen.")
            Exit Sub
        End If
        ' lblBPAdrNr comes from DGVBP_CellClick, whose values are always built as "AdrNr/AnsNr" in
        ' BPAdressen_holen.
        Name1 = Strings.Left(lblBPAdrNr.Text, InStr(lblBPAdrNr.Text, "/") - 1)
        BPAnsNr = CType(Mid(lblBPAdrNr.Text, InStr(lblBPAdrNr.Text, "/") + 1), Integer)
        If Name1 = "" Then
            MessageBox.Show("Kann die passende Adressnummer im büro+ nicht finden!")
            Exit Sub
        End If

        Meldung = "Sind Sie sicher, dass die Shopware Adresse der büro+ Adresse: " & Name1 & " mit der Anschrift: " & BPAnsNr.ToString & " als neuer Ansprechpartner zugewiesen werden soll?"
        If MessageBox.Show(Meldung, "Adresse neu anlegen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False) = Windows.Forms.DialogResult.No Then
            Protokoll.WriteEntry("Neuer Ansprechpartner: NEIN wurde gewählt: " & Meldung, 999)
            Exit Sub
        Else
            Protokoll.WriteEntry("Neuer Ansprechpartner: JA wurde gewählt: " & Meldung, 999)
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim AdresseSelect As String
        AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ADRESSE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE'  and invisible=0 order by feldname;"
        FBFillDataset("FELDZUWEISUNGEN_ADRESSE", 130, "", AdresseSelect, "", Nothing, Nothing)

        If SWVersionInteger < 5200 Then
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSCHRIFT_RE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Anschrift_RE", 140, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSCHRIFT_LI' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Anschrift_LI", 150, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSPRECHPARTNER_RE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Ansprechpartner_RE", 160, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.ZielTabelle)='ANSPRECHPARTNER_LI' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Ansprechpartner_LI", 170, "", AdresseSelect, "", Nothing, Nothing)
        Else

            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSCHRIFT' and char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Anschrift", 151, "", AdresseSelect, "", Nothing, Nothing)
            AdresseSelect = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSPRECHPARTNER' and char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_Ansprechpartner", 171, "", AdresseSelect, "", Nothing, Nothing)
        End If

        If SWVersionInteger < 5200 Then
            AdressString = BPAdresse_Anlegen(CLng(lblSWUserID.Text), False, Name1, BPAnsNr)
        Else
            AdressString = BPAdresse_Anlegen52(CLng(lblSWUserID.Text), False, Name1, BPAnsNr)
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        If AdressString = "-1" Or AdressString = "" Then
            Meldung = "Ein Fehler ist aufgetreten beim Versuch die Adresse zuzuweisen. - Prüfen Sie das Protokoll."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            lblHinweis.Text = Meldung
            lblHinweis.Visible = True
            ' Unlike CmdNeueAdr, this handler sets the hint colour itself: pink for failure, green
            ' for success.
            lblHinweis.Style.BackColor = Color.Pink
            Exit Sub
        Else
            lblHinweis.Text = "Adresse: " & AdressString & " wurde angelegt."
            lblHinweis.Visible = True
            lblHinweis.Style.BackColor = Color.LightGreen
        End If

        Dublette_entfernen()

    End Sub

    ''' <summary>
    ''' Finds the "BPADRNR" column in any case and copies the clicked row's pair into lblBPAdrNr.
    ''' The default of -1 lets index 0 count as found. The label is not cleared first, so a click
    ''' where the column is missing keeps the previous pair.
    ''' </summary>
    Private Sub DGVBP_CellClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVBP.CellClick

        Dim Spalte = -1

        For Each Spalte2 As PureComponents.EntrySet.Lists.LightGridColumn In DGVBP.Columns
            If Spalte2.Text.ToUpper = "BPADRNR" Then
                Spalte = Spalte2.Index
                Exit For
            End If
        Next
        If Spalte >= 0 Then
            lblBPAdrNr.Text = StringNOTDBNull(DGVBP.Rows(e.Cell.Row.Index).Cells(Spalte).Text, "")
        End If
    End Sub
End Class
