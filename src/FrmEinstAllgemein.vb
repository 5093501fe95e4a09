' Hosts a settings window that shows one embedded page at a time in its own MDI area, chosen from
' a navigator with three trees (database access, synchronisation, maintenance). Every tree click
' goes through KnotenMausKlick, which maps a node's Tag, or its Text when the Tag is blank, to a
' form type name and hands it to Open_MDIForm_by_Name. That method closes the page held in the
' shared Einstform variable and creates the new one, falling back to a case-insensitive search of
' the assembly's form types when the first attempt throws. A password unlock kept in
' SQLFreischaltung colours a panel on two of the SQL maintenance pages. Closing the window closes
' the embedded page and hands control back to the main form.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO
Imports System.Reflection
Public Class FrmEinstAllgemein
    ''' <summary>
    ''' Unlock state for the SQL maintenance pages, set only by a successful password dialog in
    ''' PBoxCS_DoubleClick and cleared again on every Load, so it lasts only while this window stays
    ''' open.
    ''' </summary>
    Private SQLFreischaltung As Boolean = False
    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        ' Only clears the parameter table and closes; the rest of the cleanup, including a second
        ' Clear, runs in FormClosing, which also fires when the window is closed any other way.
        FBHashProgrammParameter.Clear()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Undoes what opening settings did to the main form, in this order: close the embedded page,
    ''' reload the main background, clear the parameters, log the exit, then show the main form
    ''' again with its clock timer, menu and status bar restored.
    ''' </summary>
    Private Sub FrmEinstAllgemein_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Einstform is shared state outside this class; an error from closing the embedded
            ' page or reloading the background is swallowed so that the main form is still made
            ' visible.
            If Not IsNothing(Einstform) Then Einstform.Close()
        Catch ex As Exception
        End Try
        Try
            FrmHauptForm.Hintergrundbild_laden()
        Catch ex As Exception
        End Try
        FBHashProgrammParameter.Clear()
        Protokoll.WriteEntry("Einstellungen wurden beendet", 999)
        FrmHauptForm.Visible = True
        FrmHauptForm.Timer_Uhrzeit.Enabled = True
        FrmHauptForm.MenueDarstellung(True)
        FrmHauptForm.Statusbar_Eintragen()
    End Sub

    Private Sub FrmEinst_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Clears any page reference left from an earlier session, so the "already open" check in
        ' Open_MDIForm_by_Name cannot skip the first page opened here.
        Einstform = Nothing
        ' The demo label's visibility follows the licence's demo flag.
        LblDemo.Visible = SCSWFlexLizenz.IST_DEMOVERSION
        ' One handler serves all three trees; it tells pages apart by node Tag or Text, so the
        ' tree a node sits in makes no difference.
        AddHandler TVDatenbankzugriff2.NodeMouseClick, AddressOf KnotenMausKlick
        AddHandler TVSync2.NodeMouseClick, AddressOf KnotenMausKlick
        AddHandler TVWartung.NodeMouseClick, AddressOf KnotenMausKlick
        ' Starts with the first navigator group expanded, which goes with the database page opened
        ' below.
        Me.Navigator.Groups(0).Expanded = True

        ' Each time the window loads, the SQL unlock starts off again, even if it was granted in
        ' an earlier session.
        Me.SQLFreischaltung = False
        ' Mono lays the window out only after Load: without this the page opened below fills an MDI
        ' area of no size and scrolls its first field into view, which shifts it to the left.
        Me.PerformLayout()

        ' Default page; it belongs to the database access group expanded above.
        Call Open_MDIForm_by_Name("FrmEinstAllgMySQL")

    End Sub
    ''' <summary>
    ''' Opens the form type named by Formularname as the single embedded page. A non-empty
    ''' EinstFormularname skips the same-name check, so the page is closed and rebuilt even if it is
    ''' already shown. On failure the user gets a message and an error log entry, and Einstform may
    ''' still point to the closed page.
    ''' </summary>
    Public Sub Open_MDIForm_by_Name(ByVal Formularname As String, Optional ByVal EinstFormularname As String = "")
        Dim tArray As Type()
        ' The type list is read up front but used only in the fallback path after the first
        ' creation attempt throws.
        tArray = Assembly.GetExecutingAssembly.GetTypes()

        ' With no override, asking for the page already shown does nothing, compared without
        ' regard to case: "frmeinstallgmysql" returns early while FrmEinstAllgMySQL is open.
        If Not IsNothing(Einstform) And EinstFormularname = "" Then
            If Einstform.Name.ToUpper = Formularname.ToUpper Then Exit Sub
        End If
        Try
            ' Only one embedded page exists at a time; the old one is closed before the new one is
            ' built.
            If Not IsNothing(Einstform) Then Einstform.Close()
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.WaitCursor
        Try
            ' The page is made an MDI child of this window, borderless, filling the client area,
            ' and scrollable when the window is smaller than its layout.
            Einstform = ObjectFinder.CreateForm(Formularname)
            Einstform.MdiParent = Me
            Einstform.Dock = DockStyle.Fill
            Einstform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Einstform.AutoScroll = True
            Einstform.Show()
        Catch ex As Exception
            ' Fallback: look for a type that derives directly from Form and whose name matches
            ' without regard to case, then retry with that exact spelling. For example, a request
            ' for "frmeinstsyncvorgang" is retried as FrmEinstSyncVorgang.
            For Each tType As Type In tArray
                ' BaseType is compared by its full name, so only direct subclasses of Form are
                ' found here; a page that derives from another form class is not.
                If UCase(tType.BaseType.ToString) = "SYSTEM.WINDOWS.FORMS.FORM" Then
                    If tType.Name.ToUpper = Formularname.ToUpper Then
                        Formularname = tType.Name
                        Try
                            Einstform = ObjectFinder.CreateForm(Formularname)
                            Einstform.MdiParent = Me
                            Einstform.Dock = DockStyle.Fill
                            Einstform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                            Einstform.AutoScroll = True
                            Einstform.Show()
                            Cursor.Current = Cursors.Default
                            ' Success in the fallback leaves the method here, so the error message
                            ' below appears only when no type matched or every retry threw.
                            Exit Sub
                        Catch
                        End Try
                    End If
                End If
            Next tType
            Cursor.Current = Cursors.Default
            ' The message carries the exception from the first attempt; exceptions from the
            ' fallback retries are discarded.
            mdlAllgemein.Meldung = "Das eingebettete MDI Formular: " + Formularname + " konnte nicht geöffnet werden - stimmt die Schreibweise?" & vbNewLine &
                ex.Message

            Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
            MessageBox.Show(mdlAllgemein.Meldung)
        End Try
        ' Reached after normal success or after the error message has been shown; either way the
        ' wait cursor is turned off.
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Shared NodeMouseClick handler for the three trees. It runs on every click, including on a
    ''' node that is already selected, so clicking that node again reopens nothing, because
    ''' Open_MDIForm_by_Name returns early for the page already shown.
    ''' </summary>
    Private Sub KnotenMausKlick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Dim Formularname As String
        ' A node whose Tag is blank after trimming is identified by its visible Text; group nodes
        ' such as "Artikel" are matched that way below.
        If StringNOTDBNull(e.Node.Tag, "").Trim <> "" Then
            Formularname = e.Node.Tag.ToString
        Else
            Formularname = e.Node.Text
        End If
        ' The version warning appears for every node except the database and FTP nodes, so the
        ' user can still reach the pages the message points to for fixing the version.
        If Formularname.ToUpper <> "SHOPWARE MYSQL" And Formularname.ToUpper <> "FTP SERVER" Then
            ' 4000 is the value the message treats as a version that could not be read; the check
            ' only warns and does not stop the page from opening.
            If SWVersionInteger = 4000 Then
                MessageBox.Show("ACHTUNG - die Shopware Version konnte nicht eingelesen werden - die Einstellungen hier können nicht komplett geprüft werden! Laden Sie die PHP Dateien in den FTP Einstellungen neu hoch.", "Shopwareversion = ??", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)
            End If
        End If
        'Datenbankzugriff
        Select Case Formularname
            ' Case labels are exact strings, some in upper case and some mixed; a new node's Tag
            ' or Text must match its label character for character.
            Case "SHOPWARE MySQL"
                Call Open_MDIForm_by_Name("FrmEinstAllgMySQL")
            Case "AUTOMATIK"
                Call Open_MDIForm_by_Name("FrmEinstAllgAutomatik")
            Case "eMail"
                Call Open_MDIForm_by_Name("FrmEinstAllgMail")
            Case "FTP Server"
                Call Open_MDIForm_by_Name("FrmEinstAllgFTP")
            Case "MICROTECH"
                Call Open_MDIForm_by_Name("FrmEinstAllgBPFelder")

            Case "Adresse"
                ' Group nodes open no page; a click toggles whether their children are shown.
                If e.Node.IsExpanded Then
                    e.Node.Collapse()
                Else
                    e.Node.Expand()
                End If
            Case "ADRESSE_ALLGEMEIN"
                ' When the licence has this module, pages that depend on the internal field list
                ' open only if BPFelder_Plausibelprüfung returns an empty string; otherwise its
                ' text is shown and the current page stays in place.
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                ' Reached when the module is off or the field list check passed.
                Call Open_MDIForm_by_Name("FrmEinstSyncAdresseAllgemein")
            Case "ADRESSE_DOWNLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncAdresseDownload")
            Case "ADRESSE_INDIVPREISE"
                ' Opens without the field list check, as do the other cases here that have no
                ' licence guard.
                Call Open_MDIForm_by_Name("FrmEinstSyncAdresseIndivPreise")
            Case "ADRESSE_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncAdresseUpload")
            Case "Artikel"
                If e.Node.IsExpanded Then
                    e.Node.Collapse()
                Else
                    e.Node.Expand()
                End If

            Case "ARTIKEL_ALLGEMEIN"
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikAllgemein")
            Case "BUNDLE_UPLOAD"
                ' Same field list gate as the address pages; the gate is repeated in each case
                ' that needs it rather than shared.
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikBundle")
            Case "CROSS-UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikCross")
            Case "DOKUMENTE_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikDokumente")
            Case "EIGENSCHAFTEN_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikEigenschaften")
            Case "ARTIKEL_FT"
                ' Opens without the field list check.
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikFreieTabellen")
            Case "ARTIKLINKS_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikLinks")
            Case "PREISE_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikPreise")
            Case "ARTIKEL_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikUpload")
            Case "ARTIKEL_UPLOADTRANSLATE"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikUploadTranslate")
            Case "Wasserzeichen"
                ' Matched by mixed-case Text or Tag, not by an upper-case key.
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikWasserzeichen")
            Case "ZUBEHOER_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikZubehoer")

                'Hersteller
            Case "Hersteller"
                If e.Node.IsExpanded Then
                    e.Node.Collapse()
                Else
                    e.Node.Expand()
                End If
            Case "HERSTELLER_ALLGEMEIN"
                Call Open_MDIForm_by_Name("FrmEinstSyncHerstellerAllgemein")
            Case "HERSTELLER_UPLOAD"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncHerstellerUpload")
            Case "HERSTELLER_UPLOADTRANSLATE"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncHerstellerUploadTranslate")

            Case "Kategorien"
                If e.Node.IsExpanded Then
                    e.Node.Collapse()
                Else
                    e.Node.Expand()
                End If
            Case "ARTKAT_ALLGEMEIN"
                ' Category pages without the field list check.
                Call Open_MDIForm_by_Name("FrmEinstSyncKategorieAllgemein")
            Case "KATEGORIE_SUBSHOP"
                Call Open_MDIForm_by_Name("FrmEinstSyncKategorieSubShop")
            Case "KATEGORIE_UPLOAD"
                ' Same field list gate as above.
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncKategorieUpload")
            Case "KATEGORIE_UPLOADTRANSLATE"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncKategorieUploadTranslate")
            Case "Vorgang"
                If e.Node.IsExpanded Then
                    e.Node.Collapse()
                Else
                    e.Node.Expand()
                End If
            Case "VORGANG_VORGANG" 'Download von Bestellungen == Vorgang und Vorgangposition
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncVorgang")
            Case "VORGANG_ALLGEMEIN"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncVorgangAllgemein")
            Case "VORGANG_BEDINGUNG"
                ' The condition, order status, special article number and shipping pages below
                ' open without the field list check.
                Call Open_MDIForm_by_Name("FrmEinstSyncVorgangBedingung")
            Case "VORGANG_BESTELLSTATUS"
                Call Open_MDIForm_by_Name("FrmEinstSyncVorgangBestellungStatus")
            Case "VORGANG_VORGANGPOSITION"
                If SCSWFlexLizenz.ModulGeschwindigkeit Then
                    Meldung = BPFelder_Plausibelprüfung()
                    If Meldung <> "" Then
                        MessageBox.Show("Die interne Feldliste der Büro+ Felder ist unvollständig - das Formular kann nicht geöffnet werden." & vbNewLine &
                                      "Konfiguration --> Einstellungen --> Datenbankzugriff --> Büro+ Felder" & vbNewLine & Meldung)
                        Exit Sub
                    End If
                End If
                Call Open_MDIForm_by_Name("FrmEinstSyncVorgangposition")
            Case "VORGANG_SONDERARTNR"
                Call Open_MDIForm_by_Name("FrmEinstSyncVorgangSonderArtNr")
            Case "VORGANG_VERSAND"
                Call Open_MDIForm_by_Name("FrmEinstSyncVorgangVersand")

            Case "REORG_ALLGEMEIN"
                ' Maintenance pages; none of them is gated by the licence or the field list check.
                Call Open_MDIForm_by_Name("FrmEinstReorgAllgemein")
            Case "REORG_ARTIKEL"
                Call Open_MDIForm_by_Name("FrmEinstReorgArtikel")
            Case "REORG_DIAGNOSE"
                Call Open_MDIForm_by_Name("FrmEinstReorgDiag")
            Case "REORG_ZEITEN"
                Call Open_MDIForm_by_Name("FrmEinstReorgZeiten")
            Case "REORG_MYSQL"
                Call Open_MDIForm_by_Name("FrmEinstReorgMySql")
                ' After the call, Einstform holds the page that is shown. TryCast gives Nothing if
                ' opening failed and a different form is still held, so the panel is coloured only
                ' on the real SQL page. Because the same-page check returns early, clicking this
                ' node again after unlocking recolours the panel that is already open.
                Dim frmReorgMySql As FrmEinstReorgMySql = TryCast(Einstform, FrmEinstReorgMySql)
                If Not IsNothing(frmReorgMySql) Then
                    ' Green means the password unlock was granted in this session, pink means it
                    ' was not.
                    If Me.SQLFreischaltung Then frmReorgMySql.PanelSQLFreischaltung.BackColor = Color.LightGreen Else frmReorgMySql.PanelSQLFreischaltung.BackColor = Color.LightPink
                End If
            Case "REORG_FBSQL"
                Call Open_MDIForm_by_Name("FrmEinstReorgFBSql")
                ' Same unlock colouring as the MySQL page, for the other SQL maintenance page.
                Dim frmReorgFBSql As FrmEinstReorgFBSql = TryCast(Einstform, FrmEinstReorgFBSql)
                If Not IsNothing(frmReorgFBSql) Then
                    If Me.SQLFreischaltung Then frmReorgFBSql.PanelSQLFreischaltung.BackColor = Color.LightGreen Else frmReorgFBSql.PanelSQLFreischaltung.BackColor = Color.LightPink
                End If
            Case "REORG_FTPQUEUE"
                Call Open_MDIForm_by_Name("FrmEinstReorgFTPBPQueue")
            Case "REORG_POSKORREKTUR"
                Call Open_MDIForm_by_Name("FrmEinstReorgPosKorrektur")
            Case "REORG_BESTELLSTATUS"
                Call Open_MDIForm_by_Name("FrmEinstReorgBestellstatus")
            Case "REORG_BEZAHLSTATUS"
                Call Open_MDIForm_by_Name("FrmEinstReorgBezahlstatus")
            Case "REORG_VERSANDSTATUS"
                Call Open_MDIForm_by_Name("FrmEinstReorgVersandstatus")
            Case "REORG_ORDERKORREKTUR"
                Call Open_MDIForm_by_Name("FrmEinstReorgOrderKorrektur")
            Case "REORG_WARTUNG"
                Call Open_MDIForm_by_Name("FrmEinstReorgWartung")
            Case "REORG_LEEREN"
                Call Open_MDIForm_by_Name("FrmEinstReorgLeeren")
            Case "REORG_BPSPEEDTEST"
                Call Open_MDIForm_by_Name("FrmEinstReorgBPSpeedtest")
            Case "REORG_BPTABELLEN"
                Call Open_MDIForm_by_Name("FrmEinstReorgBPTabellen")
            Case "REORG_MYSQLSPEEDTEST"
                Call Open_MDIForm_by_Name("FrmEinstReorgMySQLSpeedtest")
            Case "REORG_SONDERARTNRKORREKTUR"
                Call Open_MDIForm_by_Name("FrmEinstReorgSonderArtNrKorrektur")
            Case "REORG_APITEST"
                ' The API test page is reachable only through a node that Shown removes outside
                ' the IDE.
                Call Open_MDIForm_by_Name("FrmShopware5Rest_ApiTest")
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking this picture asks for the password; an OK result unlocks the SQL pages until
    ''' the window is next loaded. A cancel leaves the current state as it is and never locks again.
    ''' </summary>
    Private Sub PBoxCS_DoubleClick(sender As Object, e As EventArgs) Handles PBoxCS.DoubleClick
        ' The dialog's default instance is prepared before it is shown, because its label text is
        ' set from here.
        FrmPasswordInputBox.lblKennwortVorgabe.Text = "****"
        If FrmPasswordInputBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.SQLFreischaltung = True
        End If
        Try
            ' Disposing the default instance means the next double-click works with a freshly
            ' created dialog; any error while disposing is ignored.
            FrmPasswordInputBox.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Trims the trees once the window is visible. Nodes.Find searches all levels by node Name, and
    ''' only the first match is removed.
    ''' </summary>
    Private Sub FrmEinstAllgemein_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim matches() As TreeNode
        ' The test node stays only when running under the IDE, which also makes the API test page
        ' above unreachable otherwise.
        If IsIde() = False Then
            matches = TVWartung.Nodes.Find("TVReorg_Tests", True)
            If matches.Length > 0 Then TVWartung.Nodes.Remove(matches(0))
        End If
        ' Without the licence module, the second database access node is removed from the
        ' synchronisation tree.
        If SCSWFlexLizenz.ModulGeschwindigkeit = False Then
            matches = TVSync2.Nodes.Find("TVDatenbankzugriff_BP2", True)
            If matches.Length > 0 Then TVSync2.Nodes.Remove(matches(0))
        End If
    End Sub

    ''' <summary>
    ''' Opening a navigator group also opens that group's default page and selects its node, so the
    ''' tree highlight matches the page shown. Group captions are compared in upper case.
    ''' </summary>
    Private Sub Navigator_GroupClick(sender As Object, e As PureComponents.ActionSet.Navigators.GroupEventArgs) Handles Navigator.GroupClick
        Dim strGroup As String = Me.Navigator.ExpandedGroup.Text.ToUpper
        Dim matches() As TreeNode
        Select Case strGroup
            Case "SYNCHRONISATION"
                Call Open_MDIForm_by_Name("FrmEinstSyncArtikAllgemein")
                ' The default article node is found by its Name; if it is missing, the page still
                ' opens and nothing is selected.
                matches = TVSync2.Nodes.Find("TVSync_Artikel_Allgemein", True)
                If matches.Length > 0 Then 'Kann natürlich auch mehrere Treffer geben
                    'Mit dem ersten Treffer weitermachen
                    TVSync2.SelectedNode = matches(0)
                    TVSync2.SelectedNode.Expand()
                End If
            Case "DATENBANKZUGRIFF"
                Call Open_MDIForm_by_Name("FrmEinstAllgMySQL")
                ' Uses the first root node directly, so this needs the tree to have at least one
                ' root node.
                Me.TVDatenbankzugriff2.SelectedNode = Me.TVDatenbankzugriff2.Nodes(0)
            Case "WARTUNG"
                Call Open_MDIForm_by_Name("FrmEinstReorgAllgemein")
                Me.TVWartung.SelectedNode = Me.TVWartung.Nodes(0)
                ' Focus moves to the maintenance tree, unlike the other two groups.
                Me.TVWartung.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The three AfterSelect handlers paint the selected node by hand. Each first returns the
    ''' previously painted node to normal text and tree background colours, then gives the new node
    ''' the system highlight colours and remembers it for the next change.
    ''' </summary>
    Private Sub TVSync_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TVSync2.AfterSelect
        If Not IsNothing(SelektierterTNSync) Then
            SelektierterTNSync.ForeColor = SystemColors.ControlText
            SelektierterTNSync.BackColor = TVSync2.BackColor
        End If
        If Not IsNothing(TVSync2.SelectedNode) Then
            ' The remembered node is tracked per tree, so a selection in one tree never changes
            ' the colours in another.
            SelektierterTNSync = TVSync2.SelectedNode
            Try
                SelektierterTNSync.ForeColor = SystemColors.HighlightText
            Catch ex As Exception
            End Try
            Try
                SelektierterTNSync.BackColor = SystemColors.Highlight
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Last node painted in the synchronisation tree; Nothing until the first selection.
    ''' </summary>
    Dim SelektierterTNSync As TreeNode = Nothing
    ''' <summary>
    ''' Same painting scheme for the maintenance tree, using its own remembered node.
    ''' </summary>
    Private Sub TVWartung_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TVWartung.AfterSelect
        If Not IsNothing(SelektierterTNWartung) Then
            SelektierterTNWartung.ForeColor = SystemColors.ControlText
            SelektierterTNWartung.BackColor = TVWartung.BackColor
        End If
        If Not IsNothing(TVWartung.SelectedNode) Then
            SelektierterTNWartung = TVWartung.SelectedNode
            Try
                SelektierterTNWartung.ForeColor = SystemColors.HighlightText
            Catch ex As Exception
            End Try
            Try
                SelektierterTNWartung.BackColor = SystemColors.Highlight
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Last node painted in the database access tree.
    ''' </summary>
    Dim SelektierterTNDB As TreeNode = Nothing
    ''' <summary>
    ''' Last node painted in the maintenance tree.
    ''' </summary>
    Dim SelektierterTNWartung As TreeNode = Nothing
    ''' <summary>
    ''' Same painting scheme for the database access tree.
    ''' </summary>
    Private Sub TVDatenbankzugriff_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TVDatenbankzugriff2.AfterSelect
        If Not IsNothing(SelektierterTNDB) Then
            SelektierterTNDB.ForeColor = SystemColors.ControlText
            SelektierterTNDB.BackColor = TVDatenbankzugriff2.BackColor
        End If
        If Not IsNothing(TVDatenbankzugriff2.SelectedNode) Then
            SelektierterTNDB = TVDatenbankzugriff2.SelectedNode
            Try
                SelektierterTNDB.ForeColor = SystemColors.HighlightText
            Catch ex As Exception
            End Try
            Try
                SelektierterTNDB.BackColor = SystemColors.Highlight
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the PDF manual from the program's start folder; the path is built with a backslash, so
    ''' the file must sit directly next to the program.
    ''' </summary>
    Private Sub CmdHilfe_Click(sender As Object, e As EventArgs) Handles CmdHilfe.Click
        Dim strDateiname As String = Application.StartupPath & "\" & "ShopConnectFlex für Shopware Anleitung.pdf"
        ' A missing file is logged and reported, and nothing is started.
        If Not File.Exists(strDateiname) Then
            mdlAllgemein.Meldung = "Kann Hilfedatei: " & strDateiname & " nicht finden."
            mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            MsgBox(mdlAllgemein.Meldung)
            Exit Sub
        End If
        Try
            ' The PDF path is handed to Process.Start, which opens it with whatever program the
            ' system links to that file type; any failure, such as having no PDF viewer, is
            ' silently ignored.
            Call System.Diagnostics.Process.Start(strDateiname)
        Catch
        End Try

    End Sub
End Class
