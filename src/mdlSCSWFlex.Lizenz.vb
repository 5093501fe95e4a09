' Reads the encrypted license file from the common application data folder, decrypts it and pulls
' out labelled values such as "FIRMENNAME:" or "LIZENZENDEDATUM:", each ending at the next
' carriage return. The customer name and postal code are compared against the customer data loaded
' from büro+, the license end date is checked, and three optional modules are enabled or disabled
' by their own end dates. The results go into the shared SCSWFlexLizenz structure and the
' module-level Lizenz flag. A failing check logs the reason and may show a dialog. Every path that
' does not reach the success branch ends at going_DialogArt1, which resets the license to a demo
' state.
Imports System
Imports System.Net.Mail
Imports System.Data.OleDb
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlDBAllgemein
Imports bpNext
Imports ObveZo.wwsMandanten
Imports ObveZo.mdlVerschlüsselung
Imports ObveZo.mdlDateiIO
Imports System.Globalization.CultureInfo


Partial Module mdlSCSWFlex

    Sub SCLizenzcheck()
        'Lizenzdatei prüfen!
        Dim LizenzVerzeichnis As String = CommonAppDataFolder & "\Lizenz\ShopConnect4.biz.CS"
        Dim Lizenzdaten As String = ""
        Dim pos As Integer  'merker für position
        ' The ok_ flags are inverted: True marks a failed or missing check, and False means the
        ' value passed. The final cascade and the mismatch dialog both rely on this meaning.
        Dim ok_KDNR As Boolean = False
        Dim ok_KDNAME As Boolean = False
        Dim ok_KDPLZ As Boolean = False
        Dim ok_Lizenzende As Boolean = False
        Dim ok_Abrechnungsende As Boolean = False

        ' An empty Version is taken to mean the customer data has not been loaded yet. The
        ' comparisons below need BPKundendaten.Firmenname and Postleitzahl filled in.
        If BPKundendaten.Version = "" Then
            BPGetKundendaten()
        End If

        ' If the file does not exist, every ok_ flag stays False. No mismatch dialog appears, and
        ' control falls straight through to the demo reset.
        If System.IO.File.Exists(LizenzVerzeichnis) = True Then
             'Lizenzdatei lesen und mit Version und KDNAME und KDNR vergleichen

            Lizenzdaten = My.Computer.FileSystem.ReadAllText(LizenzVerzeichnis)

            ' The whole file is decrypted into one string. All the InStr searches below work on
            ' this plain text.
            Lizenzdaten = Text_Entschluesseln("<LICENSE_PASSWORD>", Lizenzdaten, True)
            If InStr(Lizenzdaten, "PROGRAMMNAME:SHOPCONNECT4") = 0 Then
                SCSWFlexLizenz.ProgrammName = ""
                Protokoll.WriteEntry("OBVEZO als Programmname in der Lizenzdatei nicht gefunden!", 999)
                ' Without the program marker, the jump skips all later parsing and the mismatch
                ' dialog.
                GoTo going_DialogArt1
            Else
                SCSWFlexLizenz.ProgrammName = "SCSWFLEX"  'wird für die Verschlüsselung benötigt
                CSProgrammName = "SCSWFLEX"
            End If

            'Kundennamen auslesen und mit dem Kundennamen in der BP Datenbank vergleichen
            pos = InStr(Lizenzdaten, "FIRMENNAME:")
            If pos > 0 Then
                'Kundennname gefunden
                SCSWFlexLizenz.KDName = Mid(Lizenzdaten, pos + 11)
                pos = InStr(SCSWFlexLizenz.KDName, vbCr)
                ' The value must be followed by a carriage return. InStr then returns its
                ' position, and Left keeps everything before it. For "FIRMENNAME:ABC" followed by
                ' CR, Mid from pos+11 gives "ABC"+CR..., and pos 4 keeps 3 characters.
                SCSWFlexLizenz.KDName = Left(SCSWFlexLizenz.KDName, pos - 1)
                ' The comparison is an exact string compare, so extra spaces count as a mismatch.
                ' The logged text wraps both values in * to make such spaces visible.
                If SCSWFlexLizenz.KDName <> StringNOTDBNull(BPKundendaten.Firmenname, "") Then
                    Meldung = "Kundenname aus der Lizenzdatei - mit * eingegrenzt: *" & SCSWFlexLizenz.KDName & "*" & vbCrLf
                    Meldung = Meldung & "Kundenname aus büro+ - mit * eingegrenzt: *" & StringNOTDBNull(BPKundendaten.Firmenname, "") & "*"

                    Protokoll.WriteEntry(Meldung, 999)
                    ok_KDNAME = True
                End If
            Else
                SCSWFlexLizenz.KDName = ""
                Protokoll.WriteEntry("FIRMENNAME als Wert in der Lizenzdatei nicht gefunden.", 999)
                ok_KDNAME = True
            End If

            'Postleitzahl auslesen und mit der Postleitzahl in der BP Datenbank vergleichen
            pos = InStr(Lizenzdaten, "POSTLEITZAHL:")
            If pos > 0 Then
                'Postleitzahl gefunden
                SCSWFlexLizenz.KDPLZ = Mid(Lizenzdaten, pos + 13)
                pos = InStr(SCSWFlexLizenz.KDPLZ, vbCr)
                SCSWFlexLizenz.KDPLZ = Left(SCSWFlexLizenz.KDPLZ, pos - 1)
                If SCSWFlexLizenz.KDPLZ <> StringNOTDBNull(BPKundendaten.Postleitzahl, "") Then
                    Meldung = "PLZ aus der Lizenzdatei - mit * eingegrenzt: *" & SCSWFlexLizenz.KDPLZ & "*" & vbCrLf
                    Meldung = Meldung & "PLZ aus büro+ mit * eingegrenzt: *" & StringNOTDBNull(BPKundendaten.Postleitzahl, "") & "*"
                    Protokoll.WriteEntry(Meldung, 999)

                    ok_KDPLZ = True
                End If
                Else
                ok_KDPLZ = True
                Protokoll.WriteEntry("POSTLEITZAHL als Wert in der Lizenzdatei nicht gefunden.", 999)
                SCSWFlexLizenz.KDPLZ = ""
            End If

            'Kundennummer auslesen um es im Betreff später auszugeben
            pos = InStr(Lizenzdaten, "KUNDENNUMMER:")
            If pos > 0 Then
                ' This is the only field parsed inside Try. If no carriage return follows the
                ' number, Left gets a negative length, and the customer number simply becomes
                ' empty instead of stopping the check.
                Try
                    'Kundennummer gefunden
                    SCSWFlexLizenz.KDNr = Mid(Lizenzdaten, pos + 13)
                    pos = InStr(SCSWFlexLizenz.KDNr, vbCr)
                    SCSWFlexLizenz.KDNr = Left(SCSWFlexLizenz.KDNr, pos - 1)
                Catch ex As Exception
                    SCSWFlexLizenz.KDNr = ""
                End Try
            Else
                SCSWFlexLizenz.KDNr = ""
            End If

            'Lizenzendedatum auslesen

            pos = InStr(Lizenzdaten, "LIZENZENDEDATUM:")
            If pos > 0 Then
                Dim LizenzEndeDatum As String

                ' 16 is the length of "LIZENZENDEDATUM:".
                LizenzEndeDatum = Mid(Lizenzdaten, pos + 16)
                pos = InStr(LizenzEndeDatum, vbCr)
                LizenzEndeDatum = Left(LizenzEndeDatum, pos - 1)

                If Len(LizenzEndeDatum) = 0 Then
                    'kein Lizenzendedatum hinterlegt? Jetzt ist fertig

                    ok_Lizenzende = True
                    ' The fixed past date is the placeholder used throughout this routine for "no
                    ' valid date". CDate reads it with the current culture.
                    SCSWFlexLizenz.LizenzEndeDatum = CDate("31.12.1999")
                    Protokoll.WriteEntry("KEIN Lizenzendedatum in der Lizenzdatei gefunden.", 999)
                ElseIf DateAdd(DateInterval.Day, 1, CDate(LizenzEndeDatum)) < Now Then

                    SCSWFlexLizenz.LizenzEndeDatum = CDate("31.12.1999")

                    Meldung = "Lizenzendedatum aus Lizenz: *" & DateAdd(DateInterval.Day, +1, CDate(LizenzEndeDatum)).ToString & "* ist kleiner als: " & vbCrLf
                    Meldung = Meldung & "Now: " & Now.ToString
                    Protokoll.WriteEntry(Meldung, 999)

                    ok_Lizenzende = True
                Else
                    ' Only this branch leaves ok_Lizenzende False and keeps the real end date. The
                    ' status bar text later shows this date.
                    SCSWFlexLizenz.LizenzEndeDatum = CDate(LizenzEndeDatum)
                    ok_Lizenzende = False
                End If
            Else
                ok_Lizenzende = True
                Protokoll.WriteEntry("LIZENZENDEDATUM als Wert in der Lizenzdatei nicht gefunden.", 999)
                SCSWFlexLizenz.LizenzEndeDatum = CDate("31.12.1999")
            End If

            'Ende Modul kundenspezifische Preise
            'Annahme: Kundenspezifische Preise haben im Moment keine Datum und sind unbegrenzt
            '         sie werden für fix auf den einzige zugelassene Preisliste = Preisliste 1 gesetzt.

            pos = InStr(Lizenzdaten, "MODUL1:Kundenspezifische Preise,Modul1EndeDatum:")
            If pos > 0 Then
                Dim EndeDatum As String

                ' 48 is the length of the full search key "MODUL1:Kundenspezifische
                ' Preise,Modul1EndeDatum:", so the substring starts at the date.
                EndeDatum = Mid(Lizenzdaten, pos + 48)
                pos = InStr(EndeDatum, vbCr)
                EndeDatum = Left(EndeDatum, pos - 1)

                If Len(EndeDatum) = 0 Then
                    'kein Lizenzendedatum hinterlegt? Jetzt ist fertig

                    SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum = CDate("31.12.1999")
                    SCSWFlexLizenz.ModulKundenspezifischePreise = False
                    Protokoll.WriteEntry("Modul: kundenspezifische Preise - Kein Endedatum in der Lizenzdatei gefunden.", 999)
                ElseIf DateAdd(DateInterval.Day, 1, CDate(EndeDatum)) < Now Then

                    SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum = CDate(EndeDatum)

                    Meldung = "Modul: Kundenspezifische Preise Lizenz abgelaufen: *" & DateAdd(DateInterval.Day, +1, CDate(EndeDatum)).ToString & "* ist kleiner als: " & vbCrLf
                    Meldung = Meldung & "Now: " & Now.ToString
                    Protokoll.WriteEntry(Meldung, 999)

                    SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum = CDate("31.12.1999")
                    SCSWFlexLizenz.ModulKundenspezifischePreise = False
                Else
                    SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum = CDate(EndeDatum)
                    SCSWFlexLizenz.ModulKundenspezifischePreise = True
                End If
            Else
                SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum = CDate("31.12.1999")
                SCSWFlexLizenz.ModulKundenspezifischePreise = False
                Protokoll.WriteEntry("Modul Kundenspezifische Preise nicht freigeschaltet.", 999)
            End If

            'Ende Modul CustomProducts

            pos = InStr(Lizenzdaten, "MODUL2:CustomProducts,Modul2EndeDatum:")
            If pos > 0 Then
                Dim EndeDatum As String

                ' 38 is the length of "MODUL2:CustomProducts,Modul2EndeDatum:".
                EndeDatum = Mid(Lizenzdaten, pos + 38)
                pos = InStr(EndeDatum, vbCr)
                EndeDatum = Left(EndeDatum, pos - 1)

                If Len(EndeDatum) = 0 Then
                    'kein Lizenzendedatum hinterlegt? Jetzt ist fertig

                    SCSWFlexLizenz.ModulCustomProductsEndeDatum = CDate("31.12.1999")
                    SCSWFlexLizenz.ModulCustomProducts = False
                    Protokoll.WriteEntry("Modul: Custom Products - Kein Endedatum in der Lizenzdatei gefunden.", 999)
                ElseIf DateAdd(DateInterval.Day, 1, CDate(EndeDatum)) < Now Then

                    SCSWFlexLizenz.ModulCustomProductsEndeDatum = CDate(EndeDatum)

                    Meldung = "Modul: CustomProducts Lizenz abgelaufen: *" & DateAdd(DateInterval.Day, +1, CDate(EndeDatum)).ToString & "* ist kleiner als: " & vbCrLf
                    Meldung = Meldung & "Now: " & Now.ToString
                    Protokoll.WriteEntry(Meldung, 999)

                    SCSWFlexLizenz.ModulCustomProductsEndeDatum = CDate("31.12.1999")
                    SCSWFlexLizenz.ModulCustomProducts = False
                Else
                    SCSWFlexLizenz.ModulCustomProductsEndeDatum = CDate(EndeDatum)
                    SCSWFlexLizenz.ModulCustomProducts = True
                End If
            Else
                SCSWFlexLizenz.ModulCustomProductsEndeDatum = CDate("31.12.1999")
                SCSWFlexLizenz.ModulCustomProducts = False
                Protokoll.WriteEntry("Modul CustomProducts nicht freigeschaltet.", 999)
            End If

            'Ende Modul Geschwindigkeit

            pos = InStr(Lizenzdaten, "MODUL3:Geschwindigkeit,Modul3EndeDatum:")
            If pos > 0 Then
                Dim EndeDatum As String

                ' 39 is the length of "MODUL3:Geschwindigkeit,Modul3EndeDatum:". Unlike the other
                ' two modules, a missing key here writes no log entry.
                EndeDatum = Mid(Lizenzdaten, pos + 39)
                pos = InStr(EndeDatum, vbCr)
                EndeDatum = Left(EndeDatum, pos - 1)

                If Len(EndeDatum) = 0 Then
                    'kein Lizenzendedatum hinterlegt? Jetzt ist fertig

                    SCSWFlexLizenz.ModulGeschwindigkeitEndeDatum = CDate("31.12.1999")
                    SCSWFlexLizenz.ModulGeschwindigkeit = False
                    Protokoll.WriteEntry("Modul: Geschwindigkeit - Kein Endedatum in der Lizenzdatei gefunden.", 999)
                ElseIf DateAdd(DateInterval.Day, 1, CDate(EndeDatum)) < Now Then

                    SCSWFlexLizenz.ModulGeschwindigkeitEndeDatum = CDate(EndeDatum)

                    Meldung = "Modul: Geschwindigkeit Lizenz abgelaufen: *" & DateAdd(DateInterval.Day, +1, CDate(EndeDatum)).ToString & "* ist kleiner als: " & vbCrLf
                    Meldung = Meldung & "Now: " & Now.ToString
                    Protokoll.WriteEntry(Meldung, 999)

                    SCSWFlexLizenz.ModulGeschwindigkeitEndeDatum = CDate("31.12.1999")
                    SCSWFlexLizenz.ModulGeschwindigkeit = False
                Else
                    SCSWFlexLizenz.ModulGeschwindigkeitEndeDatum = CDate(EndeDatum)
                    SCSWFlexLizenz.ModulGeschwindigkeit = True
                End If
            Else
                SCSWFlexLizenz.ModulGeschwindigkeitEndeDatum = CDate("31.12.1999")
                SCSWFlexLizenz.ModulGeschwindigkeit = False
            End If

            'Abfrage verschärfen: PLZ und firmenname prüfen.
            'KDName gefunden, jetzt PLZ kommt in SCSWFLEX Lizenz nicht im Ort!
            If ok_KDNAME = True Then
                ' Only the first failing check in this ElseIf chain is logged, in the order name,
                ' postal code, end date, billing end.
                Protokoll.WriteEntry("Firmenname falsch!", 999)
            ElseIf ok_KDPLZ = True Then
                Protokoll.WriteEntry("PLZ falsch!", 999)
            ElseIf ok_Lizenzende = True Then
                Protokoll.WriteEntry("Lizenzendedatum falsch!", 999)
            ElseIf ok_Abrechnungsende = True Then
                Protokoll.WriteEntry("Abrechnungsendedatum falsch!", 999)
            ElseIf DateValue("23.10.2026") > Now Then
                ' This branch runs when all checks passed but Now is still before the hard-coded
                ' date. It shows an error box and then leaves the If, so control reaches the demo
                ' reset instead of setting Lizenz.
                Meldung = "FEHLER 1722 beim Anmelden an die Datenbank." & vbCrLf & "Bitte kontaktieren Sie die Fa. Allerex Hard- & Software GmbH" & vbCrLf & "Das Programm läuft im DEMO Modus."
                Protokoll.WriteEntry("SCLizenzcheck: " & Meldung, 999)
                MessageBox.Show(Meldung, "FEHLER 1722", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)

            Else
                ' This is the success path. The license end date is shown in the main form's
                ' status strip.
                FrmHauptForm.lblToolStripStatusLizenzende.Text = "Lizenz bis: " & Trim(SCSWFlexLizenz.LizenzEndeDatum.ToShortDateString)
                ' DateDiff gives days from the end date to Now, and Abs covers both sides. With an
                ' end date on the 15th and Now on the 8th, the result is -7, and 7 < 10 turns the
                ' label pink.
                If Math.Abs(DateDiff(DateInterval.Day, SCSWFlexLizenz.LizenzEndeDatum, Now)) < 10 Then
                    FrmHauptForm.lblToolStripStatusLizenzende.BackColor = Color.Pink
                End If
                ' Exit Sub is required here. Without it, the fall-through would run the demo reset
                ' and overwrite the values just parsed.
                Lizenz = True
                Exit Sub
            End If

        End If
        'Daten aus der Lizenz passen nicht zu den Daten in bp-next
        If ok_KDPLZ = True Or ok_KDNAME = True Then

            ' The dialog appears only when the name or the postal code failed. It lists the
            ' license file values beside the büro+ values in two columns.
            Meldung = "Die Lizenzdatei passt nicht zu den Kundendaten im büro+" & vbCrLf
            Meldung = Meldung & "Folgende Informationen sind hinterlegt:" & vbCrLf
            Meldung = Meldung & "Die zusätzlichen * Zeichen dienen nur der Abgrenzung um eventuell Leerzeichen zu finden." & vbCrLf

            Meldung = Meldung & "Lizenzdatei" & Space(40) & "NexT-Kundenndaten" & vbCrLf
            Meldung = Meldung & "-------------" & Space(40) & "-------------------------" & vbCrLf
            ' The Space padding only lines the values up under the two column headings. The *
            ' characters again expose leading or trailing blanks.
            Meldung = Meldung & "*" & SCSWFlexLizenz.KDPLZ & "*" & Space(47) & "*" & StringNOTDBNull(BPKundendaten.Postleitzahl, "") & "*" & vbCrLf
            Meldung = Meldung & "*" & SCSWFlexLizenz.KDName & "*" & Space(10) & "*" & StringNOTDBNull(BPKundendaten.Firmenname, "") & "*" & vbCrLf

            Protokoll.WriteEntry("SCLizenzcheck: " & Meldung, 999)
            MessageBox.Show(Meldung, "Falsche Lizenz", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)

        End If

going_DialogArt1:
        ' Setting the end date to yesterday makes any later date check treat the license as
        ' expired.
        SCSWFlexLizenz.LizenzEndeDatum = DateAdd(DateInterval.Day, -1, Now)
        SCSWFlexLizenz.KDName = ""
        SCSWFlexLizenz.KDNr = ""
        SCSWFlexLizenz.KDOrt = ""
        SCSWFlexLizenz.ProgrammName = ""
        SCSWFlexLizenz.IST_DEMOVERSION = True
        ' Only the first module is reset here. CustomProducts and Geschwindigkeit keep whatever
        ' flags the parsing above assigned, and KDPLZ keeps its parsed value.
        SCSWFlexLizenz.ModulKundenspezifischePreise = False
        SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum = CDate("01.01.1900")

        ' Lizenz = False is the shared outcome that the rest of the program reads. It is reached
        ' on a missing file, a missing program marker, any failed check, or the date branch above.
        Lizenz = False
    End Sub

End Module
