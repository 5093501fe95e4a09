' Prepares the sync form when it opens and handles a few of its controls. On load it checks the
' database tables and the shop version. If both pass, it enables the order and upload sync buttons
' and reloads the cached column-name lists for the shop tables. It then clears the lookup caches,
' reloads the list of manually closed orders and starts or stops the FTP queue timer. The rest of
' the file handles the duplicate-address button, which is blocked while any sync worker runs,
' colours the traffic-light icons in a grid, and unlocks the diagnostics button after a password
' prompt.
Imports PureComponents.EntrySet.Lists

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load runs the checks in a fixed order. If the table check fails, only the four sync buttons
    ''' are disabled. If the version is too low, the buttons are disabled and a message is shown. In
    ''' both cases nothing else is loaded and the method jumps straight to re-enabling the exit
    ''' button.
    ''' </summary>
    Private Sub FrmAbgleich_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sSQL As String

        Dim FTP_UseApimedienViaFTP As Boolean

        ' This setting is read once at the start and only used at the end to choose the FTP queue
        ' timer mode. It is read before the parameter cache is cleared further down.
        FTP_UseApimedienViaFTP = CBool(FBGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))

        ' The exit button stays disabled for the whole load and is enabled again on the last line,
        ' whichever branch was taken.
        Me.CmdExit.Enabled = False

        Email_ProtokollParameter_Zusammenstellen() ' für Mailversand, z.B. Bestellstatus Abgleich - alle Protokollmeldungen.

        Tempordner_Leeren("TEMP_ARTIKEL")
        Tempordner_Leeren("TEMP_ARTIKELKATEGORIEN")

        ' When the table check fails, the version check, the field lists and the caches below are
        ' all skipped.
        If Mysql_CheckTableState() = False Then
            cmdPlayBestellungen.Enabled = False
            cmdSyncBestellungen.Enabled = False
            cmdPlayUpload.Enabled = False
            cmdSyncUpload.Enabled = False
        Else

            ' Only these three stored values cause the version to be fetched again over HTTP
            ' before it is compared. Any other value is used as it stands.
            If SWVersionInteger = 0 Or SWVersionInteger = 1000 Or SWVersionInteger = 4000 Then ' bei Start der SC Computer noch nicht aktualisierte Prozesse.
                Shopware5_APIGetVersion_HTTP()
            End If
            ' Any value up to and including 4002 stops the load. For example, 4002 is rejected and
            ' 4003 passes to the Else branch.
            If SWVersionInteger <= 4002 Then
                Meldung = "Die Shopware Version kann nicht ausgelesen werden oder sie ist zu alt. ShopConnectFlex erfordert mind. Version 4.02 vom Shopware."
                Meldung &= vbNewLine
                Meldung &= "Bitte prüfen Sie die FTP und MYSQL Einstellungen - laden Sie in den FTP Einstellungen die PHP Dateien neu hoch - kontaktieren Sie Allerex, falls Sie anhand der Anleitung keine Lösung finden."
                Meldung &= vbNewLine
                Meldung &= "Die Bearbeitung wird abgebrochen."

                cmdPlayBestellungen.Enabled = False
                cmdSyncBestellungen.Enabled = False
                cmdPlayUpload.Enabled = False
                cmdSyncUpload.Enabled = False

                MessageBox.Show(Meldung)
            Else
                ' Check_PaypalTables runs before the table-existence flags are tested further
                ' down.
                Check_PaypalTables()

                cmdPlayBestellungen.Enabled = True
                cmdSyncBestellungen.Enabled = True
                cmdPlayUpload.Enabled = True
                cmdSyncUpload.Enabled = True


                ' Bei den Abgleichen soll auch die neue Tabelle Feldstrukturen nicht benötigt werden, wenn die Type benötigt wird, wird dies beim Insert-upzdate in der MySQL-DB gemacht.
                BPFelderTypHash.Clear()

                ' A root id of 1 is kept as it is. Any other value is replaced by the result of
                ' HashGet_scategories_RootID.
                If s_categories_root_id <> 1 Then s_categories_root_id = HashGet_scategories_RootID()


                s_categories_id_description_hash.Clear()

                ' The parameter is read as a string and converted to an integer, with 0 as the
                ' default.
                AutoCloseMessageBoxTime = IntegerNotDBNull(FBGetProgrammParameter("AutoCloseMessageBox", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), 0)

                S_user_FeldnamenListe.Clear()
                ' Each list is first emptied and then replaced by the object that
                ' MySQLGetFieldnames returns. Clear only affects the previous list instance.
                S_user_FeldnamenListe = MySQLGetFieldnames("s_user", False, False)

                s_user_attributes_FeldnamenListe.Clear()
                s_user_attributes_FeldnamenListe = MySQLGetFieldnames("s_user_attributes", False, False)

                ' The version decides which address tables are read. Below 5200, for example 5100,
                ' the separate billing and shipping tables are used. From 5200 on, the combined
                ' s_user_addresses tables are used. The lists of the branch not taken are neither
                ' cleared nor reloaded.
                If SWVersionInteger < 5200 Then

                    S_user_debit_FeldnamenListe.Clear()
                    S_user_debit_FeldnamenListe = MySQLGetFieldnames("s_user_debit", False, False)

                    s_user_billingaddress_FeldnamenListe.Clear()
                    s_user_billingaddress_FeldnamenListe = MySQLGetFieldnames("s_user_billingaddress", False, False)

                    s_user_billingaddress_attributes_FeldnamenListe.Clear()
                    s_user_billingaddress_attributes_FeldnamenListe = MySQLGetFieldnames("s_user_billingaddress_attributes", False, False)

                    s_user_shippingaddress_Feldnamenliste.Clear()
                    s_user_shippingaddress_Feldnamenliste = MySQLGetFieldnames("s_user_shippingaddress", False, False)

                    s_user_shippingaddress_attributes_Feldnamenliste.Clear()
                    s_user_shippingaddress_attributes_Feldnamenliste = MySQLGetFieldnames("s_user_shippingaddress_attributes", False, False)

                Else

                    s_user_addresses_Feldnamenliste.Clear()
                    s_user_addresses_Feldnamenliste = MySQLGetFieldnames("s_user_addresses", False, False)

                    s_user_addresses_attributes_Feldnamenliste.Clear()
                    s_user_addresses_attributes_Feldnamenliste = MySQLGetFieldnames("s_user_addresses_attributes", False, False)

                End If

                ' s_core_payment_data is only read above 4130. At 4130 or below, this list keeps
                ' its previous contents.
                If SWVersionInteger > 4130 Then

                    s_core_payment_data_Feldnamenliste.Clear()
                    s_core_payment_data_Feldnamenliste = MySQLGetFieldnames("s_core_payment_data", False, False)

                End If

                s_core_countries_Feldnamenliste.Clear()
                s_core_countries_Feldnamenliste = MySQLGetFieldnames("s_core_countries", False, False)

                s_articles_translations_Feldnamenliste.Clear()
                s_articles_translations_Feldnamenliste = MySQLGetFieldnames("s_articles_translations", False, False)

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

                s_payment_paypal_plus_payment_instruction_Feldnamenliste.Clear()
                ' When the table flag is False, the list stays empty after the Clear above. Code
                ' that uses the list then finds no columns.
                If s_payment_paypal_plus_payment_instruction_exists = True Then
                    s_payment_paypal_plus_payment_instruction_Feldnamenliste = MySQLGetFieldnames("s_payment_paypal_plus_payment_instruction", False, False)
                End If

                s_plugin_paypal_installments_financing_Feldnamenliste.Clear()
                If s_plugin_paypal_installments_financing_exists = True Then
                    s_plugin_paypal_installments_financing_Feldnamenliste = MySQLGetFieldnames("s_plugin_paypal_installments_financing", False, False)
                End If

                swag_payment_paypal_unified_payment_instruction_Feldnamenliste.Clear()
                If swag_payment_paypal_unified_payment_instruction_exists = True Then
                    swag_payment_paypal_unified_payment_instruction_Feldnamenliste = MySQLGetFieldnames("swag_payment_paypal_unified_payment_instruction", False, False)
                End If

                swag_payment_paypal_unified_financing_information_Feldnamenliste.Clear()
                If swag_payment_paypal_unified_financing_information_exists = True Then
                    swag_payment_paypal_unified_financing_information_Feldnamenliste = MySQLGetFieldnames("swag_payment_paypal_unified_financing_information", False, False)
                End If

                S_order_Details_FeldnamenListe.Clear()
                S_order_Details_FeldnamenListe = MySQLGetFieldnames("s_order_details", False, False)

                S_order_Details_attributes_FeldnamenListe.Clear()
                S_order_Details_attributes_FeldnamenListe = MySQLGetFieldnames("s_order_details_attributes", False, False)

                ' The custom-products columns are only loaded when the license module is active.
                If SCSWFlexLizenz.ModulCustomProducts = True Then

                    s_plugin_custom_products_configuration_hash_Feldnamenliste.Clear()
                    s_plugin_custom_products_configuration_hash_Feldnamenliste = MySQLGetFieldnames("s_plugin_custom_products_configuration_hash", False, False)

                    ' An empty result means the table is missing. In that case the module flag is
                    ' switched off for this session, so the fields cannot be assigned.
                    If s_plugin_custom_products_configuration_hash_Feldnamenliste.Count = 0 Then
                        Protokoll.WriteEntry("! * ! Die Tabelle: 's_plugin_custom_products_configuration_hash' wurde nicht gefunden - das Plugin ist nicht im Shop vorhanden - die Felder dazu können nicht eingeblendet werden, obwohl die Lizenz im ShopConnectFlex vorhanden ist.", 999)
                        SCSWFlexLizenz.ModulCustomProducts = False ' damit keine Verbindletet zu dieser Tabelle mgl. ist, solange sie nicht hochgeladen ist.
                    End If
                End If

                ' Below 5708 the regulation-price flag is left untouched. From 5708 on, it
                ' reflects whether the column actually exists in s_articles_prices.
                If SWVersionInteger >= 5708 Then

                    If MySQLFieldExists("s_articles_prices", "regulation_price") = True Then
                        SW5_RegulationPrice_Vorhanden = True
                    Else
                        SW5_RegulationPrice_Vorhanden = False
                    End If

                End If

                ' This runs only after every field-name list above has been reloaded and the
                ' custom-products flag has been settled.
                Alle_SCSW_Feldzuweisungen_Zeigen()

                ' This happens after all parameter reads in this method, so those reads still used
                ' the cache.
                FBHashProgrammParameter.Clear() ' zur Sicherheit werden die Parameter geleert, bei Bedarf wird wieder gelesen.

                ShopwareAPIPassword = "" ' zur Sicherheit löschen - und wieder bei Bedarf abrufen lassen.

                ' These lookup caches are emptied here, so no entries from an earlier run remain.
                ShopwareHashThumbnailsize.Clear()
                ShopwareHashThumbnailSetting.Clear()
                ShopwareHashThumbnailCreate.Clear()

                HashSWCustomerGroupID.Clear()
                HashSWFilterID.Clear()
                HashSWFilterOptionID.Clear()
                HashSWFilterValueID.Clear()

                HashSWCustomergroup_VKPreisgruppe.Clear()

                ' This list collects the order ids marked as manually closed in the scswflex
                ' mapping table.
                Manuell_ausgebuchte_Vorgänge_Liste.Clear()
                sSQL = "select swid from scswflex where scswflex.screference='<manuell_ausgebucht>' and scswflex.swreffieldname='orderid' and scswflex.swtable='s_order';"

                ' The result lands in MySQLDataset under the table name SCSWFLEX. The code below
                ' reads that table and then empties it.
                MySQLFillDataset("SCSWFLEX", 663, "", sSQL, "")

                ' Any failure while reading is swallowed, for example a missing table. The list
                ' then simply stays empty or partly filled.
                Try
                    If MySQLDataset.Tables("SCSWFLEX").Rows.Count > 0 Then
                        For Each dr As DataRow In MySQLDataset.Tables("SCSWFLEX").Rows
                            Try
                                ' A swid that cannot be converted to Long is skipped, and the loop
                                ' carries on with the next row.
                                Manuell_ausgebuchte_Vorgänge_Liste.Add(CLng(dr("swid")))
                            Catch ex As Exception
                            End Try ' wenn nicht konvertierbar
                        Next
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' The rows are cleared, so the shared dataset does not carry this query's
                    ' result into later fills.
                    MySQLDataset.Tables("SCSWFLEX").Clear()
                Catch ex As Exception
                End Try
                ' Truth table for the timer: when API media via FTP is off, the timer starts. When
                ' it is on, FTPUseQueue decides. True starts the timer and False stops it.
                If FTP_UseApimedienViaFTP = False Then
                    FTPQueueStartTimer("START") ' wenn die Statusmeldungen direkt per Programablauf erfolgen sollen muss dieser Timer gestoppt werden.
                ElseIf CBool(FBGetProgrammParameter("FTPUseQueue", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) = True Then
                    FTPQueueStartTimer("START") ' wenn die Statusmeldungen direkt per Programablauf erfolgen sollen muss dieser Timer gestoppt werden.
                Else
                    FTPQueueStartTimer("STOP") ' wenn die Statusmeldungen direkt per Programablauf erfolgen sollen muss dieser Timer gestoppt werden.
                End If

            End If
        End If
        Me.CmdExit.Enabled = True

    End Sub

    ''' <summary>
    ''' The checks are tested top to bottom, and the first active state decides which message is
    ''' shown. Order-sync states come first, then article-sync states. The duplicates form only
    ''' opens when no status flag is set and no worker is busy.
    ''' </summary>
    Private Sub CmdAdrDublette_Click(sender As Object, e As EventArgs) Handles cmdAdrDublette.Click

        Dim sInfo As String

        If Status_BestellungAbgleich = Abgleich_Status.GESTARTET Then
            Protokoll.WriteEntry("Status: BestellungAbgleich: gestartet.", 999)
            sInfo = "Während eines Bestellabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWDown_Adresse.IsBusy = True Then
            Protokoll.WriteEntry("BGWDown_Adresse läuft gerade...", 999)
            sInfo = "Während eines Bestellabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWDown_Order.IsBusy = True Then
            Protokoll.WriteEntry("BGWDown_Order läuft gerade...", 999)
            sInfo = "Während eines Bestellabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWDown_Versandstatus.IsBusy = True Then
            Protokoll.WriteEntry("BGWDown_Versandstatus läuft gerade...", 999)
            sInfo = "Während eines Bestellabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWDown_Bezahlstatus.IsBusy = True Then
            Protokoll.WriteEntry("BGWDown_Bezahlstatus läuft gerade...", 999)
            sInfo = "Während eines Bestellabgleichs können keine Dubletten zugewiesen werden."
        ElseIf Status_Artikelabgleich = Abgleich_Status.GESTARTET Then
            Protokoll.WriteEntry("Status: Artikelabgleich: gestartet.", 999)
            sInfo = "Während eines Artikelabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWUP_ArtikelKategorien.IsBusy = True Then
            Protokoll.WriteEntry("BGWUP_ArtikelKategorien läuft gerade...", 999)
            sInfo = "Während eines Artikelabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWUP_Artikel.IsBusy = True Then
            Protokoll.WriteEntry("BGWUP_Artikel läuft gerade...", 999)
            sInfo = "Während eines Artikelabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWUP_LagerUndUmsatz.IsBusy = True Then
            Protokoll.WriteEntry("BGWUP_LagerUndUmsatz läuft gerade...", 999)
            sInfo = "Während eines Artikelabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWUP_Adresse.IsBusy = True Then
            Protokoll.WriteEntry("BGWUP_Adresse läuft gerade...", 999)
            sInfo = "Während eines Artikelabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWUP_Adresse52.IsBusy = True Then
            Protokoll.WriteEntry("BGWUP_Adresse52 läuft gerade...", 999)
            sInfo = "Während eines Artikelabgleichs können keine Dubletten zugewiesen werden."
        ElseIf BGWUP_IndivPreise.IsBusy = True Then
            Protokoll.WriteEntry("BGWUP_IndivPreise läuft gerade...", 999)
            sInfo = "Während eines Artikelabgleichs können keine Dubletten zugewiesen werden."
        Else

            ' Exit Sub skips the message below. Every other branch sets sInfo to a non-empty text,
            ' so the message is always shown for them.
            FrmAdressDubletten.Show()

            Exit Sub

        End If

        If sInfo <> "" Then
            MessageBox.Show(sInfo)
        End If

    End Sub

    ''' <summary>
    ''' The button's visibility and text follow the count that DublettenPruefung returns. A count of
    ''' 1 gives the singular text and 3 gives "3 Dubletten gefunden". Zero or a negative value hides
    ''' the button.
    ''' </summary>
    Public Sub DublettenButton_Anzeigen()
        Dim i As Integer

        i = DublettenPruefung()

        If i > 0 Then

            If i = 1 Then
                cmdAdrDublette.Text = "1 Dublette gefunden"
            Else
                cmdAdrDublette.Text = i.ToString & " Dubletten gefunden"
            End If

            cmdAdrDublette.Visible = True
            ' BringToFront keeps the visible button from being covered by other controls at the
            ' same position.
            cmdAdrDublette.BringToFront()
        Else
            cmdAdrDublette.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Only the changed row's icon is recalculated, by passing its index. Exceptions from the grid
    ''' are ignored.
    ''' </summary>
    Private Sub DGVSyncBestellungen_RowsChange(source As Object, e As LightGrid.ChangeEventArgs) Handles DGVSyncBestellungen.RowsChange

        Try
            If Not IsNothing(e.Row) Then
                DGVBildanzeige(DGVSyncBestellungen, e.Row.Index)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Maps the text in the FEHLERSTATUS column to an icon index in the EREIGNIS column. A negative
    ''' Datenreihe processes every row, and any other value processes only that row.
    ''' </summary>
    Public Sub DGVBildanzeige(ByVal DGV As LightGrid, ByVal Datenreihe As Integer)
        ' Spalten ermitteln
        Dim Spalte_Fehler As Integer = 0
        Dim Spalte_Ereignis As Integer = 0
        Dim Ampel As String

        Dim i As Integer
        Dim Startreihe As Integer
        Dim Endreihe As Integer

        ' Both searches run from the last column to the first, so when two columns share a header
        ' the rightmost one is used. When a header is not found, the index stays 0.
        For i = DGV.Columns.Count - 1 To 0 Step -1
            If DGV.Columns.Item(i).Text = "FEHLERSTATUS" Then
                Spalte_Fehler = i
                Exit For
            End If
        Next i

        For i = DGV.Columns.Count - 1 To 0 Step -1
            If DGV.Columns.Item(i).Text = "EREIGNIS" Then
                Spalte_Ereignis = i
                Exit For
            End If
        Next i


        ' Bilder
        If Spalte_Fehler <> 0 Then

            If Datenreihe < 0 Then
                Startreihe = 0
                Endreihe = DGV.Rows.Count - 1
            Else
                Startreihe = Datenreihe
                Endreihe = Datenreihe
            End If
            ' The loop stops at the first row whose event icon is already above 0. When all rows
            ' are processed, rows after such a row keep their current icons.
            For i = Startreihe To Endreihe
                If DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex > 0 Then
                    Exit For ' wenn das Bild abgewickelt ist muss nichts mehr angezeigt werden
                End If
                Ampel = DGV.Rows.Item(i).Cells.Item(Spalte_Fehler).Text
                ' The mapping is hellgrün 1, grün 2, hellgelb 3, gelb 4, hellrot 5 and rot 6. For
                ' example, "gelb" gives icon 4, and any other text, including an empty one, gives
                ' 0.
                If Ampel = "hellgrün" Then
                    DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex = 1
                ElseIf Ampel = "grün" Then
                    DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex = 2
                ElseIf Ampel = "hellgelb" Then
                    DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex = 3
                ElseIf Ampel = "gelb" Then
                    DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex = 4
                ElseIf Ampel = "hellrot" Then
                    DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex = 5
                ElseIf Ampel = "rot" Then
                    DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex = 6
                Else
                    DGV.Rows.Item(i).Cells(Spalte_Ereignis).ImageIndex = 0
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The diagnostics button is only shown when the password dialog returns OK. Cancelling leaves
    ''' it hidden.
    ''' </summary>
    Private Sub PBoxCS_DoubleClick(sender As Object, e As EventArgs) Handles PBoxCS.DoubleClick

        ' Doppelklick, fragt nach Passwort, zeigt dann die Schaltfläche "cmdDiag" an.

        FrmPasswordInputBox.lblKennwortVorgabe.Text = "****"
        If FrmPasswordInputBox.ShowDialog() = DialogResult.OK Then
            Me.cmdDiag.Visible = True
        End If
        ' The dialog is disposed after each use. Accessing it again through the form's default
        ' instance creates a new one on the next double-click.
        FrmPasswordInputBox.Dispose()

    End Sub

End Class
