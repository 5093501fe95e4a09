' Provides the preview and editing logic for the price-synchronisation settings form, where each
' price edit box whose name starts with TXTSW holds a List & Label expression. Typing in such a
' box calls SetVorschau, which writes the expression and its used identifiers to the
' Feldzuweisungen table for the control in AktuellesControl and the chosen price group. It then
' evaluates the expression and shows the result in a label coloured green or pink. The formula
' button opens the List & Label expression dialog for that same control. The autofill panel
' regenerates every price expression for a chosen sales price group, with the field handlers
' detached while it does so.
Imports combit.ListLabel19
Imports BpNT

Partial Public Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form


    Private Sub FrmEinstSyncArtikepreise_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim BPVorschauDemoArtikeigenschaft As String = ""
        Dim i As Integer = 0

        ' A range on the article dataset is cancelled first so that the index change and First
        ' below see all articles, not a filtered subset.
        If CType(BPArtikel, IAutoDataSet14).IsRanged Then
            CType(BPArtikel, IAutoDataSet14).CancelRange()
        End If


        ' im Artikelstamm auf jeden Fall den aufsteigenden Index Nr setzen
        CType(BPArtikel, IAutoDataSet14).Indices.Item("Nr").Select()

        ' Positions the article dataset on the lowest article number under the Nr index just
        ' selected.
        CType(BPArtikel, IAutoDataSet14).First()

        ' With no articles the preview expressions have no record to evaluate against, so the user
        ' is only warned and the form still opens.
        If CType(BPArtikel, IAutoDataSet14).RecordCount = 0 Then
            Try
                If CType(BPArtikel, IAutoDataSet14).RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception

            End Try
        End If


        ' Reads the stored preview article; a null parameter becomes an empty string, which takes
        ' the default branch below.
        BPVorschauDemoArtikeigenschaft = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim

        If BPVorschauDemoArtikeigenschaft = "" Then
            ' erster Artikel bei Vorbelegungen
            Try
                ' Preselects the first article; an empty combo would throw here, which the empty
                ' Catch absorbs.
                ComboBPVorschauDemoArtikNr.SelectedIndex = 0
            Catch ex As Exception

            End Try

        Else

            ' The stored value may carry the combo's "number - text" form, so only the part before
            ' " -" is kept, e.g. "4711 - Schraube" gives "4711".
            If InStr(BPVorschauDemoArtikeigenschaft, " -") > 0 Then
                BPVorschauDemoArtikeigenschaft = Microsoft.VisualBasic.Left(BPVorschauDemoArtikeigenschaft, InStr(BPVorschauDemoArtikeigenschaft, " -") - 1)
                BPVorschauDemoArtikeigenschaft = Trim(BPVorschauDemoArtikeigenschaft)
            End If

            ' Selects the first item that starts with the number followed by " -"; if nothing
            ' matches, the combo selection is left as it was.
            For i = 0 To ComboBPVorschauDemoArtikNr.Items.Count - 1
                If ComboBPVorschauDemoArtikNr.Items.Item(i).ToString.StartsWith(BPVorschauDemoArtikeigenschaft & " -") Then
                    ComboBPVorschauDemoArtikNr.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If

        ' Puts the focus on the first price field once the form is shown.
        txtSWPRICETO.Select()
    End Sub
    ''' <summary>
    ''' Each text change stops and restarts the one-second timer, so it only elapses after the user
    ''' has stopped typing for 1000 ms.
    ''' </summary>
    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.TextChanged
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Dim result As Boolean = False
        Dim sumText As String = ""
        ' Default field type for the expression dialog; the two live-shopping bound fields get a
        ' different type further down.
        Dim fieldType As LlFieldType = CType(134217728, LlFieldType)


        LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL.Core.LlSetOption(LlOption.SortVariables, 0)

        ' sAusdruck is handed to the dialog by reference and comes back with the edited
        ' expression.
        Dim sAusdruck As String = CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Text

        sumText = ""

        ' The dialog caption comes from the control name, and its last character is the price
        ' index, e.g. txtSWPriceFrom3 gives "Preis 3 Menge ab". The sumText = "" guards let the
        ' first match win, so the longer prefixes must be tested before the plain TXTSWPRICE
        ' prefix, which matches all of them.
        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSWPRICETO") Then sumText = "Preis " & Microsoft.VisualBasic.Right(CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name, 1) & " Menge bis"
        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSWPRICEFROM") And sumText = "" Then sumText = "Preis " & Microsoft.VisualBasic.Right(CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name, 1) & " Menge ab"
        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSWPRICEPSEUDO") And sumText = "" Then sumText = "Pseudopreis " & Microsoft.VisualBasic.Right(CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name, 1)
        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSWPRICEPERCENT") And sumText = "" Then sumText = "Preis " & Microsoft.VisualBasic.Right(CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name, 1) & " in Prozent"
        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSWPRICEREGULATION") And sumText = "" Then sumText = "günstigster Preis " & Microsoft.VisualBasic.Right(CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name, 1) & " innerhalb der letzten 30 Tage"

        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSWPRICE") And sumText = "" Then sumText = "Preis " & Microsoft.VisualBasic.Right(CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name, 1)
        ' This test has no guard, so any TXTSWPRICELIVE name overrides the "Preis" caption that
        ' the previous line had already set for it.
        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper.StartsWith("TXTSWPRICELIVE") Then sumText = "Liveshoppingpreis "

        ' Exact name comparison, so only the Von and Bis live-shopping fields change field type
        ' and txtSWPriceLive keeps the default.
        If CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper = "TXTSWPRICELIVEVON" Or CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name.ToUpper = "TXTSWPRICELIVEBIS" Then fieldType = CType(67108864, LlFieldType)

        ' The field list is emptied before the dialog opens.
        LL.Fields.Clear()

        result = False
        Try
            ' The result flag is not checked, so the returned text is always written back.
            ' SetVorschau then stores and previews it; if the dialog throws, the control keeps its
            ' old text.
            LL.Core.LlDlgEditLine(Me.Handle, sAusdruck, fieldType, sumText, result)
            CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Text = sAusdruck

            SetVorschau()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Key handler attached at run time to every TXTSW field: Ctrl+A selects all text, and F2 opens
    ''' the text in the FrmFeldlupe zoom dialog.
    ''' </summary>
    Private Sub PreisKeyDown(sender As Object, e As KeyEventArgs)
        If e.Control And e.KeyCode = Keys.A Then
            CType(sender, PureComponents.EntrySet.Controls.EditBox).SelectAll()
            Return
        End If

        If e.KeyCode = Keys.F2 Then

            ' The sender type is compared by its full type name; any other sender is treated as a
            ' plain TextBox.
            If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = CType(sender, PureComponents.EntrySet.Controls.EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = CType(sender, System.Windows.Forms.TextBox).Text
            End If
            ' The edited text is copied back only when the dialog closes with OK.
            If FrmFeldlupe.ShowDialog = DialogResult.OK Then
                If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    CType(sender, PureComponents.EntrySet.Controls.EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    CType(sender, System.Windows.Forms.TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            Try
                ' Disposing the default form instance means the next F2 press gets a fresh
                ' FrmFeldlupe.
                FrmFeldlupe.Dispose()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Persists and previews the expression of the control in AktuellesControl. Nothing happens
    ''' until a control is current and the price-group combo text contains " - ".
    ''' </summary>
    Public Sub SetVorschau()
        Dim sFieldname As String = ""
        Dim zFieldDefinition As String = ""
        Dim PriceGroup As String = ""
        Dim sSQL As String = ""
        Dim sLLFields As String = ""

        If Not IsNothing(AktuellesControl) Then

            If InStr(ComboPriceGroup.Text, " - ") Then
                Try
                    ' The price group is the text before " - ", e.g. "VK1 - Verkauf" gives "VK1";
                    ' "EK" is used if the extraction throws.
                    PriceGroup = Microsoft.VisualBasic.Left(ComboPriceGroup.Text, InStr(ComboPriceGroup.Text, " - ") - 1).Trim
                Catch ex As Exception
                    PriceGroup = "EK"
                End Try


                ' Mid from position 4 drops the three-character control prefix and lowercases the
                ' rest, e.g. txtSWPriceFrom3 becomes "swpricefrom3", the key used in
                ' Feldzuweisungen.feldname.
                sFieldname = Microsoft.VisualBasic.Mid(CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Name, 4).ToLower

                zFieldDefinition = CType(AktuellesControl, PureComponents.EntrySet.Controls.EditBox).Text

                Try
                    sLLFields = LL_Get_UsedIdentifierslist(zFieldDefinition)


                    ' Single quotes are doubled in every value so they stay inside the SQL string
                    ' literals. As an UPDATE, it only changes a row that already exists for this
                    ' field name and price group.
                    sSQL = "update Feldzuweisungen set Feldzuweisung='" & Replacestr(zFieldDefinition, "'", "''") &
                        "', UsedIdentifiers='" & Replacestr(sLLFields, "'", "''") &
                        "' where Feldzuweisungen.feldname='" & Replacestr(sFieldname, "'", "''") & "' and Preisgruppe='" & Replacestr(PriceGroup.ToString, "'", "''") & "';"
                    Dim sError As String = ""
                    FBExecuteSQLNonQuery(sSQL, Nothing, sError)
                Catch ex As Exception
                    ' Storage failures are logged and do not stop the preview below.
                    Meldung = ex.Message
                    Protokoll.WriteErrorEntry("ArtikPreise SetVorschau: " & Meldung)
                End Try

                Try
                    ' The expression is evaluated directly and each "¶" in the result becomes a
                    ' line break. The label turns green on success and pink when evaluation
                    ' throws, leaving the previous text in place.
                    lblVorschautext.Text = Replacestr(CStr(LL.EvaluateExpression(zFieldDefinition, False)), "¶", vbCrLf)
                    lblVorschautext.BackColor = Color.LightGreen
                Catch ex As Exception
                    lblVorschautext.BackColor = Color.LightPink
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Attached at run time to every TXTSW field, so each keystroke both rewrites the database row
    ''' and refreshes the preview.
    ''' </summary>
    Private Sub PreisTextChanged(sender As Object, e As EventArgs)
        SetVorschau()
    End Sub

    ''' <summary>
    ''' Shows the autofill panel by positioning and raising its labels, combos and buttons over the
    ''' form.
    ''' </summary>
    Private Sub CmdVerkaufspreisgruppeAutofill_Click(sender As Object, e As EventArgs) Handles cmdVerkaufspreisgruppeAutofill.Click
        Dim px As Point = Nothing

        lblVerkaufspreisgruppeBeschreibung.Left = 22
        lblVerkaufspreisgruppeBeschreibung.Top = 135
        lblVerkaufspreisgruppeBeschreibung.Height = 360
        lblVerkaufspreisgruppeBeschreibung.Width = 620
        lblVerkaufspreisgruppeBeschreibung.Visible = True
        lblVerkaufspreisgruppeBeschreibung.BringToFront()

        Meldung = "Hier haben Sie die Möglichkeit alle Felder mit optimalen Vorgabewerten von Allerex für dieses Formular zu füllen." & vbCrLf
        Meldung = Meldung & "Stellen Sie die Verkaufspreisgruppe in der Auswahlliste ein, deren Preise Sie im Shop sehen möchten." & vbCrLf
        Meldung = Meldung & "Eigene Einstellungen gehen dabei verloren."

        lblVerkaufspreisgruppeBeschreibung.Text = Meldung

        lblVerkaufspreisgruppe.Text = "VKGruppe"
        lblVerkaufspreisgruppe.Left = 110
        lblVerkaufspreisgruppe.Top = 200
        lblVerkaufspreisgruppe.Visible = True
        lblVerkaufspreisgruppe.BringToFront()


        Dim i As Integer = 0

        ComboVerkaufspreisgruppe.Items.Clear()
        ' The loop bound is inclusive, so a value of 3 in BPAnzahl_freigeschalteter_Preise gives
        ' the entries 0, 1, 2 and 3, with 0 preselected.
        For i = 0 To BPAnzahl_freigeschalteter_Preise
            ComboVerkaufspreisgruppe.Items.Add(i.ToString)
        Next i
        ComboVerkaufspreisgruppe.SelectedIndex = 0

        px.X = 50
        px.Y = 200
        ComboVerkaufspreisgruppe.Location = px
        ComboVerkaufspreisgruppe.Width = 50
        ComboVerkaufspreisgruppe.Visible = True
        ComboVerkaufspreisgruppe.BringToFront()


        lblSelFeldPseudopreis.Left = 300
        lblSelFeldPseudopreis.Top = 240
        lblSelFeldPseudopreis.Visible = True
        lblSelFeldPseudopreis.BringToFront()

        px.X = 50
        px.Y = 240
        ComboSelFeldPseudopreis.Location = px
        ComboSelFeldPseudopreis.Width = 250
        ComboSelFeldPseudopreis.Visible = True
        ComboSelFeldPseudopreis.BringToFront()


        cmdVKPreisgruppePREIS.Left = 50
        cmdVKPreisgruppePREIS.Top = 280
        cmdVKPreisgruppePREIS.Visible = True
        cmdVKPreisgruppePREIS.BringToFront()

        cmdVKPreisgruppeProzent.Left = 200
        cmdVKPreisgruppeProzent.Top = 280
        cmdVKPreisgruppeProzent.Visible = True
        cmdVKPreisgruppeProzent.BringToFront()

        cmdVKPreisgruppeAbbruch.Left = 350
        cmdVKPreisgruppeAbbruch.Top = 280
        cmdVKPreisgruppeAbbruch.Visible = True
        cmdVKPreisgruppeAbbruch.BringToFront()

    End Sub

    ''' <summary>
    ''' Hides every control that the autofill button made visible; it is also triggered at the end
    ''' of the PREIS button handler.
    ''' </summary>
    Private Sub CmdVKPreisgruppeAbbruch_Click(sender As Object, e As EventArgs) Handles cmdVKPreisgruppeAbbruch.Click
        ComboVerkaufspreisgruppe.Visible = False

        lblVerkaufspreisgruppeBeschreibung.Visible = False
        cmdVKPreisgruppePREIS.Visible = False
        cmdVKPreisgruppeProzent.Visible = False
        cmdVKPreisgruppeAbbruch.Visible = False
        lblVerkaufspreisgruppe.Visible = False

        lblSelFeldPseudopreis.Visible = False
        ComboSelFeldPseudopreis.Visible = False

    End Sub

    Private Sub CmdVKPreisgruppePREIS_Click(sender As Object, e As EventArgs) Handles cmdVKPreisgruppePREIS.Click

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The handlers are removed first so that the bulk text assignments below do not fire
        ' SetVorschau, and its database update, once per field.
        For Each ctl As Control In AlleControls
            If ctl.name.ToUpper.StartsWith("TXTSW") Then
                RemoveHandler ctl.GotFocus, AddressOf PreisGotFocus
                RemoveHandler ctl.KeyDown, AddressOf PreisKeyDown
                RemoveHandler ctl.TextChanged, AddressOf PreisTextChanged

            End If
        Next


        Set_Mengen_staffel()

        Set_PseudoPreisSelFeld()

        ' Builds the net price for the chosen group: the price is divided by (100 + tax rate) /
        ' 100 when the group's tax-included flag is True, otherwise by 1. For example, a price of
        ' 119 with Sz 19 gives 119 / 1.19 = 100.
        txtSWPRICE.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"

        txtSWPRICE0.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab0__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE1.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab1__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE2.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab2__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE3.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab3__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE4.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab4__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE5.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab5__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE6.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab6__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE7.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab7__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE8.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab8__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        txtSWPRICE9.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab9__Pr) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+NULLSAFE(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"

        ' The base price has no discount, so its percent is the constant 0.
        txtSWPricePercent.Text = "0"
        ' The discount percent for each tier is 100 minus the tier price as a share of the base
        ' price, e.g. base 100 and tier price 80 give 20.
        txtSWPricePercent0.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab0__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent1.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab1__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent2.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab2__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent3.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab3__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent4.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab4__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent5.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab5__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent6.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab6__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent7.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab7__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent8.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab8__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"
        txtSWPricePercent9.Text = "100-(NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab9__Pr) * 100 / NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis))"

        ' The live-shopping fields map straight to the group's special price and its start and end
        ' fields, with no tax adjustment.
        txtSWPriceLive.Text = "ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__SPr"
        txtSWPriceLiveVon.Text = "ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__SVonDat"
        txtSWPriceLiveBis.Text = "ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__SBisDat"

        ' Hidden price fields are cleared before their handlers are reattached, so clearing them
        ' does not trigger SetVorschau. Because each handler was removed above, adding it again
        ' leaves one subscription per event.
        For Each ctl As Control In AlleControls
            If ctl.name.ToUpper.StartsWith("TXTSW") Then
                If Not ctl.Visible Then
                    CType(ctl, PureComponents.EntrySet.Controls.EditBox).Text = ""
                End If
                AddHandler ctl.GotFocus, AddressOf PreisGotFocus
                AddHandler ctl.KeyDown, AddressOf PreisKeyDown
                AddHandler ctl.TextChanged, AddressOf PreisTextChanged

            End If
        Next
        FelderSpeichern()

        ' erstes PreisFeld aktivieren
        For Each ctl In AlleControls
            If ctl.name.ToUpper.StartsWith("TXTSW") Then
                ctl.Focus()
                SetVorschau()
                Exit For
            End If
        Next

        Windows.Forms.Cursor.Current = Cursors.Default

        ' Reuses the cancel button's handler to hide the autofill panel once the fields are
        ' filled.
        cmdVKPreisgruppeAbbruch.PerformClick()

    End Sub

End Class
