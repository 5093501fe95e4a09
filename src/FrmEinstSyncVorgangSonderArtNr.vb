' Lets the user write List & Label formula expressions in edit boxes whose names start with
' TXTSONDER (article number, quantity and price variants) and previews each one evaluated against
' a sample shop order. On load the form lists sample orders in a combo box and caches the column
' names of the order-related tables. Picking an order restarts a one-second timer; when the timer
' fires, one wide aliased SELECT loads that order's row into the LL variables and sets
' Muster_Eingelesen. Focus, typing and the formula dialog then feed SetVorschau, which evaluates
' only once a sample order is loaded and colours the preview light green or pink. Form fields are
' restored on Shown and saved on closing under "APPPARAMETER".
Imports PureComponents.EntrySet.Controls

Public Class FrmEinstSyncVorgangSonderArtNr
    ''' <summary>
    ''' Formula box the preview and the formula dialog work on. It is set to txtSonderArtNr1 on load
    ''' and replaced by whichever TXTSONDER box last got focus.
    ''' </summary>
    Dim AktuellesControl As Control
    ''' <summary>
    ''' Filled on load with every control of the form; SonderGotFocus walks it to reset the
    ''' highlight of all formula boxes.
    ''' </summary>
    Private AlleControls As New ArrayList
    ''' <summary>
    ''' Becomes True only after a sample order row has been put into LL.Variables; every
    ''' EvaluateExpression call is gated on it so formulas are never evaluated without data.
    ''' </summary>
    Dim Muster_Eingelesen As Boolean

    Private Sub FrmEinstSyncVorgangSondernummern_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Counterpart of Pure_Formularfelder_Laden in the Shown handler, so the entered formulas
        ' persist between sessions.
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstSyncVorgangSondernummern_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SQLString As String
        Dim Vorgabelist As String = ""

        ' Reset on every load, so no preview is evaluated until ComboSWVorschauDemoNr_Textchange
        ' has loaded an order again.
        Muster_Eingelesen = False

        Protokoll.WriteEntry("Modul: Einstellungen->Vorgang Sonderartikelnummer wurde aufgerufen", 999)

        ComboSWVorschauDemoOrderNr.Items.Clear()

        ' First batch of sample orders: up to ten orders whose order number is not '0'. The LEFT
        ' JOIN keeps orders without a billing address, with empty names.
        SQLString = "SELECT" & vbCrLf
        SQLString += " `s_order`.`id`," & vbCrLf
        SQLString += " `s_order`.`ordernumber`," & vbCrLf
        SQLString += " `s_order_billingaddress`.`firstname`," & vbCrLf
        SQLString += " `s_order_billingaddress`.`lastname`" & vbCrLf
        SQLString += " FROM " & vbCrLf
        SQLString += " `s_order`" & vbCrLf
        SQLString += " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
        SQLString += " where s_order.ordernumber<>'0' " & vbCrLf
        SQLString += " limit 10;"

        MySQLFillDataset("sworderlimit", 600, "", SQLString, "")

        For Each dRow As DataRow In MySQLDataset.Tables("sworderlimit").Rows
            ' Entry format is "id - ordernumber - firstname lastname";
            ' ComboSWVorschauDemoNr_Textchange later takes the text before the first " - " as the
            ' order id, e.g. "42 - 20001 - first last" gives 42.
            Vorgabelist = dRow.Item("ID").ToString & " - " & dRow.Item("ordernumber").ToString & " - " & dRow.Item("firstname").ToString & " " & dRow.Item("lastname").ToString
            ComboSWVorschauDemoOrderNr.Items.Add(Vorgabelist)
        Next dRow


        ' With more than 30 orders, the ten highest ids are added as well, so recent orders are
        ' offered too. These entries can repeat ones from the first query.
        If MySQLGetRecordcount("s_order", "") > 30 Then
            SQLString = "SELECT" & vbCrLf
            SQLString += " `s_order`.`id`," & vbCrLf
            SQLString += " `s_order`.`ordernumber`," & vbCrLf
            SQLString += " `s_order_billingaddress`.`firstname`," & vbCrLf
            SQLString += " `s_order_billingaddress`.`lastname`" & vbCrLf
            SQLString += " FROM " & vbCrLf
            SQLString += " `s_order`" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
            SQLString += " where s_order.ordernumber<>'0' " & vbCrLf
            SQLString += " ORDER BY"
            SQLString += " `s_order`.`id` DESC"
            SQLString += " limit 10;"

            MySQLFillDataset("sworderlimit", 600, "", SQLString, "")

            For Each dRow As DataRow In MySQLDataset.Tables("sworderlimit").Rows
                Vorgabelist = dRow.Item("ID").ToString & " - " & dRow.Item("ordernumber").ToString & " - " & dRow.Item("firstname").ToString & " " & dRow.Item("lastname").ToString
                ComboSWVorschauDemoOrderNr.Items.Add(Vorgabelist)
            Next dRow
        End If

        ' These shared column lists drive the SELECT built in ComboSWVorschauDemoNr_Textchange.
        ' They are filled here, before Shown sets the combo text that starts the timer leading to
        ' that query.
        S_order_FeldnamenListe.Clear()
        S_order_FeldnamenListe = MySQLGetFieldnames("s_order", False, False)

        S_order_attributes_FeldnamenListe.Clear()
        S_order_attributes_FeldnamenListe = MySQLGetFieldnames("s_order_attributes", False, False)

        S_order_billingaddress_FeldnamenListe.Clear()
        S_order_billingaddress_FeldnamenListe = MySQLGetFieldnames("s_order_billingaddress", False, False)

        s_order_billingaddress_attributes_feldnamenliste.Clear()
        s_order_billingaddress_attributes_feldnamenliste = MySQLGetFieldnames("s_order_billingaddress_attributes", False, False)

        s_order_shippingaddress_feldnamenliste.Clear()
        s_order_shippingaddress_feldnamenliste = MySQLGetFieldnames("s_order_shippingaddress", False, False)

        s_order_shippingaddress_attributes_feldnamenliste.Clear()
        s_order_shippingaddress_attributes_feldnamenliste = MySQLGetFieldnames("s_order_shippingaddress_attributes", False, False)

        s_core_countries_Feldnamenliste.Clear()
        s_core_countries_Feldnamenliste = MySQLGetFieldnames("s_core_countries", False, False)

        S_user_FeldnamenListe.Clear()
        S_user_FeldnamenListe = MySQLGetFieldnames("s_user", False, False)

        ' Handlers are attached by name prefix, so a new formula box only needs a name starting
        ' with TXTSONDER. It must also be an EditBox, because the handlers cast to that type.
        AlleControls = AllControls(Me)

        For Each ctl As Control In AlleControls
            If ctl.Name.ToUpper.StartsWith("TXTSONDER") Then
                AddHandler ctl.GotFocus, AddressOf SonderGotFocus
                AddHandler ctl.KeyDown, AddressOf SonderKeyDown
                AddHandler ctl.TextChanged, AddressOf SonderTextChanged
            End If
            ' Gives the preview and the formula button a target before any box has received focus.
            If ctl.Name.ToUpper = "TXTSONDERARTNR1" Then
                AktuellesControl = ctl
            End If
        Next ctl

        'LL Vorschau
        If txtSonderArtNr1.Text <> "" Then
            If Muster_Eingelesen Then
                Try
                    lblVorschau.Text = ReplaceStr(LL.EvaluateExpression(txtSonderArtNr1.Text, False), "¶", vbCrLf)
                Catch ex As Exception
                End Try
            End If
        Else
            lblVorschau.Text = ""
        End If
        txtSonderArtNr1.Focus()
    End Sub

    ''' <summary>
    ''' Evaluates the current box's formula against the loaded sample order and shows the result in
    ''' lblVorschau. Called on every text change, after the formula dialog and after a sample order
    ''' loads. The background turns pink when no valid order is selected or evaluation throws, and
    ''' light green otherwise.
    ''' </summary>
    Public Sub SetVorschau()
        Dim SwVarname As String
        Dim vorschaustr As String

        vorschaustr = ""

        If Not IsNothing(AktuellesControl) Then
            SwVarname = Mid(CType(AktuellesControl, EditBox).Name, 4).ToLower
            vorschaustr = CType(AktuellesControl, EditBox).Text

            ' The combo's colour acts as the validity flag: ComboSWVorschauDemoNr_Textchange sets
            ' it to LightGreen only after the order row was found.
            If ComboSWVorschauDemoOrderNr.BackColor <> Color.LightGreen Then
                lblVorschau.Style.BackColor = Color.Pink
            Else
                Try
                    Dim Ergebnisstr As String
                    ' A failure here is only logged; the preview below still runs.
                    Ergebnisstr = LL_Get_UsedIdentifierslist(vorschaustr)

                Catch ex As Exception
                    Protokoll.WriteErrorEntry("VorgangSonderArtNr: SetVorschau: " & ex.Message)
                End Try
                ' An empty formula counts as valid. Only the colour changes; the label keeps
                ' whatever text it showed before.
                If vorschaustr.Trim = "" Then
                    lblVorschau.Style.BackColor = Color.LightGreen
                    Exit Sub
                End If
                Try
                    'Vorschau
                    If Muster_Eingelesen Then
                        ' Any ¶ in the result is replaced with CRLF, so multi-line results show as
                        ' separate lines in the label.
                        lblVorschau.Text = ReplaceStr(LL.EvaluateExpression(vorschaustr, False), "¶", vbCrLf)
                    End If
                    lblVorschau.Style.BackColor = Color.LightGreen
                Catch ex As Exception
                    lblVorschau.Style.BackColor = Color.Pink
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-evaluates on every keystroke, so the preview follows typing immediately.
    ''' </summary>
    Private Sub SonderTextChanged(sender As Object, e As EventArgs)
        Call SetVorschau()
    End Sub
    ''' <summary>
    ''' Highlights the focused box, resets all other formula boxes to white, makes the box the
    ''' current control and previews its formula. Unlike SetVorschau it does not check the combo
    ''' colour, and it leaves the preview colour unchanged while no order is loaded.
    ''' </summary>
    Private Sub SonderGotFocus(sender As Object, e As EventArgs)
        If CType(sender, EditBox).Name.ToUpper.StartsWith("TXTSONDER") Then
            For Each ctl In AlleControls
                If CType(ctl, Control).Name.ToUpper.StartsWith("TXTSONDER") Then
                    CType(ctl, EditBox).Style.BackColor = Color.White
                End If
            Next ctl
            CType(sender, EditBox).Style.BackColor = Color.LightGreen

            ' Wenn ein TextBoxfeld gesehen wird, wird gleich die Anzeigevariable bestimmt
            AktuellesControl = sender

            'LL Vorschau
            If CType(sender, EditBox).Text <> "" Then
                Try
                    'Vorschau
                    If Muster_Eingelesen Then
                        lblVorschau.Text = ReplaceStr(LL.EvaluateExpression(CType(sender, EditBox).Text, False), "¶", vbCrLf)
                        lblVorschau.Style.BackColor = Color.LightGreen
                    End If
                Catch ex As Exception
                    lblVorschau.Style.BackColor = Color.Pink
                End Try
            Else
                lblVorschau.Text = ""
            End If
        End If

    End Sub

    Private Sub FrmEinstSyncVorgangSondernummern_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The stored sample order text, or an empty string when nothing is stored.
        Dim VorschauDemoOrdernr As String = StringNOTDBNull(FBGetProgrammParameter("SWVORSCHAUDEMOORDERNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim

        ' Setting Text or SelectedIndex raises the combo's TextChanged, which starts the timer
        ' that loads the order. With an empty list SelectedIndex = 0 throws, and the empty Catch
        ' swallows that.
        Try
            If VorschauDemoOrdernr <> "" Then
                ComboSWVorschauDemoOrderNr.Text = VorschauDemoOrdernr
            Else
                ComboSWVorschauDemoOrderNr.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        Call Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Debounce: each change restarts the one-second timer, so typing an order number runs one
    ''' query after the user pauses rather than one per keystroke.
    ''' </summary>
    Private Sub ComboSWVorschauDemoOrderNr_TextChanged(sender As Object, e As EventArgs) Handles ComboSWVorschauDemoOrderNr.TextChanged
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000

        Timer_VorschauDemoNr.Start()
    End Sub

    ''' <summary>
    ''' Ctrl+A selects the whole formula. F2 opens FrmFeldlupe with the field's text for roomier
    ''' editing and writes the text back only when the dialog returns OK.
    ''' </summary>
    Private Sub SonderKeyDown(sender As Object, e As KeyEventArgs)
        If e.Control = True And e.KeyCode = Keys.A Then
            CType(sender, EditBox).SelectAll()
        End If
        If e.KeyCode = Keys.F2 Then
            ' The type is compared by its full name string; any other sender is treated as a plain
            ' TextBox.
            If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = CType(sender, EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = CType(sender, TextBox).Text
            End If
            If FrmFeldlupe.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    CType(sender, EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    CType(sender, TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            ' Disposing the default form instance means the next F2 gets a freshly created dialog.
            FrmFeldlupe.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Opens the List &amp; Label single-line formula editor for the current box. Article number
    ''' boxes get one field type value and all other boxes another.
    ''' </summary>
    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Dim multiline As Boolean = False
        Dim ValueString As String = ""
        Dim FieldType As combit.ListLabel19.LlFieldType

        If CType(AktuellesControl, EditBox).Name.ToUpper.StartsWith("TXTSONDERARTNR") Then
            FieldType = CType(268435456, combit.ListLabel19.LlFieldType)
        Else
            FieldType = CType(134217728, combit.ListLabel19.LlFieldType)
        End If

        LL.Core.LlSetOption(CType(8, combit.ListLabel19.LlOption), 0)
        LL.Core.LlSetOption(CType(9, combit.ListLabel19.LlOption), 0)

        Dim Formel As String = CType(AktuellesControl, EditBox).Text

        ValueString = ""
        If CType(AktuellesControl, EditBox).Name.ToUpper.StartsWith("TXTSONDERARTNR") Then
            ' The label passed to the editor uses the last character of the control name as the
            ' index, e.g. txtSonderArtPreis3 gives "Preis 3". The checks run in order, and the
            ' ValueString = "" guards keep the first match.
            ValueString = "Sonderartikelnummer " & Strings.Right(CType(AktuellesControl, EditBox).Name, 1)
        End If
        If CType(AktuellesControl, EditBox).Name.ToUpper.StartsWith("TXTSONDERARTMENGE") And ValueString = "" Then
            ValueString = "Menge " & Strings.Right(CType(AktuellesControl, EditBox).Name, 1)
        End If
        If CType(AktuellesControl, EditBox).Name.ToUpper.StartsWith("TXTSONDERARTPREIS") And ValueString = "" Then
            ValueString = "Preis " & Strings.Right(CType(AktuellesControl, EditBox).Name, 1)
        End If
        ' Fields are cleared before the editor opens; the variables loaded from the sample order
        ' stay.
        LL.Fields.Clear()
        multiline = False

        Try
            ' The edited expression comes back in Formel and is written to the box, then
            ' previewed. If the call throws, the box keeps its old text silently.
            LL.Core.LlDlgEditLine(Me.Handle, Formel, FieldType, ValueString, multiline)
            CType(AktuellesControl, EditBox).Text = Formel

            SetVorschau()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopped first so each burst of combo changes triggers exactly one load.
        Timer_VorschauDemoNr.Stop()
        ComboSWVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Loads the selected sample order and makes its columns available as LL variables. The id is
    ''' taken before the first " - ", or the whole text if there is none; non-numeric text becomes
    ''' 0. Each column gets a table prefix alias, e.g. s_order.invoice_shipping becomes
    ''' sorder_invoice_shipping, which the defaults in CmdVorgabe_Click address as
    ''' sorder.sorder_invoice_shipping.
    ''' </summary>
    Public Sub ComboSWVorschauDemoNr_Textchange()
        Dim SQLString As String
        Dim OrderId As String = ""

        OrderId = ComboSWVorschauDemoOrderNr.Text

        If InStr(OrderId, " - ") > 0 Then
            OrderId = Strings.Left(OrderId, InStr(OrderId, " - ") - 1).Trim
        End If

        OrderId = Trim(OrderId)


        If OrderId <> "" Then
            Dim OrderIdNr As Long
            If Not Long.TryParse(OrderId, OrderIdNr) Then
                OrderIdNr = 0
            End If

            SQLString = "Select " & vbCrLf

            For Each S_order_Feld In S_order_FeldnamenListe
                SQLString += " `s_order`.`" & S_order_Feld & "` as sorder_" & S_order_Feld & "," & vbCrLf
            Next S_order_Feld

            For Each s_order_attributes_Feld In S_order_attributes_FeldnamenListe
                SQLString += " `s_order_attributes`.`" & s_order_attributes_Feld & "` as sorderattributes_" & s_order_attributes_Feld & "," & vbCrLf
            Next s_order_attributes_Feld

            For Each s_order_billingaddress_Feld In S_order_billingaddress_FeldnamenListe
                SQLString += " `s_order_billingaddress`.`" & s_order_billingaddress_Feld & "` as sorderbillingaddress_" & s_order_billingaddress_Feld & "," & vbCrLf
            Next s_order_billingaddress_Feld

            For Each s_order_billingaddress_attributes_Feld In s_order_billingaddress_attributes_feldnamenliste
                SQLString += " `s_order_billingaddress_attributes`.`" & s_order_billingaddress_attributes_Feld & "` as sorderbillingaddressattributes_" & s_order_billingaddress_attributes_Feld & "," & vbCrLf
            Next s_order_billingaddress_attributes_Feld

            For Each s_order_shippingaddress_Feld In s_order_shippingaddress_feldnamenliste
                SQLString += " `s_order_shippingaddress`.`" & s_order_shippingaddress_Feld & "` as sordershippingaddress_" & s_order_shippingaddress_Feld & "," & vbCrLf
            Next s_order_shippingaddress_Feld

            For Each S_Order_shippingaddress_attributes_Feld In s_order_shippingaddress_attributes_feldnamenliste
                SQLString += " `s_order_shippingaddress_attributes`.`" & S_Order_shippingaddress_attributes_Feld & "` as sordershippingaddressattributes_" & S_Order_shippingaddress_attributes_Feld & "," & vbCrLf
            Next S_Order_shippingaddress_attributes_Feld

            ' s_core_countries is joined twice, under aliases for billing and shipping, so its
            ' columns are listed twice with _RE and _LI suffixes to keep the aliases distinct. The
            ' alias follows the column without AS, which MySQL accepts.
            For Each scorecountriesbill_Feld In s_core_countries_Feldnamenliste
                SQLString += " `scorecountries_bill`.`" & scorecountriesbill_Feld & "`scorecountries_" & scorecountriesbill_Feld & "_RE," & vbCrLf
            Next scorecountriesbill_Feld

            For Each scorecountrieslief_Feld In s_core_countries_Feldnamenliste
                SQLString += " `scorecountries_ship`.`" & scorecountrieslief_Feld & "`scorecountries_" & scorecountrieslief_Feld & "_LI," & vbCrLf
            Next scorecountrieslief_Feld

            For Each suserFeld As String In S_user_FeldnamenListe
                SQLString += " `s_user`.`" & suserFeld & "`suser_" & suserFeld & "," & vbCrLf
            Next suserFeld

            ' Cuts the trailing "," & vbCrLf (three characters) after the last column. This relies
            ' on at least one column name having been cached; otherwise the cut would eat into
            ' "Select ".
            SQLString = Strings.Left(SQLString, SQLString.Length - 3)
            SQLString += vbCrLf

            SQLString += " FROM " & vbCrLf
            SQLString += " `s_order`" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_order_attributes` ON (`s_order`.`id` = `s_order_attributes`.`orderID`)" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_order_billingaddress_attributes` ON (`s_order_billingaddress`.`id` = `s_order_billingaddress_attributes`.`billingID`)" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_order_shippingaddress` ON (`s_order`.`id` = `s_order_shippingaddress`.`orderID`)" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_order_shippingaddress_attributes` ON (`s_order_shippingaddress_attributes`.`shippingID` = `s_order_shippingaddress`.`id`)" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_core_countries` `scorecountries_bill` ON (`s_order_billingaddress`.`countryID` = `scorecountries_bill`.`id`)" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_core_countries` `scorecountries_ship` ON (`s_order_shippingaddress`.`countryID` = `scorecountries_ship`.`id`)" & vbCrLf
            SQLString += " LEFT OUTER JOIN `s_user` ON (`s_order`.`userID` = `s_user`.`id`)" & vbCrLf

            SQLString += " Where ("
            ' OrderIdNr is a parsed Long, so only digits are concatenated into the statement.
            SQLString += " s_order.id=" & OrderIdNr.ToString & ");"

            ' The full statement is logged only when running in the IDE.
            If IsIde() Then
                Protokoll.WriteEntry(SQLString, 999)
            End If

            MySQLFillDataset("sorder", 610, "", SQLString, "")

            Try
                ' No matching order: show the message, mark the combo and preview pink, and
                ' disable the formula button. Muster_Eingelesen and the existing LL variables are
                ' left unchanged.
                If MySQLDataset.Tables("sorder").Rows.Count = 0 Then
                    lblVorschau.Text = "<DIE DEMO ORDER KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ORDERNR EINTRAGEN>"
                    ComboSWVorschauDemoOrderNr.BackColor = Color.LightPink
                    lblVorschau.Style.BackColor = Color.LightPink
                    cmdLL_FX.Enabled = False
                    Exit Sub
                Else
                    lblVorschau.Text = ""
                End If
            Catch ex As Exception
                ' A failure here (for example the "sorder" table missing after a failed query) is
                ' logged together with the SQL, and the colours stay as they were.
                Meldung = "Ein Fehler ist bei der SQL Abfrage aufgetreten - der Vorgang kann nicht fortgesetzt werden:" & ex.Message & vbCrLf
                Meldung += SQLString
                Protokoll.WriteErrorEntry(Meldung)
                Exit Sub
            End Try

            ' Marking the combo green is what lets SetVorschau evaluate formulas.
            ComboSWVorschauDemoOrderNr.BackColor = Color.LightGreen
            cmdLL_FX.Enabled = True

            'Die LL Variablen werden mit der SQL Abfrage bestückt

            LL.Variables.Clear()
            ' Clearing first ensures no values from a previously selected order remain; each
            ' column of the single row becomes one variable.
            LL.Variables.AddFromDataRow(MySQLDataset.Tables("sorder").Rows(0))
            Muster_Eingelesen = True

            Call SetVorschau()

        End If
    End Sub

    ''' <summary>
    ''' Only shows example formulas for freight costs in txtVorgabe; nothing is copied into the
    ''' formula boxes.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        txtVorgabe.Visible = True
        Meldung = "Vorgabe für Frachtkosten:" & vbCrLf
        Meldung += "Artikelnummer: if(sorder.sorder_invoice_shipping=0,'FRACHTFREI','FRACHT')" & vbCrLf
        Meldung += "Menge: 1" & vbCrLf
        Meldung += "Preis: if (sorder.sorder_taxfree=1, sorder.sorder_invoice_shipping_net,sorder.sorder_invoice_shipping)" & vbCrLf


        txtVorgabe.Text = Meldung
        txtVorgabe.Visible = True
    End Sub
End Class
