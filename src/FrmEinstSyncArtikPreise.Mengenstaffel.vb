' Builds, for one chosen sales price group, the text formulas that map article fields into the
' form's price boxes: base and tier prices, discount percentages, tier quantity bounds, special
' prices and a pseudo price. Those formulas are written into controls whose names start with TXTSW
' and are then stored per price group in the Feldzuweisungen table by FelderSpeichern. A separate
' preview path loads a demo article, its tax-key row and its product group as report variables,
' then calls SetVorschau so the formulas can be evaluated. The formulas use the aliases ARTIKEL
' and ARTIKEL_STSCHL_MANDANT_UST, and the preview loads the tax row under that same alias.
Imports Firebirdsql.Data.FirebirdClient
Imports BpNT
Imports ObveZo.mdlBP_LL_Felder
Imports System.Data.SqlClient

Imports System.Management
Partial Public Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

#Region "Eigener Verkaufspreise"

    ''' <summary>
    ''' Fills every price box from the group in ComboVerkaufspreisgruppe, saves the result and
    ''' refreshes the preview.
    ''' </summary>
    Private Sub CmdVKPreisgruppeProzent_Click(sender As Object, e As EventArgs) Handles cmdVKPreisgruppeProzent.Click

        Cursor.Current = Cursors.WaitCursor

        ' Focus, key and text-change handlers are detached first so that the many Text assignments
        ' below do not fire PreisTextChanged once per box; they are attached again after all boxes
        ' are filled.
        For Each ctl As Control In AlleControls
            If ctl.Name.ToUpper.StartsWith("TXTSW") Then
                RemoveHandler ctl.GotFocus, AddressOf PreisGotFocus
                RemoveHandler ctl.KeyDown, AddressOf PreisKeyDown
                RemoveHandler ctl.TextChanged, AddressOf PreisTextChanged
            End If
        Next

        ' Tier bounds and pseudo price are set before the price formulas, and all of them are in
        ' place before FelderSpeichern reads them.
        Call Set_Mengen_staffel()
        Call Set_PseudoPreisSelFeld()

        ' Base price converted to net: when the group's IklStKz flag is true the stored price is
        ' divided by (100 + tax rate) / 100, otherwise by 1. Example: price 119 with Sz 19 gives
        ' 119 / 1.19 = 100.
        txtSWPRICE.Text = "NULLSAFE(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))"
        ' Tier n price is the net base price reduced by that tier's discount percent Rab n Sz.
        ' Example: net 100 with Rab0 Sz 10 gives 100 * (100 - 10) / 100 = 90.
        txtSWPRICE0.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab0__Sz)))/100)"
        txtSWPRICE1.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab1__Sz)))/100)"
        txtSWPRICE2.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab2__Sz)))/100)"
        txtSWPRICE3.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab3__Sz)))/100)"
        txtSWPRICE4.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab4__Sz)))/100)"
        txtSWPRICE5.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab5__Sz)))/100)"
        txtSWPRICE6.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab6__Sz)))/100)"
        txtSWPRICE7.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab7__Sz)))/100)"
        txtSWPRICE8.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab8__Sz)))/100)"
        txtSWPRICE9.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Preis) / (if(ARTIKEL.VK" & ComboVerkaufspreisgruppe.Text & "__IklStKz=True,(100+Nullsafe(ARTIKEL_STSCHL_MANDANT_UST.Sz))/100,1))*((100 - VAL(nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab9__Sz)))/100)"

        ' The base tier has no discount; tiers 0 to 9 read their percentage from the matching RabN
        ' Sz field.
        txtSWPricePercent.Text = "0"
        txtSWPricePercent0.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab0__Sz)"
        txtSWPricePercent1.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab1__Sz)"
        txtSWPricePercent2.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab2__Sz)"
        txtSWPricePercent3.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab3__Sz)"
        txtSWPricePercent4.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab4__Sz)"
        txtSWPricePercent5.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab5__Sz)"
        txtSWPricePercent6.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab6__Sz)"
        txtSWPricePercent7.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab7__Sz)"
        txtSWPricePercent8.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab8__Sz)"
        txtSWPricePercent9.Text = "Nullsafe(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab9__Sz)"

        ' Special price and its valid-from and valid-to dates are mapped without Nullsafe, so they
        ' pass through the raw field values.
        txtSWPriceLive.Text = "ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__SPr"
        txtSWPriceLiveVon.Text = "ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__SVonDat"
        txtSWPriceLiveBis.Text = "ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__SBisDat"

        For Each ctl As Control In AlleControls
            If ctl.Name.ToUpper.StartsWith("TXTSW") Then
                ' Boxes that are hidden are emptied so that FelderSpeichern stores an empty
                ' assignment for them instead of the generated formula.
                If ctl.Visible = False Then
                    CType(ctl, PureComponents.EntrySet.Controls.EditBox).Text = ""
                End If

                AddHandler ctl.GotFocus, AddressOf PreisGotFocus
                AddHandler ctl.KeyDown, AddressOf PreisKeyDown
                AddHandler ctl.TextChanged, AddressOf PreisTextChanged
            End If
        Next
        ' Saves after handlers are attached again; FelderSpeichern itself only reads the box
        ' texts.
        Call FelderSpeichern()

        ' Focuses only the first TXTSW control found and refreshes the preview once, then stops.
        For Each ctl In AlleControls
            If ctl.Name.ToUpper.StartsWith("TXTSW") Then
                ctl.Focus()
                SetVorschau()
                Exit For
            End If
        Next

        ' Runs the Click handler of the abort button after saving.
        cmdVKPreisgruppeAbbruch.PerformClick()
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Sets each tier's quantity range. The base tier starts at 1 and tier n starts at its Rab n
    ''' Mge quantity. Each upper bound is the next tier's start minus 1, provided that quantity is
    ''' above 0 and the group's RabKz flag is true; otherwise the bound is the open value 99999999.
    ''' Example: Rab0 Mge 10 and Rab1 Mge 50 give base 1 to 9 and tier 0 from 10 to 49.
    ''' </summary>
    Public Sub Set_Mengen_staffel()
        txtSWPRICEFROM.Text = "1"
        txtSWPRICEFROM0.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab0__Mge)"
        txtSWPRICEFROM1.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab1__Mge)"
        txtSWPRICEFROM2.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab2__Mge)"
        txtSWPRICEFROM3.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab3__Mge)"
        txtSWPRICEFROM4.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab4__Mge)"
        txtSWPRICEFROM5.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab5__Mge)"
        txtSWPRICEFROM6.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab6__Mge)"
        txtSWPRICEFROM7.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab7__Mge)"
        txtSWPRICEFROM8.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab8__Mge)"
        txtSWPRICEFROM9.Text = "VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab9__Mge)"

        txtSWPRICETO.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab0__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab0__Mge)-1,99999999)"
        ' A tier's upper bound refers to the next tier only when the number of enabled discount
        ' groups exceeds that tier's index. Tiers beyond that count get the open bound, so
        ' disabled tiers never cap an enabled one.
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 0 Then
            txtSWPRICETO0.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab1__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab1__Mge)-1,99999999)"
        Else
            txtSWPRICETO0.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 1 Then
            txtSWPRICETO1.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab2__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab2__Mge)-1,99999999)"
        Else
            txtSWPRICETO1.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 2 Then
            txtSWPRICETO2.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab3__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab3__Mge)-1,99999999)"
        Else
            txtSWPRICETO2.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 3 Then
            txtSWPRICETO3.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab4__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab4__Mge)-1,99999999)"
        Else
            txtSWPRICETO3.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 4 Then
            txtSWPRICETO4.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab5__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab5__Mge)-1,99999999)"
        Else
            txtSWPRICETO4.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 5 Then
            txtSWPRICETO5.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab6__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab6__Mge)-1,99999999)"
        Else
            txtSWPRICETO5.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 6 Then
            txtSWPRICETO6.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab7__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab7__Mge)-1,99999999)"
        Else
            txtSWPRICETO6.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 7 Then
            txtSWPRICETO7.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab8__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab8__Mge)-1,99999999)"
        Else
            txtSWPRICETO7.Text = "99999999"
        End If
        If BPAnzahl_Freigeschalteter_Rabattgruppen > 8 Then
            txtSWPRICETO8.Text = "IF(VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab9__Mge)>0 AND ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__RabKz=True,VAL(ARTIKEL.Vk" & ComboVerkaufspreisgruppe.Text & "__Rab9__Mge)-1,99999999)"
        Else
            txtSWPRICETO8.Text = "99999999"
        End If
        ' The last tier has no following tier and is always open-ended.
        txtSWPRICETO9.Text = "99999999"

    End Sub

    ''' <summary>
    ''' Changing the price group reloads the boxes through Felderladen.
    ''' </summary>
    Private Sub ComboPriceGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboPriceGroup.SelectedIndexChanged
        Felderladen()
    End Sub
    ''' <summary>
    ''' Fills all eleven pseudo price boxes with one article field chosen in
    ''' ComboSelFeldPseudopreis, or with the constant 0 when none is chosen.
    ''' </summary>
    Private Sub Set_PseudoPreisSelFeld()
        Dim strPreis As String = ""

        strPreis = ComboSelFeldPseudopreis.Text
        ' Entries look like "FIELD - description". When " - " occurs, the text is cut at the first
        ' space, so a field name containing a space would be truncated. Example: "VK1 - List"
        ' gives "VK1".
        If InStr(strPreis, " - ") > 0 Then
            strPreis = Strings.Left(strPreis, InStr(strPreis, " ") - 1)
            strPreis = Trim(strPreis)
        End If
        ' Both the placeholder "-----" and empty text mean no pseudo price, so every tier gets 0.
        If strPreis = "-----" Or strPreis = "" Then
            txtSWPricePSEUDO.Text = "0"
            txtSWPricePSEUDO0.Text = "0"
            txtSWPricePSEUDO1.Text = "0"
            txtSWPricePSEUDO2.Text = "0"
            txtSWPricePSEUDO3.Text = "0"
            txtSWPricePSEUDO4.Text = "0"
            txtSWPricePSEUDO5.Text = "0"
            txtSWPricePSEUDO6.Text = "0"
            txtSWPricePSEUDO7.Text = "0"
            txtSWPricePSEUDO8.Text = "0"
            txtSWPricePSEUDO9.Text = "0"

        Else
            txtSWPricePSEUDO.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO0.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO1.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO2.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO3.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO4.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO5.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO6.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO7.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO8.Text = "ARTIKEL." & strPreis
            txtSWPricePSEUDO9.Text = "ARTIKEL." & strPreis
        End If


    End Sub
#End Region

    '-----------------------------Vorschau Demo Artikel ---------------------------------------
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' The timer fires once per start; stopping it first keeps the lookup from repeating on
        ' every tick.
        Timer_VorschauDemoNr.Stop()
        Call ComboSWVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Looks up the demo article typed into ComboBPVorschauDemoArtikNr and loads it, its tax-key
    ''' row and its product group as report variables for the preview.
    ''' </summary>
    Public Sub ComboSWVorschauDemoNr_Textchange()
        Dim str As String = ""

        Dim bolFehler As Boolean = False


        str = ComboBPVorschauDemoArtikNr.Text

        ' Only the part before " - " is used as the article number.
        If InStr(str, " - ") > 0 Then
            str = Strings.Left(str, InStr(str, " - ") - 1).Trim
        End If
        str = Trim(str)


        ' An active range would limit GotoKey to that range, so it is cancelled before the search
        ' on the Nr index.
        If BPArtikel.IsRanged Then
            BPArtikel.CancelRange()
        End If
        BPArtikel.First()
        BPArtikel.Indices.Item("Nr").Select()

        ' The value assigned between SetKey and GotoKey is the search key. GotoKey returns False
        ' when no article matches.
        BPArtikel.SetKey()
        BPARTIKEL_ARTNR.AsString = str

        If Not BPArtikel.GotoKey() Then
            ' If the article is missing, the combo and label turn pink, cmdLL_FX is disabled and
            ' no variables are loaded.
            lblVorschautext.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"

            Protokoll.WriteErrorEntry("DemoArtikel: *" & str & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
            lblVorschautext.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        Else
            lblVorschautext.Text = ""

        End If

        ' Loads the article record as variables under the ARTIKEL prefix.
        Call LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

        bolFehler = False
        If BPMandant_Ust.IsRanged Then
            BPMandant_Ust.CancelRange()
        End If
        BPMandant_Ust.Indices.Item("NR").Select()
        BPMandant_Ust.SetKey()
        ' The article's tax key is converted with Val, so empty or non-numeric text looks up key
        ' 0.
        BPMandant_Ust.Fields("StSchl").AsInteger = CInt(Val(StringNOTDBNull(BPARTIKEL_STSCHL.Text)))

        If Not BPMandant_Ust.GotoKey Then
            bolFehler = True
            ' A missing tax row is logged but does not stop the preview; bolFehler is passed on to
            ' the variable loader instead.
            Protokoll.WriteErrorEntry("Zur Artikelnummer " & str & " wurde kein Steuerschlüssel gefunden. Wählen Sie einen Artikel aus, der einen Eintrag hat.")
        End If
        ' Loaded under the alias ARTIKEL_STSCHL_MANDANT_UST because the net price formulas read
        ' the tax rate Sz through that name.
        Call LL_GetVariables_From_BP("MANDANT_UST", "ARTIKEL_STSCHL_MANDANT_UST", False, Nothing, bolFehler, SCSWFlexLizenz.ModulGeschwindigkeit)

        ' bolFehler is reset so that a tax lookup failure does not carry over to the product
        ' group.
        bolFehler = False
        If BPWarengruppen.IsRanged Then
            BPWarengruppen.CancelRange()
        End If
        BPWarengruppen.Indices.Item("NR").Select()
        BPWarengruppen.SetKey()
        ' Product group lookup key is the article's WgrNr as text.
        BPWarengruppen.Fields("WgrNr").AsString = StringNOTDBNull(BPArtikel.Fields.Item("WgrNr").Text)

        If Not BPWarengruppen.GotoKey Then
            bolFehler = True
            Protokoll.WriteErrorEntry("Zu dieser Artikelnummer wurde keine Warengruppe gefunden. Wählen Sie einen Artikel aus, der einen Eintrag hat.")
        End If
        Call LL_GetVariables_From_BP("WARENGRUPPEN", "WARENGRUPPEN", False, Nothing, bolFehler, SCSWFlexLizenz.ModulGeschwindigkeit)

        ' Reached after a successful article lookup even if the tax or product group lookup
        ' failed, since those only set bolFehler.
        ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
        cmdLL_FX.Enabled = True

        SetVorschau()
    End Sub

    ''' <summary>
    ''' Writes the text of every box whose name starts with TXTSWPRICE (case-insensitive, so it also
    ''' covers PRICEFROM, PRICETO, Percent, Live and PSEUDO) into Feldzuweisungen for the current
    ''' price group.
    ''' </summary>
    Public Sub FelderSpeichern()
        Dim str As String = ""
        Dim strSQL As String = ""

        Dim strPreisGroup As String = ""

        ' The group code is the text before " - " in ComboPriceGroup. Without " - ", InStr gives
        ' 0, Left receives -1 and throws, and the catch falls back to "EK".
        Try

            strPreisGroup = Strings.Left(Me.ComboPriceGroup.Text, InStr(Me.ComboPriceGroup.Text, " - ") - 1).Trim
        Catch ex As Exception
            strPreisGroup = "EK"
        End Try

        For Each ctl In AlleControls
            If ctl.Name.ToUpper.StartsWith("TXTSWPRICE") Then

                str = CType(ctl, PureComponents.EntrySet.Controls.EditBox).Text
                ' Single quotes are doubled because the value is placed inside a quoted SQL
                ' literal; the group code is handled the same way.
                str = Replacestr(str, "'", "''")
                ' Field name is the control name without its first three characters, lowercased.
                ' Example: txtSWPRICE0 becomes swprice0. Only UPDATE is issued, so a box with no
                ' existing row for that name and group is not stored.
                strSQL = "update Feldzuweisungen set Feldzuweisung='" & str & "' where Feldzuweisungen.feldname='" & Mid$(ctl.Name, 4).ToLower & "' and Preisgruppe='" & Replacestr(strPreisGroup.ToString, "'", "''") & "';"

                FBExecuteSQLNonQuery(strSQL, Nothing, "")
                ' Each statement is also written to the log with level 10.
                Protokoll.WriteEntry(strSQL, 10)

            End If
        Next


    End Sub

End Class
