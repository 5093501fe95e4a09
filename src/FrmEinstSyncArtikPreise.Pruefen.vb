Partial Public Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

    Private Sub CmdPrüfen_Click(sender As Object, e As EventArgs) Handles CmdPrüfen.Click
        ' Collects one line per field that still shows an error after being selected, and an empty
        ' string at the end means that no field failed.
        Dim mindestens1FeldMitFehler As String = ""
        Dim kennbuchstabe As String
        ' The wait cursor stays up while the loop selects each field in turn, because every
        ' selection can run that field's validation.
        Cursor.Current = Cursors.WaitCursor

        ' Selecting each field is what triggers its validation. The pink check right after it only
        ' works if that selection updates lblVorschautext before the next line runs. Hidden fields
        ' are never selected and so never reported.
        For Each MyControl As Control In AllControls(Me)
            ' The branches are tested in order, and the first match wins. For example, a visible
            ' field named "TxtSwPriceFromA" yields the letter "A" and, if it fails, adds "ab Menge
            ' A" to the list.
            If MyControl.Name.ToUpper.StartsWith("TXTSWPRICEFROM") And MyControl.Visible Then
                ' The last letter names the quantity tier. "M" is the last letter of the
                ' unsuffixed name "TXTSWPRICEFROM", so it marks the base field.
                kennbuchstabe = Strings.Right(MyControl.Name, 1).ToUpper
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    If kennbuchstabe = "M" Then
                        mindestens1FeldMitFehler &= "Preis (ab Menge)" & vbNewLine
                    Else
                        mindestens1FeldMitFehler &= "ab Menge " & kennbuchstabe & vbNewLine
                    End If
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICETO") And MyControl.Visible Then
                kennbuchstabe = Strings.Right(MyControl.Name, 1).ToUpper
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    ' "O" ends the unsuffixed name "TXTSWPRICETO".
                    If kennbuchstabe = "O" Then
                        mindestens1FeldMitFehler &= "Preis (bis Menge)" & vbNewLine
                    Else
                        mindestens1FeldMitFehler &= "bis Menge " & kennbuchstabe & vbNewLine
                    End If
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICEPSEUDO") And MyControl.Visible Then
                kennbuchstabe = Strings.Right(MyControl.Name, 1).ToUpper
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    ' "O" is also the last letter of the unsuffixed name "TXTSWPRICEPSEUDO", so it
                    ' marks the field without a quantity tier.
                    If kennbuchstabe = "O" Then
                        mindestens1FeldMitFehler &= "Pseudopreis (ohne Menge)" & vbNewLine
                    Else
                        mindestens1FeldMitFehler &= "Pseudopreis ab " & kennbuchstabe & vbNewLine
                    End If
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICEPERCENT") And MyControl.Visible Then
                kennbuchstabe = Strings.Right(MyControl.Name, 1).ToUpper
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    ' "T" is the last letter of the unsuffixed name "TXTSWPRICEPERCENT", so it
                    ' marks the field without a quantity tier.
                    If kennbuchstabe = "T" Then
                        mindestens1FeldMitFehler &= "Prozente (ohne Menge)" & vbNewLine
                    Else
                        mindestens1FeldMitFehler &= "Prozente ab " & kennbuchstabe & vbNewLine
                    End If
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICEREGULATION") And MyControl.Visible And MyControl.Enabled Then
                kennbuchstabe = Strings.Right(MyControl.Name, 1).ToUpper
                ' An empty regulation field is not validated and never listed.
                If MyControl.Text <> "" Then
                    MyControl.Select()
                    If lblVorschautext.BackColor = Color.LightPink Then
                        ' "N" ends the unsuffixed name "TXTSWPRICEREGULATION".
                        If kennbuchstabe = "N" Then
                            mindestens1FeldMitFehler &= "ltz 30 Tage (ohne Menge)" & vbNewLine
                        Else
                            mindestens1FeldMitFehler &= "ltz 30 Tage ab " & kennbuchstabe & vbNewLine
                        End If
                    End If
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICELIVEVON") And MyControl.Visible And MyControl.Enabled Then
                ' Live fields have no quantity tiers, so each one reports a fixed label and takes
                ' no letter.
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    mindestens1FeldMitFehler &= "Livepreis von" & vbNewLine
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICELIVEBIS") And MyControl.Visible And MyControl.Enabled Then
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    mindestens1FeldMitFehler &= "Livepreis bis" & vbNewLine
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICELIVE") And MyControl.Visible And MyControl.Enabled Then
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    mindestens1FeldMitFehler &= "Livepreis" & vbNewLine
                End If
            ElseIf MyControl.Name.ToUpper.StartsWith("TXTSWPRICE") And MyControl.Name.Length < 12 And MyControl.Visible Then
                ' Unlike the other branches, this letter is not upper-cased, so the "E" test below
                ' and the reported label keep the name's own case.
                kennbuchstabe = Strings.Right(MyControl.Name, 1)
                MyControl.Select()
                If lblVorschautext.BackColor = Color.LightPink Then
                    ' "E" ends the unsuffixed name "TXTSWPRICE".
                    If kennbuchstabe = "E" Then
                        mindestens1FeldMitFehler &= "Preis (ohne Menge)" & vbNewLine
                    Else
                        mindestens1FeldMitFehler &= "Preis " & kennbuchstabe & vbNewLine
                    End If
                End If
            End If
        Next

        ' The cursor is reset before the modal message so the wait cursor does not stay up while
        ' the message is shown.
        Cursor.Current = Cursors.Default

        ' Each entry already ends with a line break, so the message shows one failing field per
        ' line.
        If mindestens1FeldMitFehler <> "" Then
            MessageBox.Show("Es gibt Fehler in folgenden Feldern: " & vbNewLine & mindestens1FeldMitFehler)
        Else
            MessageBox.Show("Keine Fehler gefunden.")
        End If
    End Sub
End Class
