''' <summary>
''' Diagnostic settings form for the reorganization that lists field-assignment records from the
''' Feldzuweisungen table in a grid and writes diagnostic data to the log (Protokoll). The grid
''' switches between rows whose Feldzuweisung differs from Vorgabe and are not invisible, and all
''' rows. Both the grid and the log export fill and read the table named Feldzuweisungen in
''' FBDataset through FBFillDataset. A progress window is created on first use, reused on later
''' clicks and disposed when this form closes.
''' </summary>
Public Class FrmEinstReorgDiag
    ''' <summary>
    ''' Created lazily on the first cmdBPFelder click, kept for later clicks and disposed in
    ''' FormClosed.
    ''' </summary>
    Private frmFortschrittsanzeige As FrmFortschrittsanzeige

    Private Sub CmdFeldzuweisungen_Click(sender As Object, e As EventArgs) Handles cmdFeldzuweisungen.Click
        Cursor.Current = Cursors.WaitCursor

        ' Unlike ShowZuweisung(1), this query does not filter on invisible, so hidden differing
        ' assignments also reach the log.
        Dim myAbfrage As String = "Select Feldname,Quelltabelle,UpOrDown,Zieltabelle,Feldzuweisung,Vorgabe from Feldzuweisungen where Feldzuweisung<>Vorgabe order by Feldname;"
        FBFillDataset("Feldzuweisungen", 120, "", myAbfrage, "", Nothing, Nothing)
        If FBDataset.Tables("Feldzuweisungen").Rows.Count = 0 Then
            MessageBox.Show("Keine Unterschiede gefunden.")
            Exit Sub
        End If
        Meldung = vbCrLf
        Meldung &= "--------------------------------------------" & vbCrLf
        Meldung &= "-----  Feldzuweisungen werden geprüft  -----" & vbCrLf
        Meldung &= "--------------------------------------------" & vbCrLf
        Meldung &= vbCrLf & vbCrLf
        Protokoll.WriteEntry(Meldung, 999)
        ' Column header entry written once before the per-row entries.
        Meldung = "Feldname, Tabelle(UPorDOWN)" & vbTab & "Feldzuweisung" & vbTab & "Vorgabe" & vbTab
        Protokoll.WriteEntry(Meldung, 999)
        ' Each row becomes one entry of three lines, e.g. "Name,Quelle(UP) --> Zieltabelle: Ziel",
        ' then "Ist:" with the current assignment and "Vgb:" with the default; DBNull values
        ' become empty strings.
        For Each dRow As DataRow In FBDataset.Tables("Feldzuweisungen").Rows
            Meldung = StringNOTDBNull(dRow("Feldname"), "") & "," & StringNOTDBNull(dRow("Quelltabelle"), "") & "(" & StringNOTDBNull(dRow("UpOrDown"), "") & ")" & " --> Zieltabelle: " & StringNOTDBNull(dRow("Zieltabelle"), "") & vbCrLf
            Meldung &= "Ist:" & StringNOTDBNull(dRow("Feldzuweisung"), "") & vbCrLf
            Meldung &= "Vgb:" & StringNOTDBNull(dRow("Vorgabe"), "")
            Protokoll.WriteEntry(Meldung, 999)
        Next
        Cursor.Current = Cursors.Default
        MessageBox.Show("Alle Daten ins Protokoll geschrieben.")
    End Sub

    Private Sub CmdProtokollordner_oeffnen_Click(sender As Object, e As EventArgs) Handles cmdProtokollordner_oeffnen.Click
        Protokollordneröffnen()
    End Sub

    Private Sub FrmEinstReorgDiag_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Diagnose wurde aufgerufen", 999)
    End Sub

    Private Sub FrmEinstReorgDiag_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Diag wurde aufgerufen", 999)
        ' The form opens showing only differing, visible assignments.
        ShowZuweisung(1)
    End Sub
    ''' <summary>
    ''' Art = 1 selects differing, visible rows; any other value selects all rows. The radio buttons
    ''' are set here so they match the query even when called from Shown rather than from a click.
    ''' </summary>
    Sub ShowZuweisung(Art As Integer)
        Dim myAbfrage As String
        If Art = 1 Then
            myAbfrage = "Select Quelltabelle,Zieltabelle,Feldname,Feldzuweisung,Vorgabe,UPORDOWN from Feldzuweisungen where Feldzuweisungen.Feldzuweisung<>Feldzuweisungen.Vorgabe and Feldzuweisungen.invisible=0 order by Zieltabelle;"
            FBFillDataset("Feldzuweisungen", 120, "", myAbfrage, "", Nothing, Nothing)
            RadZuweisungenAlle.Checked = False
            radZuweisungenunterschiedliche.Checked = True
            DGVUnterschiede.HeaderText = "unterschiedliche Zuweisungen"
        Else
            myAbfrage = "Select Quelltabelle,Zieltabelle,Feldname,Feldzuweisung,Vorgabe,UPORDOWN from Feldzuweisungen order by Zieltabelle;"
            FBFillDataset("Feldzuweisungen", 120, "", myAbfrage, "", Nothing, Nothing)
            RadZuweisungenAlle.Checked = True
            radZuweisungenunterschiedliche.Checked = False
            DGVUnterschiede.HeaderText = "alle Zuweisungen"
        End If
        ' The grid is bound only after the fill, so it shows the rows of the query just run.
        DGVUnterschiede.DataSource = FBDataset.Tables("Feldzuweisungen")
        DGVUnterschiede.AutoBinding = True
    End Sub
    ''' <summary>
    ''' Checked sets level 10, unchecked sets 0. The same value goes into the global level, into
    ''' Protokollstufe of every Feldzuweisungen row (the UPDATE has no WHERE), and into the check
    ''' state of the main form's menu item, keeping all three in step.
    ''' </summary>
    Private Sub ChkProtokollstufeMax_CheckedChanged(sender As Object, e As EventArgs) Handles chkProtokollstufeMax.CheckedChanged
        Dim myAbfrage As String
        Dim Meldung As String
        If chkProtokollstufeMax.Checked Then
            Protokoll_Protokollierstufe = 10
            myAbfrage = "Update Feldzuweisungen set Protokollstufe=10;"
            Meldung = ""
            FBExecuteSQLNonQuery(myAbfrage, Nothing, Meldung)
            FrmHauptForm.ToolStripMenuItemMaximaleProtokollierung.Checked = True
        Else
            Protokoll_Protokollierstufe = 0
            myAbfrage = "Update Feldzuweisungen set Protokollstufe=0;"
            Meldung = ""
            FBExecuteSQLNonQuery(myAbfrage, Nothing, Meldung)
            FrmHauptForm.ToolStripMenuItemMaximaleProtokollierung.Checked = False
            Exit Sub
        End If
    End Sub

    Private Sub CmdBPFelder_Click(sender As Object, e As EventArgs) Handles cmdBPFelder.Click
        Dim p As Point
        If frmFortschrittsanzeige Is Nothing Then frmFortschrittsanzeige = New FrmFortschrittsanzeige
        Dim bFehler As Boolean = False
        Dim Fehlertext As String = ""
        ' Places the progress window at the mouse pointer, shifted 100 px left or up when the
        ' pointer lies within 100 px of the working area's right or bottom edge; e.g. width 1920
        ' and X 1850 give 1950 > 1920, so X becomes 1750.
        p.X = MousePosition.X
        If p.X + 100 > Screen.PrimaryScreen.WorkingArea.Width Then
            p.X = p.X - 100
        End If
        p.Y = MousePosition.Y
        If p.Y + 100 > Screen.PrimaryScreen.WorkingArea.Height Then
            p.Y = p.Y - 100
        End If
        frmFortschrittsanzeige.lblFortschritt.Text = "Daten werden in Protokoll geschrieben"
        frmFortschrittsanzeige.PBarFortschritt.Minimum = 0
        ' Maximum 6 matches the six BPFelder2Protokoll calls below, each advancing the bar by one.
        frmFortschrittsanzeige.PBarFortschritt.Maximum = 6
        frmFortschrittsanzeige.PBarFortschritt.Value = 0
        frmFortschrittsanzeige.Visible = True
        frmFortschrittsanzeige.Left = p.X
        frmFortschrittsanzeige.Top = p.Y
        frmFortschrittsanzeige.BringToFront()
        Cursor.Current = Cursors.WaitCursor
        cmdBPFelder.Enabled = False
        Protokoll.WriteEntry("**********************   büro+ Daten in Protokoll schreiben ****************************", 999)
        Protokoll.WriteEntry("", 999)
        ' The two counters are logged before the per-table data.
        Protokoll.WriteEntry("BPAnzahl_Freigeschalteter_Rabattgruppen: " & BPAnzahl_Freigeschalteter_Rabattgruppen.ToString, 999)
        Protokoll.WriteEntry("BPAnzahl_freigeschalteter_Preise: " & BPAnzahl_freigeschalteter_Preise.ToString, 999)
        ' An exception from any table stops the remaining ones; the bar stays at the number of
        ' tables finished and the error text is logged and shown.
        Try
            BPFelder2Protokoll(BPTabellenname_Auswahl.ARTIKEL)
            frmFortschrittsanzeige.PBarFortschritt.Value += 1
            BPFelder2Protokoll(BPTabellenname_Auswahl.ADRESSEN)
            frmFortschrittsanzeige.PBarFortschritt.Value += 1
            BPFelder2Protokoll(BPTabellenname_Auswahl.ANSCHRIFTEN)
            frmFortschrittsanzeige.PBarFortschritt.Value += 1
            BPFelder2Protokoll(BPTabellenname_Auswahl.ANSPRECHPARTNER)
            frmFortschrittsanzeige.PBarFortschritt.Value += 1
            BPFelder2Protokoll(BPTabellenname_Auswahl.VORGANG)
            frmFortschrittsanzeige.PBarFortschritt.Value += 1
            BPFelder2Protokoll(BPTabellenname_Auswahl.VORGANGPOSITION)
            frmFortschrittsanzeige.PBarFortschritt.Value += 1
        Catch ex As Exception
            bFehler = True
            Fehlertext = ex.Message
            Protokoll.WriteEntry("Fehler beim Schreiben der büro+ Daten ins Protokoll: " & ex.ToString, 999)
        End Try
        ' Reached after success or failure, so the window is hidden and the button re-enabled in
        ' both cases.
        Cursor.Current = Cursors.Default
        frmFortschrittsanzeige.Visible = False
        cmdBPFelder.Enabled = True
        If bFehler Then
            MessageBox.Show("Routine abgebrochen - nicht alle Daten wurden ins Protokoll geschrieben." & vbCrLf & Fehlertext)
        Else
            MessageBox.Show("Routine abgearbeitet - alle Daten ins Protokoll geschrieben.")
        End If
    End Sub

    Private Sub FrmEinstReorgDiag_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Only disposed if a cmdBPFelder click created it.
        If frmFortschrittsanzeige IsNot Nothing Then frmFortschrittsanzeige.Dispose()
    End Sub

    ''' <summary>
    ''' Each radio click reloads the grid with the matching query.
    ''' </summary>
    Private Sub RadZuweisungenunterschiedliche_Click(sender As Object, e As EventArgs) Handles radZuweisungenunterschiedliche.Click
        ShowZuweisung(1)
    End Sub

    Private Sub RadZuweisungenAlle_Click(sender As Object, e As EventArgs) Handles RadZuweisungenAlle.Click
        ShowZuweisung(0)
    End Sub
End Class
