''' <summary>
''' Runs a one-shot database sync when the form loads and shows its progress. It reads the article,
''' category and, if licensed, customer-specific price tables from the ERP side (SYNC_N_*) and the
''' shop's MySQL side (SYNC_S_*) in a fixed order. Every table name shown in the checked list box is
''' matched in a Select Case to decide what to read. Whether the run succeeds or is aborted, it ends
''' at one shared cleanup that starts a countdown timer, and the timer closes the form or, for a
''' dedicated sync start, ends the program. The close handler hands control back to the display
''' form, and the header panel and label let the borderless window be dragged.
''' </summary>
Public Class FrmDBSync
    ''' <summary>
    ''' Countdown value that the auto-close timer shows as seconds and lowers by one per tick; the
    ''' Abbruch section sets it to 20 or 10, and the form closes on the tick after it reaches 0.
    ''' </summary>
    Private AutoschliessenZEIT As Integer = 0
    ''' <summary>
    ''' True only between a MouseDown and MouseUp on the header panel or headline label; while it is
    ''' set, MouseMove drags the form.
    ''' </summary>
    Private MaustasteGedrückt As Boolean
    ''' <summary>
    ''' Cursor position, relative to the pressed control, captured at MouseDown; each drag step
    ''' moves the form by the cursor's distance from this point.
    ''' </summary>
    Private LastLocation As Drawing.Point
    ''' <summary>
    ''' Runs on any close, whether by button, timer or system; it resets the shared sync flag and
    ''' restarts the FTP queue timer that Load stopped.
    ''' </summary>
    Private Sub FrmSynceinlesen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If cmdSchliessen.Enabled = False Then
            e.Cancel = False
        Else
            ' cmdSchliessen is only enabled once the run has finished or was cancelled, so this
            ' clears the shared DBSync_gestartet flag at the end of a run.
            DBSync_gestartet = False
        End If
        ' Load stops the FTP queue timer while tables are read; it is restarted here only when the
        ' FTPUseQueue parameter is set, otherwise it stays stopped after the form closes.
        If CBool(FBGetProgrammParameter("FTPUseQueue", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) = True Then
            FTPQueueStartTimer("START")
        End If
    End Sub
    ''' <summary>
    ''' The whole sync runs synchronously inside Load on the UI thread, so the form must be shown
    ''' and repainted by hand before the long work starts. Any abort jumps to the Abbruch label,
    ''' which both paths share to re-enable closing and start the countdown.
    ''' </summary>
    Private Sub FrmSynceinlesen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim DBSyncDatum As Date = Now
        Dim Artikelvorher_BPLUS As Integer = 0
        Dim Artikelvorher_SW As Integer = 0
        Dim Artikelhinterher_BPLUS As Integer = 0
        Dim Artikelhinterher_SW As Integer = 0
        Dim Kategorievorher_BPLUS As Integer = 0
        Dim Kategorievorher_SW As Integer = 0
        Dim Kategoriehinterher_BPLUS As Integer = 0
        Dim Kategoriehinterher_SW As Integer = 0
        Dim IndivPreisevorher_BPLUS As Integer
        Dim IndivPreisevorher_SW As Integer
        Dim IndivPreisehinterher_BPLUS As Integer
        Dim IndivPreisehinterher_SW As Integer
        Dim sqlAbfrageTemp As String
        sqlAbfrageTemp = Nothing

        '################################################################
        '###############             Zähler

        '###############           Tasks in den Programmablauf einfügen
        'Für die folgenden Funktionen wird beim Programmstart ein DBSync gestartet.
        'V3.0.3.3
        Dim KundenSpezifischePreise As Boolean
        ' Starts from the stored parameter but is overwritten below by the licence check; after
        ' that it decides both whether the IndivPreise entries are listed and whether their before
        ' and after counts are compared.
        KundenSpezifischePreise = CBool(FBGetProgrammParameter("KundenspezifischePreiseÜbertragen", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))
        Dim zähler_büro_arti_indiv As Integer = 0
        Dim zähler_Shop_arti_indiv As Integer = 0
        Dim Anzahl_arti_bis6 As Integer = 0
        Dim Anzahl_arti_ab7 As Integer = 0
        Dim UseStandardCategory As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        '###############             Zähler
        '################################################################

        '################################################################
        '#####################    Tabellen befüllen.

        'v3.1.1.0 hinzugefügt
        checkLBTabellen.Items.Add("büro+ Artikel")
        ' The order of these Add calls is the processing order of the loop, and each text must
        ' exactly match a Case label in the Select Case below, or that table is silently skipped.
        checkLBTabellen.Items.Add("büro+ Artikelkategorien")
        '################################################################
        'II
        'kundenspezifische Preise
        'v3.0.3.3 hinzugefügt
        If SCSWFlexLizenz.ModulKundenspezifischePreise = True And SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum > Now = True Then
            If KundenSpezifischePreise = True Then
                KundenSpezifischePreise = True
                checkLBTabellen.Items.Add("büro+ IndivPreise")
            Else
                KundenSpezifischePreise = False
            End If
        Else
            KundenSpezifischePreise = False
        End If

        '3.1.1.0 Anhang "Shopware nach....."
        checkLBTabellen.Items.Add("Shopware Artikelkategorien")
        ' Shop categories are listed, and therefore read, before shop articles.
        checkLBTabellen.Items.Add("Shopware Artikel")

        'v3.0.3.3 hinzugefügt
        If KundenSpezifischePreise = True Then
            ' The shop-side price table is listed only when the ERP-side one was, so the two are
            ' always read as a pair.
            checkLBTabellen.Items.Add("Shopware IndivPreise")
        End If
        '#####################    Tabellen befüllen.
        '################################################################

        '################################################################
        '####   Startwerte
        Me.Left = CInt((FrmHauptForm.Width - Me.Width) / 2) + FrmHauptForm.Left
        Me.Top = FrmHauptForm.Top + 100
        ' Shows the date stored by the previous successful run; the new date is written only after
        ' every table in this run has been read.
        LblUeberschrift.Text = "Die letzte erfolgreiche komplette Synchronisation war am: " & FBGetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, "APPPARAMETER", Nothing).ToString
        PBarFortschritt.Minimum = 0
        PBarFortschritt.Maximum = 100
        PBarFortschritt.Step = 1
        LblFortschritt.Text = ""
        LblFortschrittZeit.Text = ""
        ' The close button stays disabled for the whole run and is re-enabled only by the
        ' index-check exit, the Abbruch section or the cancel button.
        cmdSchliessen.Enabled = False
        ' Load runs before the form is first displayed, so it is shown and painted here
        ' explicitly; otherwise nothing would appear until the synchronous sync returned.
        Me.Show()
        Me.Refresh()
        '####   Startwerte
        '################################################################


        '################################################################
        '####   Überprüfen der beiden Indizes die benötigt werden.

        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.ARTIKEL, "WSHOPKZ") = False Then
            'Problem: Kein Index vorhanden bzw. nicht freigeschaltet.
            Meldung = "Es ist kein Index (Sortierung) auf das Feld WSHOPKZ (Erweiterung für Webshop) in der Artikeltabelle gesetzt. Der Vorgang kann nicht fortgesetzt werden."
            ' Leaving here bypasses the Abbruch section, so no auto-close countdown starts and the
            ' user must close the form by hand.
            MessageBox.Show(Meldung, "FEHLER!", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)
            cmdSchliessen.Enabled = True
            Exit Sub
        End If

        '####   Überprüfen der beiden Indizes die benötigt werden.
        '################################################################


        '################################################################
        '####   Alles in Ordnung - START!!!!!!!!!!!!!!!
        '####   Vorbereitung der Anzeigeobjekte
        LblFortschritt.Visible = True
        LblFortschrittZeit.Visible = True
        PBarFortschritt.Visible = True
        CmdAbbruch.Visible = True
        FrmHauptForm.Refresh()
        Me.Refresh()
        ' Lets pending paint messages run so the newly visible progress controls appear before the
        ' blocking work starts.
        System.Windows.Forms.Application.DoEvents()


        '####   Vorbereitung der Anzeigeobjekte
        '####   Alles in Ordnung - START!!!!!!!!!!!!!!!
        '################################################################

        '################################################################
        '####   Start des Vorgangs
        Protokoll.WriteEntry("----------------------------------------------------------", ProtokollTiefe.MenschLesbar)
        Protokoll.WriteEntryProcedure("DBSync gestartet.", ProtokollTiefe.MenschLesbar)

        Try
            ' Stopping the FTP queue timer is best effort; any exception is swallowed so the sync
            ' still runs.
            FTPQueueStartTimer("STOP")
        Catch ex As Exception
        End Try
        '3.0.3.6 Prüfung auf doppelte Einträge in S_Categories und evtl. Abbruch.
        sqlAbfrageTemp = "SELECT count(id) as anz, s_categories.description  FROM s_categories GROUP BY s_categories.description,s_categories.parent HAVING Anz > 1"
        MySQLFillDataset("s_categories", SCMySqlAktion.ALLES, "", sqlAbfrageTemp, "")
        ' The surrounding Try swallows every exception, for example a missing result table after a
        ' failed query, so the duplicate check is then skipped and the sync continues.
        Try
            If MySQLDataset.Tables("s_categories").Rows.Count > 0 Then
                Meldung = "Achtung - es gibt im Shop eine Kategorie (" & StringNOTDBNull(MySQLDataset.Tables("s_categories").Rows(0).Item("description"), "") & ") die es in der gleichen Kategorieebene / gleiche Oberkategorie doppelt gibt." & vbNewLine
                Meldung &= "Eine automatische Zuweisung kann hier nicht erfolgen." & vbNewLine
                Meldung &= "Bitte entsprechende Kategorie im Shop löschen! - Hier wird nun abgebrochen. Der DBSync muss nach der Korrektur des Problems erneut gestartet werden!" & vbNewLine
                Meldung &= "Weitere Information im Protokoll!"
                Protokoll.WriteErrorEntry("Start DBSync: " & Meldung)
                ' The auto-close time comes from a string parameter; IntegerNotDBNull falls back
                ' to 0 when it cannot be read.
                FrmMessageboxTimer.MessageboxCloseTime = IntegerNotDBNull(FBGetProgrammParameter("AutoCloseMessageBox", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), 0)
                FrmMessageboxTimer.Messageboxmeldung = Meldung
                FrmMessageboxTimer.MessageboxTitel = "Gravierender Fehler!"
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
                Protokoll.WriteErrorEntry(Meldung & " - automatische Bestätigung: Abbruch")
                FrmMessageboxTimer.ShowDialog()
                Meldung = "Beispiel: Oberkategorie heisst Zubehör - darunter gibt es mehrfach die Unterkategorie 'Taschen'. Die Automatik kann hier keine Zuweisung machen - das Konstrukt macht im echten Shop ohnehin wenig Sinn - darf somit nicht vorkommen!"
                Protokoll.WriteErrorEntry(Meldung)
                ' Jumps straight to cleanup, so no counts are taken and the sync date is not
                ' updated.
                GoTo Abbruch
            End If
        Catch ex As Exception

        End Try

        '################################################################

        '################################################################
        '####   Ermittlung der Zähler am Anfang
        Artikelvorher_BPLUS = FBGetRecordcount("SYNC_N_ARTIKEL", "Select * from Sync_N_Artikel where sync_n_artikel.wshopkz=1", Nothing)
        Artikelvorher_SW = FBGetRecordcount("SYNC_S_ARTICLES", "Select * from Sync_S_ARTICLES", Nothing)
        Kategorievorher_BPLUS = FBGetRecordcount("SYNC_N_ARTIKELKATEGORIEN", "Select * from Sync_N_Artikelkategorien where sync_n_artikelkategorien.wshopkz=1", Nothing)
        Kategorievorher_SW = FBGetRecordcount("SYNC_S_CATEGORIES", "Select * from sync_S_Categories;", Nothing)
        If KundenSpezifischePreise = True Then
            IndivPreisevorher_BPLUS = FBGetRecordcount("SYNC_N_INDIVPREISE", "Select * from Sync_N_INDIVPREISE;", Nothing)
            IndivPreisevorher_SW = FBGetRecordcount("SYNC_S_INDIVPREISE", "Select * from Sync_S_INDIVPREISE;", Nothing)
        End If

        '####   Ermittlung der Zähler am Anfang
        '################################################################

        ' Stopwatch erstellen
        Dim stopWatch As New Stopwatch()

        '################################################################
        '####   Abgleich anstoßen Einlesen der Tabellen

        ' Stopwatch zurücksetzen
        stopWatch.Reset()

        ' Stopwatch starten
        stopWatch.Start()

        'Zeit merken.
        DBSyncDatum = Now

        ' Each list entry is processed in turn, and any failed read jumps to Abbruch, so later
        ' tables are not read and the sync date is not stored.
        For i = 0 To checkLBTabellen.Items.Count - 1
            ' Selecting the entry highlights the table currently being read.
            checkLBTabellen.SelectedIndex = i
            If UCase(Strings.Left(checkLBTabellen.Items(i), 4)) = "SHOPWARE" Then
                'v3.0.3.6 deaktiviert - da ohnehin am Anfang aufgerufen und somit nicht nötig.
                lblAbarbeitung.Text = "Verbindung zur Shopware Datenbank wird hergestellt..."
                Me.Refresh()
                If Mysql_CheckTableState() = False Then
                    'Nochmals versuch, die Verbindung zur Datenbank herzustellen.
                    If Mysql_CheckTableState() = False Then
                        Protokoll.WriteErrorEntry("Fataler Fehler - die Mysql Verbindung ist gestört - hier wird abgebrochen.")
                        Meldung = "FEHLER bei der Anmeldung an die Shopware Datenbank."
                        ABGLEICH_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
                        Protokoll.WriteErrorEntry(Meldung)
                        lblAbarbeitung.Text = "Verbindung zur Shopware Datenbank konnte nicht hergestellt werden."
                        GoTo Abbruch
                    End If
                End If
            End If

            ' Dispatches on the entry's original text, read before the count is appended to it in
            ' the success branch.
            Select Case CStr(checkLBTabellen.Items(i))

                Case "büro+ Artikel"
                    Meldung = "büro+ Artikel werden eingelesen."
                    lblAbarbeitung.Text = Meldung
                    Protokoll.WriteEntryProcedure(Meldung, ProtokollTiefe.alles)

                    ' On success the entry text becomes "name: count" and is ticked. Because the
                    ' text then no longer matches any Case label, the list cannot be processed a
                    ' second time without rebuilding it.
                    If Sync_Tabelle_N_einlesen("ARTIKEL") = True Then
                        checkLBTabellen.Items(i) = CStr(checkLBTabellen.Items(i)) & ": " & FBGetRecordcount("SYNC_N_ARTIKEL", "", Nothing)
                        checkLBTabellen.SetItemChecked(i, True)
                        ' Skips the remaining Cases and goes straight to the list refresh for this
                        ' entry.
                        GoTo zähler1
                    Else
                        Protokoll.WriteEntryProcedure("Abbruch", ProtokollTiefe.MenschLesbar)
                        lblAbarbeitung.Text = "Abbruch"
                        GoTo Abbruch
                    End If

                Case "büro+ Artikelkategorien"
                    lblAbarbeitung.Text = "büro+ Artikelkategorien werden eingelesen."
                    Protokoll.WriteEntryProcedure(lblAbarbeitung.Text, ProtokollTiefe.alles)
                    If Sync_Tabelle_N_einlesen("ARTIKELKATEGORIEN") = True Then
                        checkLBTabellen.Items(i) = CStr(checkLBTabellen.Items(i)) & ": " & FBGetRecordcount("SYNC_N_ARTIKELKATEGORIEN", "", Nothing)
                        checkLBTabellen.SetItemChecked(i, True)
                        GoTo zähler1
                    Else
                        Protokoll.WriteEntryProcedure(lblAbarbeitung.Text & " Abbruch", ProtokollTiefe.MenschLesbar)
                        lblAbarbeitung.Text = "Abbruch"
                        GoTo Abbruch
                    End If

                Case "büro+ IndivPreise"
                    lblAbarbeitung.Text = "büro+ kundenspezifische Preise werden eingelesen."
                    Protokoll.WriteEntryProcedure(lblAbarbeitung.Text, ProtokollTiefe.alles)
                    If Sync_Tabelle_N_einlesen("INDIVPREISE") = True Then
                        checkLBTabellen.Items(i) = CStr(checkLBTabellen.Items(i)) & ": " & FBGetRecordcount("SYNC_N_INDIVPREISE", "", Nothing)
                        checkLBTabellen.SetItemChecked(i, True)
                        GoTo zähler1
                    Else
                        Protokoll.WriteEntryProcedure(lblAbarbeitung.Text & " Abbruch", ProtokollTiefe.MenschLesbar)
                        lblAbarbeitung.Text = "Abbruch"
                        GoTo Abbruch
                    End If

                Case "Shopware Artikelkategorien"

                    Meldung = "Shopware Artikelkategorien werden eingelesen."
                    lblAbarbeitung.Text = Meldung
                    Protokoll.WriteEntryProcedure(Meldung, ProtokollTiefe.alles)

                    ' Shop tables are read through the S-side reader, whose count is taken from
                    ' the SYNC_S_ table named here.
                    If Sync_Tabelle_S_einlesen("ARTIKELKATEGORIEN") = True Then
                        checkLBTabellen.Items(i) = CStr(checkLBTabellen.Items(i)) & ": " & FBGetRecordcount("SYNC_S_categories", "", Nothing)
                        checkLBTabellen.SetItemChecked(i, True)
                        GoTo zähler1
                    Else
                        Protokoll.WriteEntryProcedure("Abbruch", ProtokollTiefe.MenschLesbar)
                        lblAbarbeitung.Text = "Abbruch"
                        GoTo Abbruch
                    End If


                Case "Shopware Artikel"
                    Meldung = "Shopware Artikel werden eingelesen."
                    lblAbarbeitung.Text = Meldung
                    Protokoll.WriteEntryProcedure(Meldung, ProtokollTiefe.alles)

                    If Sync_Tabelle_S_einlesen("ARTIKEL") = True Then
                        checkLBTabellen.Items(i) = CStr(checkLBTabellen.Items(i)) & ": " & FBGetRecordcount("SYNC_S_articles", "", Nothing)
                        checkLBTabellen.SetItemChecked(i, True)
                        GoTo zähler1
                    Else
                        Protokoll.WriteEntryProcedure("Abbruch", ProtokollTiefe.MenschLesbar)
                        lblAbarbeitung.Text = "Abbruch"
                        GoTo Abbruch
                    End If

                Case "Shopware IndivPreise"
                    lblAbarbeitung.Text = "Shopware kundenspezifische Preise werden eingelesen."
                    Protokoll.WriteEntryProcedure(lblAbarbeitung.Text, ProtokollTiefe.alles)
                    ' The last Case needs no jump, because leaving the Select reaches zähler1
                    ' anyway.
                    If Sync_Tabelle_S_einlesen("INDIVPREISE") = True Then
                        checkLBTabellen.Items(i) = CStr(checkLBTabellen.Items(i)) & ": " & FBGetRecordcount("SYNC_S_INDIVPREISE", "", Nothing)
                        checkLBTabellen.SetItemChecked(i, True)
                    Else
                        Protokoll.WriteEntryProcedure(lblAbarbeitung.Text & " Abbruch", ProtokollTiefe.MenschLesbar)
                        lblAbarbeitung.Text = "Abbruch"
                        GoTo Abbruch
                    End If
            End Select
' Common end of every successful iteration; the refresh shows the updated text and tick mark at
' once while the loop still blocks the UI thread.
zähler1:
            checkLBTabellen.Refresh()
        Next

        lblAbarbeitung.Text = "Alle Tabellen korrekt eingelesen."
        ' Only reached when every listed table was read without a jump to Abbruch; stores the time
        ' taken just before the reading started.
        FBSetProgrammParameter("DBSyncDatum", FBProgramParameterType.DATE, DBSyncDatum, "APPPARAMETER", Nothing)

        '3.0.3.4
        Artikelhinterher_BPLUS = FBGetRecordcount("SYNC_N_ARTIKEL", "Select * from Sync_N_Artikel where sync_n_artikel.wshopkz=1", Nothing)
        ' Sanity threshold: fewer than 10 articles marked wshopkz=1 after reading only raises a
        ' warning dialog with a 60 s close time. The run still counts as complete.
        If Artikelhinterher_BPLUS < 10 Then
            Meldung = "ShopConnectFlex hat weniger als 10 gültige Artikel im büro+ gefunden, die in den Shop übertragen werden sollen." & vbNewLine
            Meldung = Meldung & "Evtl. liegt hier ein Programmfehler vor." & vbNewLine
            Meldung = Meldung & "Starten Sie keinen Artikelabgleich, wenn es eigentlich mehr als 10 Artikel sein sollten," & vbNewLine
            Meldung = Meldung & "die Sie im Shop platzieren wollen!" & vbNewLine
            Meldung = Meldung & "Empfehlung: Starten Sie ShopConnectFlex erneut und machen Sie abermals einen DBSYNC." & vbNewLine
            Meldung = Meldung & "Kontaktieren Sie Allerex, wenn das Problem weiterhin besteht." & vbNewLine
            FrmMessageboxTimer.MessageboxCloseTime = 60
            FrmMessageboxTimer.Messageboxmeldung = Meldung
            FrmMessageboxTimer.MessageboxTitel = "HINWEIS - Fehler ?"
            FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
            FrmMessageboxTimer.ShowDialog()
        End If
        ' Same kind of warning when fewer than 3 flagged categories remain.
        If FBGetRecordcount("SYNC_N_ARTIKELKATEGORIEN", "Select * from Sync_N_Artikelkategorien where sync_n_artikelkategorien.wshopkz=1", Nothing) < 3 Then
            Meldung = "ShopConnectFlex hat weniger als 3 gültige Artikelkategorien im büro+ gefunden, die in den Shop übertragen werden sollen." & vbNewLine
            Meldung = Meldung & "Evtl. liegt hier ein Programmfehler vor. Starten Sie keinen Artikelabgleich," & vbNewLine
            Meldung = Meldung & "wenn es eigentlich mehr als 3 Artikelkategorien sein sollten, die Sie im Shop platzieren wollen!" & vbNewLine
            Meldung = Meldung & "Empfehlung: Starten Sie ShopConnectFlex erneut und machen Sie abermals einen DBSYNC." & vbNewLine
            Meldung = Meldung & "Kontaktieren Sie Allerex, wenn das Problem weiterhin besteht."
            FrmMessageboxTimer.MessageboxCloseTime = 60
            FrmMessageboxTimer.Messageboxmeldung = Meldung
            FrmMessageboxTimer.MessageboxTitel = "HINWEIS - Fehler ?"
            FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
            FrmMessageboxTimer.ShowDialog()
        End If
        Kategoriehinterher_SW = FBGetRecordcount("SYNC_S_CATEGORIES", "Select * from Sync_S_Categories;", Nothing)
        ' Fires only on a drop from a positive count to exactly zero. Example: 120 before and 0
        ' after warns, but 0 before and 0 after, or 120 before and 5 after, do not. Unlike the
        ' threshold warnings, these are also written to the error log and pass a close time of 0
        ' instead of 60.
        If Kategorievorher_SW > 0 And Kategoriehinterher_SW = 0 Then
            Meldung = "ShopConnectFlex hat keine Artikelkategorien aus dem Shop einlesen können." & vbNewLine
            Meldung = Meldung & "Beim letzten Abgleich waren aber: " & Kategorievorher_SW & " vorhanden." & vbNewLine
            Meldung = Meldung & "Hier könnte was nicht stimmen !" & vbNewLine
            Meldung = Meldung & "Empfehlung: Starten Sie ShopConnectFlex erneut und machen Sie abermals einen DBSYNC." & vbNewLine
            Meldung = Meldung & "Kontaktieren Sie Allerex, wenn das Problem weiterhin besteht."
            Protokoll.WriteErrorEntry(Meldung)
            FrmMessageboxTimer.MessageboxCloseTime = 0
            FrmMessageboxTimer.Messageboxmeldung = Meldung
            FrmMessageboxTimer.MessageboxTitel = "HINWEIS - Fehler ?"
            FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
            FrmMessageboxTimer.ShowDialog()
        End If

        Artikelhinterher_BPLUS = FBGetRecordcount("SYNC_N_ARTIKEL", "Select * from Sync_N_Artikel where sync_n_artikel.wshopkz=1", Nothing)
        If Artikelvorher_BPLUS > 0 And Artikelhinterher_BPLUS = 0 Then
            Meldung = "ShopConnectFlex hat keine Artikel aus büro+ einlesen können." & vbNewLine
            Meldung = Meldung & "Beim letzten Abgleich waren aber: " & Artikelvorher_BPLUS & " vorhanden." & vbNewLine
            Meldung = Meldung & "Hier könnte was nicht stimmen !" & vbNewLine
            Meldung = Meldung & "Empfehlung: Starten Sie ShopConnectFlex erneut und machen Sie abermals einen DBSYNC." & vbNewLine
            Meldung = Meldung & "Kontaktieren Sie Allerex, wenn das Problem weiterhin besteht."
            Protokoll.WriteErrorEntry(Meldung)
            FrmMessageboxTimer.MessageboxCloseTime = 0
            FrmMessageboxTimer.Messageboxmeldung = Meldung
            FrmMessageboxTimer.MessageboxTitel = "HINWEIS - Fehler ?"
            FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
            FrmMessageboxTimer.ShowDialog()
        End If
        Artikelhinterher_SW = FBGetRecordcount("SYNC_S_ARTICLES", "Select * from Sync_S_ARTICLES", Nothing)
        If Artikelvorher_SW > 0 And Artikelhinterher_SW = 0 Then
            Meldung = "ShopConnectFlex hat keine Artikel aus aus dem Shop einlesen können." & vbNewLine
            Meldung = Meldung & "Beim letzten Abgleich waren aber: " & Artikelvorher_SW & " vorhanden." & vbNewLine
            Meldung = Meldung & "Hier könnte was nicht stimmen !" & vbNewLine
            Meldung = Meldung & "Empfehlung: Starten Sie ShopConnectFlex erneut und machen Sie abermals einen DBSYNC." & vbNewLine
            Meldung = Meldung & "Kontaktieren Sie Allerex, wenn das Problem weiterhin besteht."
            Protokoll.WriteErrorEntry(Meldung)
            FrmMessageboxTimer.MessageboxCloseTime = 0
            FrmMessageboxTimer.Messageboxmeldung = Meldung
            FrmMessageboxTimer.MessageboxTitel = "HINWEIS - Fehler ?"
            FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
            FrmMessageboxTimer.ShowDialog()
        End If
        ' The price tables are compared only when the licence check enabled them; otherwise their
        ' before counts were never taken.
        If KundenSpezifischePreise = True Then
            IndivPreisehinterher_BPLUS = FBGetRecordcount("SYNC_N_INDIVPREISE", "Select * from Sync_N_INDIVPREISE;", Nothing)
            If IndivPreisevorher_BPLUS > 0 And IndivPreisehinterher_BPLUS = 0 Then
                Meldung = "ShopConnectFlex hat keine individuellen Artikelpreise aus büro+ einlesen können." & vbNewLine
                Meldung = Meldung & "Beim letzten Abgleich waren aber: " & IndivPreisevorher_BPLUS & " vorhanden." & vbNewLine
                Meldung = Meldung & "Hier könnte was nicht stimmen !" & vbNewLine
                Meldung = Meldung & "Empfehlung: Starten Sie ShopConnectFlex erneut und machen Sie abermals einen DBSYNC." & vbNewLine
                Meldung = Meldung & "Kontaktieren Sie Allerex, wenn das Problem weiterhin besteht."
                Protokoll.WriteErrorEntry(Meldung)
                FrmMessageboxTimer.MessageboxCloseTime = 0
                FrmMessageboxTimer.Messageboxmeldung = Meldung
                FrmMessageboxTimer.MessageboxTitel = "HINWEIS - Fehler ?"
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
                FrmMessageboxTimer.ShowDialog()
            End If
            IndivPreisehinterher_SW = FBGetRecordcount("SYNC_S_INDIVPREISE", "Select * from SYNC_S_INDIVPREISE;", Nothing)
            If IndivPreisevorher_SW > 0 And IndivPreisehinterher_SW = 0 Then
                Meldung = "ShopConnectFlex hat keine individuellen Artikelpreise aus aus dem Shop einlesen können." & vbNewLine
                Meldung = Meldung & "Beim letzten Abgleich waren aber: " & IndivPreisevorher_SW & " vorhanden." & vbNewLine
                Meldung = Meldung & "Hier könnte was nicht stimmen !" & vbNewLine
                Meldung = Meldung & "Empfehlung: Starten Sie ShopConnectFlex erneut und machen Sie abermals einen DBSYNC." & vbNewLine
                Meldung = Meldung & "Kontaktieren Sie Allerex, wenn das Problem weiterhin besteht."
                Protokoll.WriteErrorEntry(Meldung)
                FrmMessageboxTimer.MessageboxCloseTime = 0
                FrmMessageboxTimer.Messageboxmeldung = Meldung
                FrmMessageboxTimer.MessageboxTitel = "HINWEIS - Fehler ?"
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
                FrmMessageboxTimer.ShowDialog()
            End If
        End If

        ' The display form's sync button is shown or hidden by DBSyncAnzeigen after the run. The
        ' cast throws if AnzeigeFormular is not an FrmAbgleich.
        CType(AnzeigeFormular, FrmAbgleich).cmdDBSync.Visible = DBSyncAnzeigen()
        Protokoll.WriteEntry("----------------------------------------------------------", ProtokollTiefe.MenschLesbar)
        Protokoll.WriteEntryProcedure("DBSync erledigt.", ProtokollTiefe.MenschLesbar)
        '####   Start des Vorgangs
        '################################################################

        '################################################################
        '#########   Anzeigeelemente ausblenden
Abbruch:
        ' Shared cleanup for success and abort alike: hides the progress controls, enables closing
        ' and starts the countdown.
        PBarFortschritt.Visible = False
        LblFortschritt.Visible = False
        LblFortschrittZeit.Visible = False
        cmdSchliessen.Enabled = True
        CmdAbbruch.Visible = False
        ' The dedicated DBSYNC start parameter is compared case-insensitively here and gives a 20
        ' tick countdown; any other start gives 10.
        If ProgrammStartParameter.ToUpper = "DBSYNC" Then
            AutoschliessenZEIT = 20
        Else
            AutoschliessenZEIT = 10
        End If

        lblAutoSchliessen.Text = "Dieses Fenster schließt sich in " & AutoschliessenZEIT.ToString & " Sekunden."
        If lblAutoSchliessen.Visible = False Then
            lblAutoSchliessen.Visible = True
        End If
        ' From here on TimerAutoSchliessen_Tick drives the close.
        TimerAutoSchliessen.Enabled = True
        TimerAutoSchliessen.Start()
        '#########   Anzeigeelemente ausblenden
        '################################################################

    End Sub

    ''' <summary>
    ''' Re-enables the order and upload controls on the display form. These casts run outside the
    ''' Try, so a display form of another type throws before the timer is stopped.
    ''' </summary>
    Private Sub Cmdschliessen_Click(sender As Object, e As EventArgs) Handles cmdSchliessen.Click
        CType(AnzeigeFormular, FrmAbgleich).lblSyncStatusBestellungen.Enabled = True
        CType(AnzeigeFormular, FrmAbgleich).lblSyncStatusUpload.Enabled = True
        CType(AnzeigeFormular, FrmAbgleich).cmdPlayBestellungen.Enabled = True
        CType(AnzeigeFormular, FrmAbgleich).cmdPlayUpload.Enabled = True
        CType(AnzeigeFormular, FrmAbgleich).lblNächsterSyncBestellungen.Visible = True
        CType(AnzeigeFormular, FrmAbgleich).lblNächsterSyncUpload.Visible = True
        CType(AnzeigeFormular, FrmAbgleich).lblLtzSyncBestellungen.Enabled = True
        CType(AnzeigeFormular, FrmAbgleich).lblLtzSyncUpload.Enabled = True
        CType(AnzeigeFormular, FrmAbgleich).cmdSyncBestellungen.Enabled = True
        CType(AnzeigeFormular, FrmAbgleich).cmdSyncUpload.Enabled = True
        ' Stops the countdown first so a tick cannot click close again, then lets the display form
        ' re-check the sync state before closing. If that fails, the error is logged and closing
        ' is tried once more with errors ignored.
        Try
            TimerAutoSchliessen.Stop()
            TimerAutoSchliessen.Enabled = False
            FrmAbgleich.DBSyncCheck()
            Me.Close()
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Ein Fehler ist aufgetreten beim Versuch das Synchronisationsfenster zu schließen: " & vbNewLine & ex.Message)
            Try
                Me.Close()
            Catch ex1 As Exception

            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Trace with a start of 10: the first tick shows 10 and lowers it to 9, the tenth shows 1 and
    ''' lowers it to 0, and the eleventh tick finds 0 and closes, so the label is never shown with
    ''' 0.
    ''' </summary>
    Private Sub TimerAutoSchliessen_Tick(sender As Object, e As EventArgs) Handles TimerAutoSchliessen.Tick
        If AutoschliessenZEIT = 0 Then
            TimerAutoSchliessen.Enabled = False
            ' This comparison is case-sensitive, unlike the ToUpper check in Load; on a match the
            ' program ends without going through the close button.
            If ProgrammStartParameter = "dbsync" Then
                Programm_beenden()
                Exit Sub
            End If
            FrmAbgleich.DBSyncCheck()
            ' Closing goes through the button handler so the display-form controls are re-enabled
            ' the same way as for a manual close.
            Me.cmdSchliessen.PerformClick()
            Exit Sub
        Else
            lblAutoSchliessen.Text = "Dieses Fenster schließt sich in " & AutoschliessenZEIT.ToString & " Sekunden."
        End If
        ' Only reached while the countdown is still running, because both branches of the 0 case
        ' exit first.
        AutoschliessenZEIT -= 1
        ' Keeps the login form hidden on every tick of the countdown.
        If FrmLogin.Visible Then FrmLogin.Hide()
    End Sub

    ''' <summary>
    ''' CancelAsync only asks a busy worker to stop; the worker has to check CancellationPending.
    ''' The close button is enabled at once, whether or not a worker was running.
    ''' </summary>
    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles CmdAbbruch.Click
        If BGWBPSynceinlesen.IsBusy Then BGWBPSynceinlesen.CancelAsync()
        If BGWSWSynceinlesen.IsBusy Then BGWSWSynceinlesen.CancelAsync()
        cmdSchliessen.Enabled = True
    End Sub

    ''' <summary>
    ''' Minimising this form also minimises the main form, so the pair is not left apart on screen.
    ''' </summary>
    Private Sub FrmSynceinlesen_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If WindowState = FormWindowState.Minimized Then
            FrmHauptForm.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag of the borderless form from its header panel.
    ''' </summary>
    Private Sub PanelOben_MouseDown(sender As Object, e As MouseEventArgs) Handles PanelOben.MouseDown
        MaustasteGedrückt = True
        LastLocation = e.Location
    End Sub

    Private Sub PanelOben_MouseUp(sender As Object, e As MouseEventArgs) Handles PanelOben.MouseUp
        MaustasteGedrückt = False
    End Sub

    Private Sub PanelOben_MouseMove(sender As Object, e As MouseEventArgs) Handles PanelOben.MouseMove
        If MaustasteGedrückt Then
            ' Moves the form by the cursor's offset from the press point. Example: pressed at
            ' (30,10), cursor now at (35,12), so the form moves 5 px right and 2 px down, which
            ' brings the cursor back to (30,10) relative to the control.
            Location = New Point((Location.X - LastLocation.X) + e.X, (Location.Y - LastLocation.Y) + e.Y)
            ' Repaints at once so the form follows the mouse smoothly.
            [Update]()
        End If
    End Sub

    ''' <summary>
    ''' The headline label repeats the panel's drag handling, because mouse events over the label do
    ''' not reach the panel beneath it.
    ''' </summary>
    Private Sub LblHeadline_MouseDown(sender As Object, e As MouseEventArgs) Handles LblHeadline.MouseDown
        MaustasteGedrückt = True
        LastLocation = e.Location
    End Sub

    Private Sub lblHeadline_MouseUp(sender As Object, e As MouseEventArgs) Handles LblHeadline.MouseUp
        MaustasteGedrückt = False
    End Sub

    Private Sub lblHeadline_MouseMove(sender As Object, e As MouseEventArgs) Handles LblHeadline.MouseMove
        If MaustasteGedrückt Then
            ' Same offset calculation as for the panel, using the label-relative press point.
            Location = New Point((Location.X - LastLocation.X) + e.X, (Location.Y - LastLocation.Y) + e.Y)
            [Update]()
        End If
    End Sub

End Class
