''' <summary>
''' Settings form for transferring customer-specific article prices to the shop. It restores its
''' controls from the APPPARAMETER store on load and writes them back when closing. When the form is
''' shown, it runs checks in a fixed order: shop version, whether the price plugin is installed and
''' active, license expiry, then the license flag. The first failing check disables the options,
''' explains why and stops. Unticking the transfer option resets sync timestamps, so a database sync
''' must run first.
''' </summary>
Public Class FrmEinstSyncAdresseIndivPreise
    Private Sub FrmEinstSyncAdresseIndivPreise_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Persists every control value to APPPARAMETER on closing, including checkbox states that
        ' the checks in Shown forced off.
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstSyncAdresseIndivPreise_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Restores saved values before Shown runs, so Shown's checks can still override a stored
        ' checked state.
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul: Einstellungen->Adresse Kundenspezifische Preise wurde aufgerufen", 999)
    End Sub

    Private Sub FrmEinstSyncAdresseIndivPreise_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Meldung = "Dieses Modul steht aktuell noch nicht zur Verfügung." & vbCrLf
        Meldung = Meldung & "Ziel dieses Moduls ist es, dass Artikelpreise, die im büro+ als abweichende Preise für einen Kunden hinterlegt werden auch so in den Shop kommen." & vbCrLf
        Meldung = Meldung & "Sollten Sie Interesse an diesem Modul haben, dann kontaktieren Sie bitte Allerex." & vbCrLf
        Meldung = Meldung & "Das Modul wird mit dem kostenlosen Shopware Modul 'kundenspezifische Preise' funktionieren." & vbCrLf

        ' Shop versions are compared as integers, and the message ties 5200 to version 5.2. A shop
        ' below that, such as 5100, gets both options and the license label hidden entirely,
        ' whereas the later checks only disable them.
        If SWVersionInteger < 5200 Then
            Meldung = "Das Modul steht erst ab Shopware Version 5.2 zur Verfügung."
            chkKundenspezifischePreiseÜbertragen.Checked = False
            chkKundenspezifischePreiseÜbertragen.Enabled = False
            chkNoKundenspezifische0EuroPreise.Checked = False
            chkNoKundenspezifische0EuroPreise.Enabled = False

            lblPrüfung.Text = Meldung
            chkKundenspezifischePreiseÜbertragen.Visible = False
            chkNoKundenspezifische0EuroPreise.Visible = False
            lblLizenzinfo.Visible = False

            Exit Sub
        End If

        ' The store link stays hidden unless the plugin turns out to be missing.
        LinkLabelShopStore.Visible = False

        ' The first query tests whether the plugin row exists at all (id greater than 0). The
        ' second tests whether it is also active, so 0 there means installed but inactive.
        If MySQLGetIDVALUE("Select id from s_core_plugins where s_core_plugins.name='SwagUserPrice';") > 0 Then
            If MySQLGetIDVALUE("Select id from s_core_plugins where s_core_plugins.name='SwagUserPrice' and active=1;") = 0 Then
                Meldung = "Das Modul 'kundenspezifische Preise' ist zwar in Ihrem Shop installiert, es ist aber nicht aktiv." & vbCrLf
                Meldung = Meldung & "Das können Sie über den Plugin-Manager im Backend vom Shop einstellen."

                lblPrüfung.Text = Meldung
                lblLizenzinfo.Text = "Plugin im Shop nicht aktiviert."
                chkKundenspezifischePreiseÜbertragen.Checked = False
                chkKundenspezifischePreiseÜbertragen.Enabled = False
                chkNoKundenspezifische0EuroPreise.Checked = False
                chkNoKundenspezifische0EuroPreise.Enabled = False

                Exit Sub

            Else
                Meldung = "Das Modul 'kundenspezifische Preise' ist im Shop installiert und aktiviert." & vbCrLf
                lblPrüfung.Text = Meldung
            End If
        Else
            Meldung = "Das Modul 'kundenspezifische Preise' ist in Ihrem Shopwareshop nicht installiert." & vbCrLf
            Meldung = Meldung & "Sie können das Modul hier kostenlos laden:" & vbCrLf
            ' Only this branch reveals the link label, whose text is later used as the target to
            ' open.
            LinkLabelShopStore.Visible = True

            lblPrüfung.Text = Meldung
            lblLizenzinfo.Text = "Plugin im Shop nicht installiert."
            chkKundenspezifischePreiseÜbertragen.Checked = False
            chkKundenspezifischePreiseÜbertragen.Enabled = False
            chkNoKundenspezifische0EuroPreise.Checked = False
            chkNoKundenspezifische0EuroPreise.Enabled = False

            Exit Sub
        End If

        ' Expiry is checked before the license flag, so an expired license reports its end date
        ' even if the flag is also off. The zero-price checkbox is disabled here but keeps
        ' whatever checked state was loaded.
        If SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum < Now Then
            lblLizenzinfo.Text = "Die Lizenz für das Modul 'kundenspezifische Preise' ist am " & SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum.ToString & " abgelaufen."

            chkKundenspezifischePreiseÜbertragen.Checked = False
            chkKundenspezifischePreiseÜbertragen.Enabled = False

            chkNoKundenspezifische0EuroPreise.Enabled = False
            Exit Sub
        End If

        If SCSWFlexLizenz.ModulKundenspezifischePreise = False Then
            lblLizenzinfo.Text = "Keine gültige Lizenz für 'kundenspezifische Preise' gefunden. Wenn Sie das Modul testen möchten kontaktieren Sie bitte Allerex."

            chkKundenspezifischePreiseÜbertragen.Checked = False
            chkKundenspezifischePreiseÜbertragen.Enabled = False

            chkNoKundenspezifische0EuroPreise.Enabled = False
            Exit Sub
        End If

        ' Only when every check passes is the transfer option enabled. The zero-price option is
        ' not enabled here, and the end date is shown in dd.MM.yyyy form.
        chkKundenspezifischePreiseÜbertragen.Enabled = True
        lblLizenzinfo.Text = "Die Lizenz für das Modul ist gültig bis zum: " & Format(SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum, "dd.MM.yyyy")
    End Sub

    Private Sub ChkKundenspezifischePreiseÜbertragen_Click(sender As Object, e As EventArgs) Handles chkKundenspezifischePreiseÜbertragen.Click
        'Wenn man von checked auf nicht checked geht muss man das Datenbank-Flag DBSYNCDATUM auf 1900 setzen
        'Keine Fehlerbehandlung
        If chkKundenspezifischePreiseÜbertragen.Checked = False Then
            IndivPreise_Tabelle_Anlegen()
            ' Resets both the general database sync timestamp and the time of the last successful
            ' individual-price sync to 01/01/1900, which is why the message demands a database
            ' sync.
            FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, "01/01/1900", "APPPARAMETER", Nothing)
            FBSetProgrammParameter("SYNCZEIT_INDIVPREISE_LTZERFOLG", FBProgramParameterType.DATE, "01/01/1900", "APPPARAMETER", Nothing)

            MessageBox.Show("Ein DBSync ist notwendig vor dem nächsten Artikelsync.")
        End If
    End Sub

    Private Sub LinkLabelShopStore_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelShopStore.LinkClicked
        ' Hands the label's own text to the shell, so that text must be a valid link or program
        ' target.
        Process.Start(LinkLabelShopStore.Text)
    End Sub
End Class
