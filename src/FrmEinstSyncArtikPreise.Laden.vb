' Sets up the shop price-settings form when it loads and shows a live preview of the price
' expression in whichever price field has focus. The Load handler first blanks stored field
' assignments and hides inputs for discount groups above the enabled count. It then enables
' optional inputs depending on a shop plugin and a shop table column, fills combo boxes from the
' article file, the shop's customer groups and numeric selection fields, and wires every control
' named TXTSW… to shared handlers. PreisGotFocus depends on the AlleControls list built during
' Load and on the demo-article combo's background colour. It highlights the focused field, stores
' it in AktuellesControl and evaluates its text for the preview label.
Imports System.Data.OleDb
Imports BpNT
Imports Firebirdsql

Partial Public Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Database writes happen here on every open, so merely opening the form rewrites the
    ''' Feldzuweisungen rows for unused groups, tier bounds and orphaned price groups.
    ''' </summary>
    Private Sub FrmEinstSyncArtikelStaffelpreise_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sql As String = ""
        Dim ctr As Integer = 0
        Dim i As Integer = 0
        Dim eintrag As String = ""
        Dim eintrag2 As String = ""
        Dim ManSelLiveAktiv As Boolean = False
        Dim rabtyp As String = ""

        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Preise wurde aufgerufen", 999)
        Meldung = "Hier legen Sie die Preise für den Shop fest." & vbNewLine
        Meldung = Meldung & "Beachten Sie: ALLE PREISE MÜSSEN IMMER NETTO ÜBERGEBEN WERDEN." & vbNewLine
        Meldung = Meldung & "DAHER DIE KOMPLEXEN FUNKTIONEN, DIE DIE MWST RAUSRECHNET. "
        lblHinweis.Text = Meldung

        ' AlleControls has to be filled first, because the hiding loop, the handler wiring and
        ' PreisGotFocus all walk this list.
        AlleControls = AllControls(Me)

        ' Groups run from 1 to 9. With 3 enabled groups, ctr runs 4 to 9, which hides TXTSW fields
        ' whose names end in 4…9 and the labels LBL4…LBL9.
        If BPAnzahl_Freigeschalteter_Rabattgruppen < 9 Then
            For ctr = (BPAnzahl_Freigeschalteter_Rabattgruppen + 1) To 9 Step 1
                For Each ctl In AlleControls
                    If ctl.Name.EndsWith(ctr.ToString) = True And ctl.Name.ToUpper.StartsWith("TXTSW") = True Then ctl.Visible = False
                    If ctl.Name.ToUpper = "LBL" & ctr.ToString Then ctl.Visible = False
                Next 'Next ctl
                ' All five assignments of an unused group (from, to, price, percent, regulation)
                ' are emptied, so no mapping stays stored for a hidden group.
                sql = "Update Feldzuweisungen set Feldzuweisung='',UsedIdentifiers='' where Feldzuweisungen.feldname='swpricefrom" & ctr.ToString & "';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update Feldzuweisungen set Feldzuweisung='',UsedIdentifiers='' where Feldzuweisungen.feldname='swpriceto" & ctr.ToString & "';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update Feldzuweisungen set Feldzuweisung='',UsedIdentifiers='' where Feldzuweisungen.feldname='swprice" & ctr.ToString & "';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update Feldzuweisungen set Feldzuweisung='',UsedIdentifiers='' where Feldzuweisungen.feldname='swpricepercent" & ctr.ToString & "';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update Feldzuweisungen set Feldzuweisung='',UsedIdentifiers='' where Feldzuweisungen.feldname='swpriceregulation" & ctr.ToString & "';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
            Next 'Next ctr
        End If

        ' With no groups enabled, the bundle rebate type is forced to 'abs' and the base tier's
        ' upper bound to 99999999.
        If BPAnzahl_Freigeschalteter_Rabattgruppen = 0 Then
            sql = "Update Feldzuweisungen set Feldzuweisung='abs',UsedIdentifiers='' where Feldzuweisungen.feldname='SCSW_BUNDLERABTYPE';"
            FBExecuteSQLNonQuery(sql, Nothing, "")
            sql = "Update Feldzuweisungen set Feldzuweisung='99999999',UsedIdentifiers='' where Feldzuweisungen.feldname='swpriceto';"
            FBExecuteSQLNonQuery(sql, Nothing, "")
        End If

        'Das Standardfeld Artikelpreise muss für SW auf 1 schreiben
        sql = "Update Feldzuweisungen set Feldzuweisung='1' where Feldzuweisungen.Feldname='swpricefrom';"
        FBExecuteSQLNonQuery(sql, Nothing, "")
        ' The last enabled group always gets the open upper bound. With 3 groups this is
        ' swpriceto3; with 0 groups the name becomes swpriceto0.
        sql = "Update Feldzuweisungen set Feldzuweisung='99999999',UsedIdentifiers='' where Feldzuweisungen.feldname='swpriceto" & BPAnzahl_Freigeschalteter_Rabattgruppen.ToString & "';"
        FBExecuteSQLNonQuery(sql, Nothing, "")


        ' The matching field is disabled so the fixed upper bound cannot be edited; the loop stops
        ' at the first hit.
        For Each ctl In AlleControls
            If ctl.Name.ToUpper = "TXTSWPRICETO" & BPAnzahl_Freigeschalteter_Rabattgruppen.ToString Then
                ctl.Enabled = False
                Exit For
            End If
        Next 'Next ctl

        ' The Liveshopping inputs below are enabled only when the shop reports this plugin.
        If SW_PluginVorhanden("LIVESHOPPING") = True Then
            ManSelLiveAktiv = True
        Else
            ManSelLiveAktiv = False
        End If

        If ManSelLiveAktiv = False Then
            lblSWPriceLive.Enabled = False
            lblSWPriceLiveBis.Enabled = False
            lblSWPriceLiveVon.Enabled = False
            txtSWPriceLive.Enabled = False
            txtSWPriceLiveBis.Enabled = False
            txtSWPriceLiveVon.Enabled = False
            lblLiveshoppingHinweis.Visible = True
            chkArtikLiveshoppingAktiv.Checked = False
            chkArtikLiveshoppingAktiv.Enabled = False
        Else
            lblSWPriceLive.Enabled = True
            lblSWPriceLiveBis.Enabled = True
            lblSWPriceLiveVon.Enabled = True
            txtSWPriceLive.Enabled = True
            txtSWPriceLiveBis.Enabled = True
            txtSWPriceLiveVon.Enabled = True
            chkArtikLiveshoppingAktiv.Enabled = True
            lblLiveshoppingHinweis.Visible = False
            ' The stored parameter is read only when the plugin exists, and a null value counts as
            ' unchecked.
            chkArtikLiveshoppingAktiv.Checked = BooleanNotDBnull(FBGetProgrammParameter("ARTIKLIVESHOPPINGAKTIV", FBProgramParameterType.[BOOLEAN], "APPPARAMETER", Nothing), False)
        End If

        ' The regulation-price inputs are usable only when the shop's price table actually has a
        ' regulation_price column.
        If MySQLFieldExists("s_articles_prices", "regulation_price") = True Then
            txtSWPriceRegulation.Enabled = True
            txtSWPriceRegulation0.Enabled = True
            txtSWPriceRegulation1.Enabled = True
            txtSWPriceRegulation2.Enabled = True
            txtSWPriceRegulation3.Enabled = True
            txtSWPriceRegulation4.Enabled = True
            txtSWPriceRegulation5.Enabled = True
            txtSWPriceRegulation6.Enabled = True
            txtSWPriceRegulation7.Enabled = True
            txtSWPriceRegulation8.Enabled = True
            txtSWPriceRegulation9.Enabled = True
        Else
            txtSWPriceRegulation.Enabled = False
            txtSWPriceRegulation0.Enabled = False
            txtSWPriceRegulation1.Enabled = False
            txtSWPriceRegulation2.Enabled = False
            txtSWPriceRegulation3.Enabled = False
            txtSWPriceRegulation4.Enabled = False
            txtSWPriceRegulation5.Enabled = False
            txtSWPriceRegulation6.Enabled = False
            txtSWPriceRegulation7.Enabled = False
            txtSWPriceRegulation8.Enabled = False
            txtSWPriceRegulation9.Enabled = False
        End If

        'Die ersten 10 Bp-Artikelnummern in die Liste einfügen:
        '--------------------------------------------------------------------------------------------------------
        ComboBPVorschauDemoArtikNr.Items.Clear()
        ' Cancelling any active range and selecting the "Nr" index makes the scan start at the
        ' lowest number of the whole table. At most 10 entries of the form "ArtNr - Suchbeg" are
        ' added.
        If BPArtikel.IsRanged = True Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        Do While BPArtikel.Eof = False And i < 10
            eintrag = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
            ComboBPVorschauDemoArtikNr.Items.Add(eintrag)
            i += 1
            BPArtikel.Next()
        Loop

        ' The last stored demo article is put back only when it is not blank.
        eintrag2 = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.[STRING], "APPPARAMETER", Nothing), "").Trim
        If eintrag2 <> "" Then ComboBPVorschauDemoArtikNr.Text = eintrag2

        '--------------------------------------------------------------------------------------------------------

        For Each ctl As Control In AlleControls
            ' Each TXTSW control gets the three shared handlers once per load. TXTSWPRICE becomes
            ' the initial AktuellesControl.
            If ctl.Name.ToUpper.StartsWith("TXTSW") = True Then
                AddHandler ctl.GotFocus, AddressOf PreisGotFocus
                AddHandler ctl.KeyDown, AddressOf PreisKeyDown
                AddHandler ctl.TextChanged, AddressOf PreisTextChanged
            End If
            If ctl.Name.ToUpper = "TXTSWPRICE" Then AktuellesControl = ctl
        Next

        'Die Preisgruppen aufzählen
        '--------------------------------------------------------------------------------------------------------------------------------
        sql = "Select * from s_core_customergroups;"
        ' The groups land in MySQLDataset under "scorecustomergroups". On failure Load ends here,
        ' so Felderladen, the selection-field list and the preview are skipped.
        If MySQLFillDataset("scorecustomergroups", 360, "", sql, "") = False Then
            MessageBox.Show("Kann die Preisgruppen nicht einlesen.")
            Exit Sub
        End If
        ' ctr restarts at 2 and counts each group, so n groups give a drop-down height of n+2
        ' items.
        ctr = 2
        ComboPriceGroup.Items.Clear()
        ' This builds a delete for assignment rows whose Preisgruppe matches no current shop
        ' group, with quotes doubled. For groups EK and H the result is "… where
        ' Feldzuweisungen.Preisgruppe<>'EK' AND Feldzuweisungen.Preisgruppe<>'H'".
        sql = "Delete from Feldzuweisungen where "
        For Each dr As DataRow In MySQLDataset.Tables("scorecustomergroups").Rows
            ' Combo entries join key and description with " - ", which is why the key must not
            ' contain " -". The group is still added after the warning.
            If InStr(dr.Item("groupkey").ToString, " -") > 0 Then
                Meldung = "Es gibt im Shop eine Kundengruppe (" & dr.Item("groupkey").ToString & "),"
                Meldung = Meldung & vbNewLine & "deren Kurzbezeichnung die Zeichen ' -' (also ein Leerzeichen gefolgt von einem Bindestrich) haben."
                Meldung = Meldung & vbNewLine & "Das darf nicht sein - diese Zuweisung wird intern verwendet."
                Meldung = Meldung & vbNewLine & "Ändern Sie die Kurzbezeichnung der Kundengruppe im Shop!"
                MessageBox.Show(Meldung)
            End If
            ComboPriceGroup.Items.Add(dr.Item("groupkey").ToString & " - " & dr.Item("description").ToString)
            sql = sql & " Feldzuweisungen.Preisgruppe<>'" & dr.Item("groupkey").ToString.Replace("'", "''") & "' AND "
            ctr += 1
        Next
        ' Cutting 5 characters removes the trailing " AND ". With no groups the text ends in
        ' "where " instead, so no delete runs.
        If sql.EndsWith(" AND ") = True Then
            sql = Strings.Left(sql, sql.Length - 5)
            Protokoll.WriteEntry("VK Preisgruppen löschen: " & sql, 10)
            FBExecuteSQLNonQuery(sql, Nothing, "")
        End If
        ' The first shop group becomes the preselected price group.
        eintrag = ComboPriceGroup.Items(0).ToString
        ComboPriceGroup.Text = eintrag
        ComboPriceGroup.MaxDropDownItems = ctr
        '----------------------------------------------------------------------------------------------------------------

        Call Felderladen()

        'Die Selektionsfelder auflisten, welche als Field für ein Pseudopreis verwendet werden könnten
        '------------------------------------------------------------------------------------------------
        ComboSelFeldPseudopreis.Items.Clear()
        ' The first entry is a placeholder in front of the real selection fields.
        ComboSelFeldPseudopreis.Items.Add("-----")
        For Each selEintrag As DictionaryEntry In BPSelFeldArtikel
            BPSelFeld = CType(selEintrag.Value, BPSelFeldStruct)
            ' Only DOUBLE or FLOAT selection fields are offered, formatted as "SEL<n> - info -
            ' type".
            If BPSelFeld.Fieldtype.ToUpper = "DOUBLE" Or BPSelFeld.Fieldtype.ToUpper = "FLOAT" Then
                eintrag = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                ComboSelFeldPseudopreis.Items.Add(eintrag)
            End If
        Next

        'Die erste Preis hat den Focus und wird somit makiert:
        '----------------------------------------------------------------------------------------------------------------
        txtSWPRICE.Focus()

        ' The preview runs only when the demo-article combo is light green; otherwise the label is
        ' cleared.
        If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
            lblVorschautext.Text = ""
            Exit Sub
        End If

        If txtSWPRICE.Text <> "" Then
            Try
                ' The field text is evaluated by LL19.LL and pilcrows become line breaks. Any
                ' evaluation error just leaves the preview empty.
                lblVorschautext.Text = Replacestr(CStr(LL19.LL.EvaluateExpression(txtSWPRICE.Text, False)), "¶", vbNewLine)
            Catch ex As Exception
                lblVorschautext.Text = ""
            End Try
        Else
            lblVorschautext.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' The sender is cast to EditBox, so these handlers assume every TXTSW control is that control
    ''' type.
    ''' </summary>
    Private Sub PreisGotFocus(ByVal sender As Object, ByVal e As EventArgs)
        If DirectCast(sender, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSW") = True Then
            If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
                lblVorschautext.Text = ""
                Exit Sub
            End If

            ' Every TXTSW field is reset to white before the sender turns light green, so only the
            ' focused field stays highlighted.
            For Each ctl As Control In AlleControls
                If ctl.Name.ToUpper.StartsWith("TXTSW") = True Then
                    DirectCast(CObj(ctl), PureComponents.EntrySet.Controls.EditBox).Style.BackColor = Color.White
                End If
            Next
            DirectCast(sender, PureComponents.EntrySet.Controls.EditBox).Style.BackColor = Color.LightGreen
            ' AktuellesControl follows the focus, so it always names the last price field entered.
            AktuellesControl = DirectCast(sender, Control)
            If DirectCast(sender, PureComponents.EntrySet.Controls.EditBox).Text <> "" Then
                Try
                    ' Whitespace-only text clears the preview without calling the evaluator.
                    If DirectCast(sender, PureComponents.EntrySet.Controls.EditBox).Text.Trim = "" Then
                        lblVorschautext.Text = ""
                        lblVorschautext.BackColor = Color.LightGreen
                    Else
                        lblVorschautext.Text = Replacestr(CStr(LL19.LL.EvaluateExpression(DirectCast(sender, PureComponents.EntrySet.Controls.EditBox).Text, False)), "¶", vbNewLine)
                        lblVorschautext.BackColor = Color.LightGreen
                    End If
                Catch ex As Exception
                    ' On a failed evaluation the label turns pink and keeps its previous text.
                    lblVorschautext.BackColor = Color.LightPink
                End Try
            Else
                lblVorschautext.Text = ""
            End If
        End If
    End Sub

End Class
