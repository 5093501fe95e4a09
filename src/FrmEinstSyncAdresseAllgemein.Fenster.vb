' Edits the address sync settings of the shop: one upload condition for addresses and one for
' contact persons, each kept as List & Label formula text in the Feldzuweisungen table, plus the
' other form fields stored as APPPARAMETER values. Load fills the preview combo with up to ten
' addresses, makes sure both Feldzuweisungen rows exist and shows their formulas. Shown then sets
' the upload mode radios from a hidden text box, restores the saved preview address and fills the
' selection-field combos. FormClosing writes the form fields first, then updates both formula rows
' and the bank account identifiers, each step in its own Try.
Imports combit.ListLabel19


Partial Public Class FrmEinstSyncAdresseAllgemein
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three independent Try blocks after saving the form fields, so a failed UPDATE for one
    ''' condition still lets the others be written and the form still closes.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseAllgemein_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' ---------------------- Adressfelder zuweisen  ----------------------------

        Dim UsedIdentifiers As String
        Dim Query As String
        Dim Adresse_Upload_Bedingung As String
        ' Despite its name this flag is True when any preview combo is marked invalid, and it then
        ' stops the used identifiers from being recalculated and saved.
        Dim ComboGewaehlt As Boolean = False

        ' Written before any check, so the form values are saved even when the preview data is
        ' invalid or a later SQL step fails.
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)

        ' LightPink is the only invalid marker checked here; any one of the three preview combos
        ' showing it counts as invalid.
        If ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink _
        Or ComboBPVorschauDemoAnsNr.BackColor = Color.LightPink _
        Or ComboBPVorschauDemoAspNr.BackColor = Color.LightPink _
        Then
            ComboGewaehlt = True
            ' Zwingend erforderliche Daten fehlen
            Meldung = "Sie haben keine gültigen Adressdaten rechts oben ausgewählt - daher kann nicht geprüft werden, ob die Formeln plausibel sind. Die Werte wurden gespeichert. Es wird empfohlen das Formular erneut aufzurufen und gültige Werte einzutragen!"
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung, "ACHTUNG !!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' Doubles single quotes so the formula fits inside an SQL string literal, e.g. Name = 'X'
        ' becomes Name = ''X''.
        Adresse_Upload_Bedingung = Replacestr(txtAdresse_Upload_Bedingung.Text, "'", "''")

        Try
            If Not ComboGewaehlt Then
                ' The identifier list is taken from the raw text box text, not the escaped copy,
                ' and is escaped on its own in the next statement.
                UsedIdentifiers = LL_Get_UsedIdentifierslist(txtAdresse_Upload_Bedingung.Text)
                Query = "Update Feldzuweisungen set " _
              & "Feldzuweisung='" & Adresse_Upload_Bedingung & "', " _
              & "UsedIdentifiers='" & Replacestr(UsedIdentifiers, "'", "''") & "' " _
              & "where Feldzuweisungen.feldname='adresse_upload_bedingung';"
            Else
                ' With invalid preview data only the formula text changes, and the UsedIdentifiers
                ' column keeps whatever it held before.
                Query = "Update Feldzuweisungen set " _
              & "Feldzuweisung='" & Adresse_Upload_Bedingung & "' " _
              & "where Feldzuweisungen.feldname='adresse_upload_bedingung';"
            End If
            ' This UPDATE only changes an existing row. The Load handler makes sure both the
            ' address row and the contact person row exist.
            FBExecuteSQLNonQuery(Query, Nothing, "")

        Catch ex As Exception

            ' Failures are only logged, so the user gets no message and the contact person block
            ' below still runs.
            Protokoll.WriteErrorEntry("AdresseAllgemein Close Adresse (Adresse_Upload_Bedingung):" & ex.Message)

        End Try

        ' Nun die Ansprechpartnerfelder zuweisen

        Dim Ansprechpartner_Upload_Bedingung As String

        ' Same escaping, and the same choice between two UPDATE forms, as for the address
        ' condition above.
        Ansprechpartner_Upload_Bedingung = Replacestr(txtAnsprechpartner_Upload_Bedingung.Text, "'", "''")
        Try
            If Not ComboGewaehlt Then
                UsedIdentifiers = LL_Get_UsedIdentifierslist(txtAnsprechpartner_Upload_Bedingung.Text)
                Query = "Update Feldzuweisungen set " _
              & "Feldzuweisung='" & Ansprechpartner_Upload_Bedingung & "', " _
              & "UsedIdentifiers='" & Replacestr(UsedIdentifiers, "'", "''") & "' " _
              & "where Feldzuweisungen.feldname='ansprechpartner_upload_bedingung';"
            Else
                Query = "Update Feldzuweisungen set " _
              & "Feldzuweisung='" & Ansprechpartner_Upload_Bedingung & "' " _
              & "where Feldzuweisungen.feldname='ansprechpartner_upload_bedingung';"
            End If
            FBExecuteSQLNonQuery(Query, Nothing, "")
        Catch ex As Exception
            Protokoll.WriteErrorEntry("AdresseAllgemein Close Ansprechpartner (Ansprechpartner_Upload_Bedingung):" & ex.Message)
        End Try

        ' Bkto-Nr hier aus Feldzuweisungen sichern (muss zum Formular-Close direkt gesichert werden, da andere Module hier Appparameter "BKTONRFELDZUWEISUNG"  benötigen)
        Try
            ' Only the identifier list is stored as a program parameter here, and only when the
            ' preview data is valid; with invalid data the old parameter value stays.
            If Not ComboGewaehlt Then
                UsedIdentifiers = LL_Get_UsedIdentifierslist(txtBKtoNrFeldzuweisung.Text)
                FBSetProgrammParameter("BKTONRFELDZUWEISUNG_USEDIDENTIFIER", FBProgramParameterType.STRING, UsedIdentifiers, "APPPARAMETER", Nothing)
            End If
        Catch ex As Exception
            Protokoll.WriteErrorEntry("AdresseAllgemein Close Ansprechpartner (BKTONRFELDZUWEISUNG_USEDIDENTIFIER):" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the preview address list and makes sure both upload condition rows exist before the
    ''' user can edit them or FormClosing updates them.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseAllgemein_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim AdresseUploadBedingungText As String
        Dim AnsprechpartnerUploadBedingungText As String
        Dim Query As String

        ' Clears the current demo numbers so nothing from an earlier opening of the form is
        ' carried over.
        AktuelleDemoAdrNr = ""
        AktuelleDemoAnsNr = ""
        AktuelleDemoAspNr = ""

        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)

        Protokoll.WriteEntry("Modul: Einstellungen->Adresse Allgemein wurde aufgerufen", 999)

        ComboBPVorschauDemoAdrNr.Items.Clear()

        ' Wir sind im Syncmode !
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        ' Cancelling the range first lets First and Next walk the whole address table rather than
        ' a filtered part of it.
        BPAdressen.First()

        Dim i As Integer
        Dim Anzeigezeile As String

        ' i starts at 0 by default, so at most ten entries are added, each shown as "AdrNr -
        ' Suchbeg".
        While Not BPAdressen.Eof And i < 10
            Anzeigezeile = StringNOTDBNull(BPAdressen_AdrNr.Text, "") & " - " & StringNOTDBNull(BPAdressen_Suchbeg.Text, "")
            ComboBPVorschauDemoAdrNr.Items.Add(Anzeigezeile)
            i += 1
            BPAdressen.Next()
        End While


        Try
            ' Picks the first entry only when nothing is typed and the list has entries; any
            ' exception is ignored and the combo stays empty.
            If ComboBPVorschauDemoAdrNr.Text = "" And ComboBPVorschauDemoAdrNr.Items.Count > 0 Then
                ComboBPVorschauDemoAdrNr.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try

        Query = "Select Feldzuweisung from Feldzuweisungen where Feldname='adresse_upload_bedingung';"
        ' The sentinel default tells a missing row apart from an empty formula, which is a valid
        ' stored value.
        AdresseUploadBedingungText = FBGetOneStringValue(Query, "FEHLERFEHLERFEHLER", Nothing)
        If AdresseUploadBedingungText = "FEHLERFEHLERFEHLER" Then
            Query = "Insert into Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,"
            Query += " Zieltabelle,Feldzuweisung,VORGABE,"
            Query += " Vorgabebez,Feldnoupdate,HTML,"
            Query += " HTML_SCHRIFTART, Pflicht,UpOrDown,"
            Query += "  inaktiv,Feldlaenge,Gesperrt, "
            Query += " Protokollstufe,History,Invisible) values "
            Query += "('adresse_upload_bedingung','BOOLEAN','Adresse in den Shop synchronisieren?',"
            Query += " 'allgemein','True','True',"
            Query += " 'True bedeutet alle übertragen','FALSE','FALSE',"
            Query += " 'FALSE','FALSE','UP',"
            Query += " 'FALSE',1,'FALSE',"
            Query += " 0,'FALSE',0);"
            FBExecuteSQLNonQuery(Query, Nothing, "")
            ' Matches the Feldzuweisung value just inserted, so the text box shows True, meaning
            ' all addresses are transferred, without reading the row again.
            AdresseUploadBedingungText = "True"
        End If
        txtAdresse_Upload_Bedingung.Text = AdresseUploadBedingungText


        Query = "Select Feldzuweisung from Feldzuweisungen where Feldname='ansprechpartner_upload_bedingung';"
        AnsprechpartnerUploadBedingungText = FBGetOneStringValue(Query, "FEHLERFEHLERFEHLER", Nothing)

        ' Same insert-if-missing rule as for the address row, with only the field name and
        ' description changed.
        If AnsprechpartnerUploadBedingungText = "FEHLERFEHLERFEHLER" Then
            ' leider habe ich im Master einen Bug entdeckt (Felverlust), 
            ' daher muss hier dringend ein insert gemacht werden
            Query = "Insert into Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,"
            Query += " Zieltabelle,Feldzuweisung,VORGABE,"
            Query += " Vorgabebez,Feldnoupdate,HTML,"
            Query += " HTML_SCHRIFTART, Pflicht,UpOrDown,"
            Query += "  inaktiv,Feldlaenge,Gesperrt, "
            Query += " Protokollstufe,History,Invisible) values "
            Query += "('ansprechpartner_upload_bedingung','BOOLEAN','Ansprechpartner in den Shop synchronisieren?',"
            Query += " 'allgemein','True','True',"
            Query += " 'True bedeutet alle übertragen','FALSE','FALSE',"
            Query += " 'FALSE','FALSE','UP',"
            Query += " 'FALSE',1,'FALSE',"
            Query += " 0,'FALSE',0);"
            FBExecuteSQLNonQuery(Query, Nothing, "")
            AnsprechpartnerUploadBedingungText = "True"
        End If


        txtAnsprechpartner_Upload_Bedingung.Text = AnsprechpartnerUploadBedingungText

        ' ---------------------------- Ansprechpartner -------------------------------

        txtAdrDummyNrOhneKK.Enabled = chkADROhneKKUseStdAdrNr.Checked
        ' Called after the check box state has been copied to the dummy number field's Enabled
        ' property.
        Get_OhneKK_StdAdresse()

        ' Outside the IDE these helper text boxes are shrunk to zero size rather than removed, so
        ' they keep their values for the code that reads them.
        If Not IsIde() Then
            txtBPAnspSelFeld_LI.Size = New System.Drawing.Size(0, 0)
            txtBPAnspSelFeld_RE.Size = New System.Drawing.Size(0, 0)
            txtBPAdrSelFeld.Size = New System.Drawing.Size(0, 0)
        End If

        ' The version is compared as an integer, e.g. 5100 unchecks and locks chkAspWandern, while
        ' 5200 or higher enables it and shows the wider label text.
        If SWVersionInteger < 5200 Then
            chkNoSyncShippingAddress.Text = "niemals Lieferadressen in die Adress-Stammdaten von büro+ übernehmen"
            chkAspWandern.Checked = False
            chkAspWandern.Enabled = False ' wegen Lieferadresse nach Adresse schieben hier deaktivieren.
        Else
            chkAspWandern.Enabled = True
            chkNoSyncShippingAddress.Text = "niemals alle weiteren Adresse des Kunden in die Adress-Stammdaten von büro+ übernehmen"
        End If

        CheckDublettenChecked()

        If IsIde() Then cmdHide.Visible = True

    End Sub

    ''' <summary>
    ''' Runs after Load, so the text boxes filled there (the upload mode, the preview address and
    ''' the selection fields) already hold their stored values.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseAllgemein_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Statt Activated oder Load...
        ' Funktioniert so wie in VB6

        Dim Buttontext As String
        Dim BPVorschauDemoAdrNr As String


        Buttontext = txtAdrUploadVorgabe.Text
        ' Any value other than the three known ones, including an empty text, leaves all three
        ' radios as they are.
        Select Case Buttontext
            Case "NEVER"
                radAdrUploadNever.Checked = True
                radAdrUploadOnce.Checked = False
                radAdrUploadAlways.Checked = False
            Case "ALWAYS"
                radAdrUploadNever.Checked = False
                radAdrUploadOnce.Checked = False
                radAdrUploadAlways.Checked = True
            Case "ONCE"
                radAdrUploadNever.Checked = False
                radAdrUploadOnce.Checked = True
                radAdrUploadAlways.Checked = False
        End Select

        If Not IsIde() Then
            txtAdrUploadVorgabe.Size = New System.Drawing.Size(0, 0)
        End If

        ' ----------- Einstellungen "Vorschau Beispielsatz" ---------------

        ' Wir sind im Syncmode !
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()

        ' The hint appears only when the address table is empty after the range has been
        ' cancelled.
        If BPAdressen.RecordCount = 0 Then
            Try
                If BPAdressen.RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ eine Adresse an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception

            End Try
        End If

        ' A saved preview address replaces the first entry that Load selected, and a blank or null
        ' parameter leaves that selection unchanged.
        BPVorschauDemoAdrNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        If BPVorschauDemoAdrNr <> "" Then
            ComboBPVorschauDemoAdrNr.Text = BPVorschauDemoAdrNr

        End If

        ' Without any address there is nothing to evaluate the formula against, so the formula
        ' editor button is disabled.
        If ComboBPVorschauDemoAdrNr.Items.Count <= 0 Then
            cmdLL_FX_Adresse.Enabled = False
        End If

        ' -------------- Selektionsfelder f.d. Vorschau zum Ansprechpartner eintragen 

        Dim Anzeigezeile As String

        ComboBPAnspSelFeld_LI.Items.Clear()
        ComboBPAnspSelFeld_RE.Items.Clear()

        ' Only DOUBLE or FLOAT fields are offered, and the same text, e.g. "SEL3 - Info - DOUBLE",
        ' goes into both the left and the right combo.
        For Each Eintrag As DictionaryEntry In BPSelFeldAnsprechpartner   'Konstante
            BPSelFeld = CType(Eintrag.Value, BPSelFeldStruct)
            If BPSelFeld.Fieldtype.ToUpper = "DOUBLE" Or BPSelFeld.Fieldtype.ToUpper = "FLOAT" Then
                ' hier nur doubles aufnehmen
                Anzeigezeile = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString()
                ComboBPAnspSelFeld_RE.Items.Add(Anzeigezeile)
                ComboBPAnspSelFeld_LI.Items.Add(Anzeigezeile)
            End If
        Next Eintrag

        ' -------------- Selektionsfelder f.d. Vorschau zur Adresse eintragen 
        ComboBPAdrSelFeld.Items.Clear()

        ' The same 5200 threshold as in Load decides whether the address selection field is usable
        ' at all.
        If SWVersionInteger >= 5200 Then
            ' Nur für SW Version 5.2 an aufwärts...
            lblBPAdrSelFeld.Enabled = True
            txtBPAdrSelFeld.Enabled = True
            ComboBPAdrSelFeld.Enabled = True
            ' Only field types containing BLOB are listed, compared in upper case.
            For Each Eintrag As DictionaryEntry In BPSelFeldAnschriften   'Konstante
                BPSelFeld = CType(Eintrag.Value, BPSelFeldStruct)
                If BPSelFeld.Fieldtype.ToUpper.Contains("BLOB") Then
                    ' hier nur Blobs aufnehmen
                    Anzeigezeile = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString()
                    ComboBPAdrSelFeld.Items.Add(Anzeigezeile)
                End If
            Next Eintrag
        Else
            lblBPAdrSelFeld.Enabled = False
            txtBPAdrSelFeld.Enabled = False
            ComboBPAdrSelFeld.Enabled = False
            ' The explanation is added as a list item so the disabled combo shows why it is empty,
            ' and the text box is cleared.
            ComboBPAdrSelFeld.Items.Add("Wird erst ab Shopware 5.2 benötigt")
            txtBPAdrSelFeld.Text = ""
        End If

        ' Falls back to the address number field whenever the bank account assignment is blank or
        ' only spaces.
        If txtBKtoNrFeldzuweisung.Text.Trim = "" Then txtBKtoNrFeldzuweisung.Text = "ADRESSEN.AdrNr"

        ' Returning here skips the combo filling and the preview refresh below, because they need
        ' at least one contact person selection field.
        If ComboBPAnspSelFeld_LI.Items.Count = 0 Then
            MessageBox.Show("Kein Selektionsfeld bei den Ansprechpartnern gefunden - das muss im büro+ angelegt sein!")
            Return
        End If

        ' --------------------- Der auch ansonsten aufgerufene Block -----------------------------------

        Comboseleintragen()
        CheckDublettenChecked()
        ComboBPVorschauDemoASP_Textchange()
    End Sub

    ''' <summary>
    ''' The three click handlers keep the hidden text box and the radios consistent, the reverse of
    ''' the mapping in Shown.
    ''' </summary>
    Private Sub RadAdrUploadNever_click(sender As Object, e As EventArgs) Handles radAdrUploadNever.Click
        txtAdrUploadVorgabe.Text = "NEVER"
        radAdrUploadNever.Checked = True
        radAdrUploadOnce.Checked = False
        radAdrUploadAlways.Checked = False
    End Sub

    Private Sub RadAdrUploadOnce_Click(sender As Object, e As EventArgs) Handles radAdrUploadOnce.Click
        txtAdrUploadVorgabe.Text = "ONCE"
        radAdrUploadNever.Checked = False
        radAdrUploadOnce.Checked = True
        radAdrUploadAlways.Checked = False
    End Sub

    Private Sub RadAdrUploadAlways_Click(sender As Object, e As EventArgs) Handles radAdrUploadAlways.Click
        txtAdrUploadVorgabe.Text = "ALWAYS"
        radAdrUploadNever.Checked = False
        radAdrUploadOnce.Checked = False
        radAdrUploadAlways.Checked = True
    End Sub

    ''' <summary>
    ''' Updates the bank account preview at once, then restarts the one-second timer so that quick
    ''' successive changes end in only one timed refresh, after the last change.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAdrNr.SelectedIndexChanged
        SetVorschauBktoNr()
        Timer_VorschauDemoAdrNr.Stop()
        Timer_VorschauDemoAdrNr.Interval = 1000
        Timer_VorschauDemoAdrNr.Start()
    End Sub


    ''' <summary>
    ''' Typing only restarts the timer and, unlike a selection change, does not refresh the bank
    ''' account preview.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAdrNr.TextChanged
        Timer_VorschauDemoAdrNr.Stop()
        Timer_VorschauDemoAdrNr.Interval = 1000
        Timer_VorschauDemoAdrNr.Start()
    End Sub

    Private Sub CmdLL_FX_Adresse_Click(sender As Object, e As EventArgs) Handles cmdLL_FX_Adresse.Click

        ' The expression editor's field type is passed as a raw value cast to LlFieldType.
        Dim exConstant As LlFieldType = CType(33554432, LlFieldType)
        Dim szExpression As String
        Dim szExpTitle As String

        LL.Core.LlSetOption(CType(8, combit.ListLabel19.LlOption), 0)
        LL.Core.LlSetOption(CType(9, combit.ListLabel19.LlOption), 0)

        ' Variablen Liste- ADRESSEN_Adresse_Upload_Bedingung schreiben ...
        szExpression = txtAdresse_Upload_Bedingung.Text
        szExpTitle = "Adresse übernehmen?"
        ' Clears the List & Label field list before the editor is opened.
        LL.Fields.Clear()

        Try

            ' The text box gets szExpression only after the dialog returns; if the call throws,
            ' the exception is swallowed and the text box and both previews stay unchanged.
            LL.Core.LlDlgEditLine(Handle, szExpression, exConstant, szExpTitle, False)
            txtAdresse_Upload_Bedingung.Text = szExpression

            ' Both previews are refreshed right away, so the edited formula is evaluated without
            ' waiting for the timer.
            SetVorschauAdresse()
            SetVorschauBktoNr()
        Catch ex As Exception
        End Try

    End Sub

End Class
