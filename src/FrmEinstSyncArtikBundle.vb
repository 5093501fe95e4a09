' Provides the settings dialog for syncing article bundles to the shop. It loads and saves form
' fields as application parameters, keeps two formula rows (discount type and selectability) in
' the Feldzuweisungen table, and previews their results against a sample article. Load fills the
' sample-article combo with up to ten articles and makes sure both formula rows exist. Shown
' preselects the saved sample, and a one-second timer on the combo then looks the article up,
' feeds its fields to List & Label and calls SetVorschau. A LightGreen combo background is the
' shared signal that a valid sample article is loaded: SetVorschau only evaluates with it, and
' FormClosing only writes the formulas with it.
Imports combit.ListLabel19

Public Class FrmEinstSyncArtikBundle
    ''' <summary>
    ''' Saves every bound form field first. It then writes the two bundle formulas back to their
    ''' Feldzuweisungen rows only when the license was found, syncing is not switched off and a
    ''' valid sample article is loaded. Returning early skips only the formula writes; e.Cancel is
    ''' not set, so the form still closes.
    ''' </summary>
    Private Sub FrmEinstSyncArtikBundle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim sql As String
        Dim tmp As String
        Dim UsedIdentifiers As String

        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        If chkArtikBundleAktiv.Checked Then
            If Not chkNoSyncBundle.Checked Then
                ' The license state is read back from the checkbox text that Load set, so this
                ' string must match the one assigned there exactly.
                If chkArtikBundleAktiv.Text <> "Keine Lizenz für ArtikelBundles im Shop gefunden." Then
                    ' LightGreen is set only after ComboBPVorschauDemoNr_Textchange has found the
                    ' sample article; any other colour, including the default, blocks the write.
                    If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
                        MessageBox.Show("Keine gültigen Musterdaten ausgewählt - die Einstellungen hier werden nicht richtig gespeichert!")
                        Exit Sub
                    End If
                    Try
                        ' Doppelhochkommata für Firebird aufbereiten:
                        tmp = Replacestr(txtArtikBundleRabType.Text, "'", "''")
                        ' The identifiers the formula uses are computed from the raw text and
                        ' stored beside it, quote-doubled separately for the SQL literal.
                        UsedIdentifiers = LL_Get_UsedIdentifierslist(txtArtikBundleRabType.Text)
                        ' With doubled quotes, a formula such as if(x,'pro','abs') appears as
                        ' if(x,''pro'',''abs'') inside the statement and is stored unchanged.
                        sql = "Update Feldzuweisungen set Feldzuweisung='" & tmp & "', UsedIdentifiers='" & Replacestr(UsedIdentifiers, "'", "''") & "' where Feldzuweisungen.feldname='SCSW_BUNDLERABTYPE' and ZielTabelle='s_articles_bundles'  and subshop=-1;"
                        FBExecuteSQLNonQuery(sql, Nothing, "")
                    Catch ex As Exception
                        ' A failed write is only logged, the second update still runs and the user
                        ' gets no message.
                        Meldung = ex.Message
                        Protokoll.WriteErrorEntry("ArtikBundle_FormClosing:" & Meldung)
                    End Try

                    Try
                        ' Doppelhochkommata für Firebird aufbereiten:
                        tmp = Replacestr(txtArtikBundleSelektierbar.Text, "'", "''")
                        UsedIdentifiers = LL_Get_UsedIdentifierslist(txtArtikBundleSelektierbar.Text)
                        sql = "Update Feldzuweisungen set Feldzuweisung='" & tmp & "', UsedIdentifiers='" & Replacestr(UsedIdentifiers, "'", "''") & "' where Feldzuweisungen.feldname='SCSW_BUNDLESELEKTIERBAR' and ZielTabelle='s_articles_bundles'  and subshop=-1;"
                        FBExecuteSQLNonQuery(sql, Nothing, "")
                    Catch ex As Exception
                        Meldung = ex.Message
                        Protokoll.WriteErrorEntry("ArtikBundle_FormClosing:" & Meldung)
                    End Try

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the hint text and restores the saved fields, then applies the license state. It lists
    ''' sample articles, ensures both formula rows exist and loads them into the text boxes. Finally
    ''' it wires the text-box handlers.
    ''' </summary>
    Private Sub FrmEinstSyncArtikBundle_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sql As String
        Dim Vorhanden As Boolean = False
        Dim ErsteArtikelNummer As String = ""
        Dim DemoArtNr As String
        Dim y As Integer = 0
        Dim ctr As Control


        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Bundle wurde aufgerufen", 999)

        ' Meldung is not declared in this class; it holds the hint text here and error text
        ' elsewhere in the class.
        Meldung = "So funktionieren Bundleartikel:" & vbNewLine
        Meldung = Meldung & "Erstellen Sie im " & BPProgrammversion & " einen neuen Artikel, dessen Artikelnummer mit der unten angegebenen ArtNr beginnt." & vbNewLine
        Meldung = Meldung & "Sonderzeichen bei der Artikelnummer sind NICHT zulässig! - Nur Zahlen und Buchstaben!" & vbNewLine
        Meldung = Meldung & "Die 'Art des Artikels' muss 'Artikel mit Stückliste' sein. Der Artikel hat dann beispielsweise die Artikelnummer: BUNDLE0001" & vbNewLine & vbNewLine
        Meldung = Meldung & "Weisen Sie diesem Artikel eine Stückliste zu, in der alle Artikel des Bundles aufgeführt werden." & vbNewLine
        Meldung = Meldung & "Das Bundle wird im Shop bei dem Artikel dargestellt, der an oberster Stelle der Stückliste steht." & vbNewLine
        Meldung = Meldung & "Staffelpreise oder sonstige Rabatte funktionieren bei Bundles im Shop nicht." & vbNewLine
        Meldung = Meldung & "Alle übrigen Werte (Beschreibung, Gewicht etc) des Stücklistenartikels sind nicht von Bedeutung." & vbNewLine
        Meldung = Meldung & "Bundletyp: abs  bedeutet, dass der Preis ein absoluter Preis ist, der direkt beim Stücklistenartikel der jeweiligen Preisgruppe zu hinterlegen ist." & vbNewLine
        Meldung = Meldung & "pro bedeutet, dass der Preis ein Prozentualer Rabattpreis ist - der Prozentsatz ist beim Preis als Rabattprozent 0 zu hinterlegen."
        Meldung = Meldung & "Ein Bundle ist immer ein 'normales Bundle' es sei denn, das Feld 'selektierbares Bundle' ist True, was ein Sel-Feld des Artikels sein kann."
        lblArtikBundleHinweis.Text = Meldung

        ' Restores the saved field values before the license check, so the branch below overrides
        ' whatever was stored for the checkboxes and their enabled state.
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)

        If SW_PluginVorhanden("BUNDLE") = False Then
            Vorhanden = False
        Else
            Vorhanden = True
        End If

        ' Without the plugin every bundle control is locked and chkNoSyncBundle is forced on. If
        ' that changes its state, ChkNoSyncBundle_CheckStateChanged fires and disables the same
        ' controls again.
        If Vorhanden = False Then
            chkArtikBundleAktiv.Checked = False
            chkArtikBundleAktiv.Enabled = False
            chkNoSyncBundle.Checked = True
            chkNoSyncBundle.Enabled = False
            ComboBPVorschauDemoArtikNr.Enabled = False
            txtArtikBundleKuerzel.Enabled = False
            txtArtikBundleRabType.Enabled = False
            cmdLL_FX_ArtikBundleRabType.Enabled = False
            txtArtikBundleSelektierbar.Enabled = False
            chkArtikBundleAktiv.Text = "Keine Lizenz für ArtikelBundles im Shop gefunden."
        Else
            chkArtikBundleAktiv.Enabled = True
            chkNoSyncBundle.Enabled = True
            ' The active checkbox mirrors the license and is then locked, so the user cannot
            ' switch it; only chkNoSyncBundle turns syncing off.
            chkArtikBundleAktiv.Checked = True
            chkArtikBundleAktiv.Enabled = False
            chkArtikBundleAktiv.Text = "Lizenz für ArtikelBundles im Shop gefunden."

            ComboBPVorschauDemoArtikNr.Enabled = True
            txtArtikBundleKuerzel.Enabled = True

            txtArtikBundleRabType.Enabled = True
            txtArtikBundleSelektierbar.Enabled = True
            cmdLL_FX_ArtikBundleRabType.Enabled = True
            If txtArtikBundleKuerzel.Text = "" Then txtArtikBundleKuerzel.Text = "BUNDLE"
        End If

        ' The abbreviation is locked after every load in both branches; CmdEnableKuerzel_Click is
        ' the only way to unlock it.
        txtArtikBundleKuerzel.Enabled = False


        ' =========================================================================================
        ' Demonstrationsdaten für die Vorschau holen!
        ' =========================================================================================
        ComboBPVorschauDemoArtikNr.Items.Clear()
        ' Any range is cancelled and the Nr index chosen, so the first articles in article-number
        ' order are listed, each as 'ArtNr - Suchbeg'.
        With BPArtikel
            If .IsRanged() Then .CancelRange()
            BPArtikel.Indices("Nr").Select()
            BPArtikel.First()
            ' y caps the list at ten entries; fewer appear if the table ends earlier.
            While Not .Eof And y < 10
                ErsteArtikelNummer = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
                ComboBPVorschauDemoArtikNr.Items.Add(ErsteArtikelNummer)
                y = y + 1
                BPArtikel.Next()
            End While
        End With
        ' =========================================================================================

        ' Die letztgewählte Demonummer holen und die Combobox vorbelegen!
        DemoArtNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        If DemoArtNr <> "" Then
            ' Assigning Text raises the combo's TextChanged, which starts the one-second timer
            ' that validates the sample.
            ComboBPVorschauDemoArtikNr.Text = DemoArtNr
        End If
        ' =========================================================================================

        ' Bundle Rabatt ABS oder PRO holen!
        sql = "Select ID from Feldzuweisungen where Feldzuweisungen.feldname='SCSW_BUNDLERABTYPE' and ZielTabelle='s_articles_bundles'  and subshop=-1;"
        ' An ID of 0 is treated as a missing row, which is then created with a default formula for
        ' subshop -1 before being read back below.
        If FBGetIDVALUE(sql, Nothing) = 0 Then
            ' Das Feld ist vorhanden, wenn die Synchronisierung für Bundles schon einmal erfolgt ist!
            ' Andernfalls wird es hier erzeugt - es wird beim Synchronisieren zwar automatisch erzeugt, wenn es aber noch nicht vorhanden ist, kommt es zu einer Abfrage
            ' Wenn es automatisch erzeugt wird, kann es auch hier gleich mitgeneriert werden, damit es direkt richtig eingestellt ist.
            sql = "Insert into Feldzuweisungen (Feldname,Feldzuweisung,Feldtyp,Feldbeschreibung,Quelltabelle,Zieltabelle,Feldnoupdate,HTML,HTML_Schriftart,PFLICHT,UpOrDown,Inaktiv,Feldlaenge,Protokollstufe,History,invisible,subshop) values ("
            sql = sql & "'SCSW_BUNDLERABTYPE',"
            ' Doubled quotes make the stored formula if(val(ARTIKEL.Vk0__Rab0__Sz)>0,'pro','abs').
            ' A value of 10 in that field gives pro; 0 or less gives abs.
            sql = sql & "'if(val(ARTIKEL.Vk0__Rab0__Sz)>0,''pro'',''abs'')',"
            sql = sql & "'STRING',"
            sql = sql & "'Rabatt-Typ',"
            sql = sql & "'ARTIKEL',"
            sql = sql & "'s_articles_bundles',"
            sql = sql & "'FALSE',"
            sql = sql & "'FALSE',"
            sql = sql & "'FALSE',"
            sql = sql & "'FALSE',"
            sql = sql & "'UP',"
            sql = sql & "'FALSE',"
            sql = sql & "0,"
            sql = sql & "0,"
            sql = sql & "'FALSE',"
            sql = sql & "0,"
            sql = sql & "-1);"
            FBExecuteSQLNonQuery(sql, Nothing, "")
        End If

        sql = "Select Feldzuweisung from Feldzuweisungen where Feldzuweisungen.feldname='SCSW_BUNDLERABTYPE' and ZielTabelle='s_articles_bundles'  and subshop=-1;"
        ' If the row cannot be read, the fallback FEHLERFEHLERFEHLER appears in the text box, so a
        ' missing row is visible to the user.
        txtArtikBundleRabType.Text = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
        ' =========================================================================================


        ' Bundle selektierbar? holen!
        sql = "Select ID from Feldzuweisungen where Feldzuweisungen.feldname='SCSW_BUNDLESELEKTIERBAR' and ZielTabelle='s_articles_bundles'  and subshop=-1;"
        If FBGetIDVALUE(sql, Nothing) = 0 Then
            ' Das Feld ist vorhanden, wenn die Synchronisierung für Bundles schon einmal erfolgt ist!
            ' Andernfalls wird es hier erzeugt - es wird beim Synchronisieren zwar automatisch erzeugt, wenn es aber noch nicht vorhanden ist, kommt es zu einer Abfrage
            ' Wenn es automatisch erzeugt wird, kann es auch hier gleich mitgeneriert werden, damit es direkt richtig eingestellt ist.

            sql = "Insert into Feldzuweisungen (Feldname,Feldzuweisung,Feldtyp,Feldbeschreibung,Quelltabelle,Zieltabelle,Feldnoupdate,HTML,HTML_Schriftart,PFLICHT,UpOrDown,Inaktiv,Feldlaenge,Protokollstufe,History,invisible,subshop) values ("
            '          -1 ist der UniversalShop
            sql = sql & "'SCSW_BUNDLESELEKTIERBAR',"
            ' The default selectability formula is the constant False, so every bundle is a normal
            ' bundle until this is changed.
            sql = sql & "'False',"
            sql = sql & "'STRING',"
            sql = sql & "'selektierbares Bundle?',"
            sql = sql & "'ARTIKEL',"
            sql = sql & "'s_articles_bundles',"
            sql = sql & "'False',"
            sql = sql & "'False',"
            sql = sql & "'False',"
            sql = sql & "'False',"
            sql = sql & "'UP',"
            sql = sql & "'False',"
            sql = sql & "0,"
            sql = sql & "0,"
            sql = sql & "'False',"
            sql = sql & "0,"
            sql = sql & "-1);"
            FBExecuteSQLNonQuery(sql, Nothing, "")
        End If

        sql = "Select Feldzuweisung from Feldzuweisungen where Feldzuweisungen.feldname='SCSW_BUNDLESELEKTIERBAR' and ZielTabelle='s_articles_bundles'  and subshop=-1;"
        txtArtikBundleSelektierbar.Text = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
        ' =========================================================================================


        For Each ctr In AllControls(Me)
            ' Every control whose name starts with TXT, in any case, gets Ctrl+A, the F2 field
            ' editor and a live preview on each text change. The handlers are attached after the
            ' formulas were loaded, so filling the text boxes above does not trigger previews.
            If ctr.Name.ToUpper.StartsWith("TXT") Then
                AddHandler ctr.KeyDown, AddressOf TxtKeyDown
                AddHandler ctr.TextChanged, AddressOf Txt_TextChanged
            End If
        Next ctr

    End Sub

    ''' <summary>
    ''' Unlocks the abbreviation field after a warning; it stays enabled until the form is loaded
    ''' again.
    ''' </summary>
    Private Sub CmdEnableKuerzel_Click(sender As Object, e As EventArgs) Handles cmdEnableKuerzel.Click
        Meldung = "Das Bundle Kürzel sollte nicht verändert werden, wenn bereits Bundles synchronisiert wurden"
        MessageBox.Show(Meldung)
        txtArtikBundleKuerzel.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the List &amp; Label formula editor on the discount-type formula. Help and variable
    ''' sorting are turned off and the field list is cleared, so only variables are offered. The
    ''' edited text comes back in Inhalt and replaces the text box content. An exception leaves the
    ''' text box unchanged.
    ''' </summary>
    Private Sub CmdLL_FX_ArtikBundleRabType_Click(sender As Object, e As EventArgs) Handles cmdLL_FX_ArtikBundleRabType.Click
        Dim Selbsttest As Boolean

        ' --------------------------------------------------------
        ' Für EDIT_LINE:
        Dim Feldtyp As LlFieldType = LlFieldType.Text
        Dim Hilfetext As String


        LL19.LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL19.LL.Core.LlSetOption(LlOption.SortVariables, 0)

        Dim Inhalt As String = txtArtikBundleRabType.Text
        Hilfetext = "Rabatt-Typ - muss 'abs' oder 'pro' ergeben!"
        LL19.LL.Fields.Clear()
        Selbsttest = False
        Try
            LL19.LL.Core.LlDlgEditLine(Me.Handle, Inhalt, Feldtyp, Hilfetext, Selbsttest)
            txtArtikBundleRabType.Text = Inhalt
            SetVorschau()
        Catch ex As Exception
        End Try
        ' -------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Works like the discount-type editor, but declares a Boolean result, so the formula is
    ''' checked as yielding True or False.
    ''' </summary>
    Private Sub CmdLL_FX_ArtikBundleSelektierbar_Click(sender As Object, e As EventArgs) Handles cmdLL_FX_ArtikBundleSelektierbar.Click
        Dim Selbsttest As Boolean

        ' --------------------------------------------------------
        ' Für EDIT_LINE:
        Dim Feldtyp As LlFieldType = LlFieldType.Boolean
        Dim Hilfetext As String


        LL19.LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL19.LL.Core.LlSetOption(LlOption.SortVariables, 0)

        Dim Inhalt As String = txtArtikBundleSelektierbar.Text
        Hilfetext = "Ist es ein selektierbares Bundle?"
        LL19.LL.Fields.Clear()
        Selbsttest = False
        Try
            LL19.LL.Core.LlDlgEditLine(Me.Handle, Inhalt, Feldtyp, Hilfetext, Selbsttest)
            txtArtikBundleSelektierbar.Text = Inhalt
            SetVorschau()
        Catch ex As Exception
        End Try
        ' -------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Ctrl+A selects all text of an EditBox. F2 opens FrmFeldlupe with the control's text and
    ''' writes it back only when the dialog returns OK. The sender's full type name decides whether
    ''' it is treated as EditBox or TextBox.
    ''' </summary>
    Private Sub TxtKeyDown(sender As Object, e As KeyEventArgs)
        If e.Control And e.KeyCode = Keys.A Then
            CType(sender, PureComponents.EntrySet.Controls.EditBox).SelectAll()
        End If
        If e.KeyCode = Keys.F2 Then
            If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = CType(sender, PureComponents.EntrySet.Controls.EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = CType(sender, System.Windows.Forms.TextBox).Text
            End If
            If FrmFeldlupe.ShowDialog = Windows.Forms.DialogResult.OK Then
                If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    CType(sender, PureComponents.EntrySet.Controls.EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    CType(sender, System.Windows.Forms.TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            ' The default instance is disposed after each use, so the next F2 gets a fresh form
            ' through the VB default-instance mechanism.
            FrmFeldlupe.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke in a TXT control re-evaluates both previews.
    ''' </summary>
    Private Sub Txt_TextChanged(sender As Object, e As EventArgs)
        SetVorschau()
    End Sub

    ''' <summary>
    ''' Evaluates both formulas with List &amp; Label and shows the results in the preview labels.
    ''' Nothing happens unless the combo is LightGreen, since only then were variables loaded for a
    ''' found article.
    ''' </summary>
    Sub SetVorschau()
        Dim tmp As String
        If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
            Exit Sub
        End If
        ' FELDEINSTELLUNG RabType
        Try
            ' Paragraph marks in the result are turned into line breaks before display.
            lblArtikBundleRabType_Vorschau.Text = Replacestr(CStr(LL19.LL.EvaluateExpression(txtArtikBundleRabType.Text, False)), "¶", vbNewLine)
            lblArtikBundleRabType_Vorschau.Style.BackColor = Color.LightGreen
            tmp = lblArtikBundleRabType_Vorschau.Text.ToUpper
            ' The comparison is case-insensitive, so Abs, ABS and abs are all accepted; anything
            ' else, including an empty result, is marked pink.
            Select Case tmp
                Case "ABS"
                    lblArtikBundleRabType_Vorschau.Text &= " (absoluter Rabatt - Preis steht im Stücklistenartikel)"
                    lblArtikBundleRabType_Vorschau.Style.BackColor = Color.LightGreen
                Case "PRO"
                    lblArtikBundleRabType_Vorschau.Text &= " (Prozentualer Rabatt - Rabatt steht beim Preisrabatt)"
                    lblArtikBundleRabType_Vorschau.Style.BackColor = Color.LightGreen
                Case Else
                    lblArtikBundleRabType_Vorschau.Text &= " (falscher Wert - 'abs' oder 'pro' zugelassen!)"
                    lblArtikBundleRabType_Vorschau.Style.BackColor = Color.Pink
            End Select
        Catch ex As Exception
            lblArtikBundleRabType_Vorschau.Style.BackColor = Color.Pink
            lblArtikBundleRabType_Vorschau.Text = "Fehler in der Formel"
        End Try
        ' =============================================================================
        ' FELDEINSTELLUNG selektierbar
        Try
            lblArtikBundleSelektierbar_vorschau.Text = Replacestr(CStr(LL19.LL.EvaluateExpression(txtArtikBundleSelektierbar.Text, False)), "¶", vbNewLine)
            lblArtikBundleSelektierbar_vorschau.Style.BackColor = Color.LightGreen
            tmp = lblArtikBundleSelektierbar_vorschau.Text.ToUpper
            ' Only a result reading True, in any case, counts as selectable. Every other value
            ' that evaluates without error is shown as a normal bundle and stays green.
            If tmp = "TRUE" Then
                lblArtikBundleSelektierbar_vorschau.Text &= " (ist ein selektierbares Bundle)"
                lblArtikBundleSelektierbar_vorschau.Style.BackColor = Color.LightGreen
            Else
                lblArtikBundleSelektierbar_vorschau.Text &= " (ist ein normales Bundle)"
                lblArtikBundleSelektierbar_vorschau.Style.BackColor = Color.LightGreen
            End If
        Catch ex As Exception
            lblArtikBundleSelektierbar_vorschau.Text = "Fehler in der Formel"
            lblArtikBundleSelektierbar_vorschau.Style.BackColor = Color.Pink
        End Try
        ' =============================================================================

    End Sub

    ''' <summary>
    ''' Runs after Load has filled the combo. It warns when the article table is empty, then selects
    ''' the saved sample article, or the first entry when none is saved.
    ''' </summary>
    Private Sub FrmEinstSyncArtikBundle_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim x As Integer = 0
        Dim DemoArtNr As String = ""

        With BPArtikel
            If .IsRanged Then .CancelRange()
            BPArtikel.Indices("Nr").Select()
            BPArtikel.First()
            If BPArtikel.RecordCount = 0 Then
                Try
                    If BPArtikel.RecordCount = 0 Then
                        MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
                    End If
                Catch ex As Exception

                End Try
            End If
        End With

        DemoArtNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        If DemoArtNr = "" Then
            Try
                ' The Try covers an empty combo, where index 0 does not exist.
                ComboBPVorschauDemoArtikNr.SelectedIndex = 0
            Catch ex As Exception
            End Try
        Else
            ' The saved value may hold the full 'ArtNr - Suchbeg' entry, so only the part before '
            ' -' is kept. Example: 'A100 - Schraube' becomes A100 and selects the first item
            ' beginning with 'A100 -', so A1000 is not matched.
            If InStr(DemoArtNr, " -") > 0 Then
                DemoArtNr = Microsoft.VisualBasic.Left(DemoArtNr, InStr(DemoArtNr, " -") - 1)
                DemoArtNr = Trim(DemoArtNr)
            End If
            For x = 0 To ComboBPVorschauDemoArtikNr.Items.Count - 1
                If ComboBPVorschauDemoArtikNr.Items(x).ToString.StartsWith(DemoArtNr & " -") Then
                    ComboBPVorschauDemoArtikNr.SelectedIndex = x
                    Exit For
                End If
            Next
        End If
        ' This call only shows previews if the combo is already green; otherwise they appear once
        ' the timer-driven lookup has run.
        If ComboBPVorschauDemoArtikNr.Items.Count > 0 Then SetVorschau()
    End Sub

    ''' <summary>
    ''' Debounces typing: each change restarts a one-second timer, so the article lookup runs only
    ''' after the text has been still for one second.
    ''' </summary>
    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.TextChanged
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' The timer is stopped first so the lookup runs once per pause.
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub
    ''' <summary>
    ''' Looks up the sample article typed or chosen in the combo and, if found, loads its fields and
    ''' refreshes the previews. While syncing is switched off it does nothing and leaves the combo
    ''' colour as it was.
    ''' </summary>
    Sub ComboBPVorschauDemoNr_Textchange()
        Dim DemoArtikelNummer As String = ""

        Cursor.Current = Cursors.WaitCursor
        If Not chkNoSyncBundle.Checked Then

            DemoArtikelNummer = ComboBPVorschauDemoArtikNr.Text
            ' Takes the number before ' - ' and upper-cases it, so 'a100 - Schraube' becomes A100.
            If InStr(DemoArtikelNummer, " - ") > 0 Then
                DemoArtikelNummer = Microsoft.VisualBasic.Left(DemoArtikelNummer, InStr(DemoArtikelNummer, " - ") - 1).Trim
            End If
            DemoArtikelNummer = Trim(DemoArtikelNummer).ToUpper

            ' ===============================================================================================
            ' ===============================================================================================
            With BPArtikel
                If .IsRanged() Then .CancelRange()
                BPArtikel.First()
                BPArtikel.Indices("Nr").Select()
                ' SetKey puts the table into key-entry mode. The number is then written to the key
                ' field, and GotoKey seeks an exact match in the Nr index.
                BPArtikel.SetKey()
                BPARTIKEL_ARTNR.AsString = DemoArtikelNummer
                ' When no article matches, the combo turns pink, which blocks both the previews
                ' and the formula writes in FormClosing. The formula editors stay disabled until a
                ' valid number is found.
                If Not BPArtikel.GotoKey() Then

                    lblArtikBundleRabType_Vorschau.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
                    Protokoll.WriteErrorEntry("DemoArtikel: *" & DemoArtikelNummer & "* kann nicht gefunden werden.")
                    ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
                    lblArtikBundleRabType_Vorschau.Style.BackColor = Color.LightPink
                    cmdLL_FX_ArtikBundleRabType.Enabled = False
                    cmdLL_FX_ArtikBundleSelektierbar.Enabled = False
                    Exit Sub
                End If

                ' A found article turns the combo green, the condition SetVorschau and FormClosing
                ' check.
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
                cmdLL_FX_ArtikBundleRabType.Enabled = True
                cmdLL_FX_ArtikBundleSelektierbar.Enabled = True
                lblArtikBundleRabType_Vorschau.Style.BackColor = Color.LightGreen
                lblArtikBundleRabType_Vorschau.Text = ""
                lblArtikBundleSelektierbar_vorschau.Style.BackColor = Color.LightGreen
                lblArtikBundleSelektierbar_vorschau.Text = ""
                ' Called while the record pointer is on the found article and before SetVorschau
                ' evaluates the formulas; the ARTIKEL prefix matches the one used in the default
                ' discount-type formula.
                LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
            End With
            ' =============================================================================

            SetVorschau()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enables or disables all editing controls together with the sync switch. When syncing is
    ''' switched back on, the sample article is looked up at once, without the timer, so the green
    ''' state used by the preview and by FormClosing is current.
    ''' </summary>
    Private Sub ChkNoSyncBundle_CheckStateChanged(sender As Object, e As EventArgs) Handles chkNoSyncBundle.CheckStateChanged
        ComboBPVorschauDemoArtikNr.Enabled = Not chkNoSyncBundle.Checked
        txtArtikBundleKuerzel.Enabled = Not chkNoSyncBundle.Checked
        txtArtikBundleRabType.Enabled = Not chkNoSyncBundle.Checked
        txtArtikBundleSelektierbar.Enabled = Not chkNoSyncBundle.Checked

        cmdEnableKuerzel.Enabled = Not chkNoSyncBundle.Checked

        cmdLL_FX_ArtikBundleRabType.Enabled = Not chkNoSyncBundle.Checked
        cmdLL_FX_ArtikBundleSelektierbar.Enabled = Not chkNoSyncBundle.Checked
        Me.Refresh()
        If Not chkNoSyncBundle.Checked Then
            ComboBPVorschauDemoNr_Textchange()
        End If
    End Sub
End Class
