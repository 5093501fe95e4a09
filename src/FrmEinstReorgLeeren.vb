Imports BpNT
''' <summary>
''' Clears the shop IDs that the sync stored in the ERP's selection fields (the field named by
''' each program parameter), after the user confirms.
''' </summary>
Public Class FrmEinstReorgLeeren

    ' Text shown, ERP table, program parameter that names the selection field holding the shop ID.
    Private ReadOnly Verknuepfungen(,) As String = {
        {"Artikel (Shopware Artikel-ID)", "Artikel", "BPARTSelFeld_SCSWWSHOPID"},
        {"Hersteller (Adressen)", "Adressen", "BPHSTADRSelFeld_SCSWWSHOPID"},
        {"Kunden (Adressen)", "Adressen", "BPAdrSelFeld"},
        {"Ansprechpartner Rechnungsanschrift", "Ansprechpartner", "BPAnspSelFeld_RE"},
        {"Ansprechpartner Lieferanschrift", "Ansprechpartner", "BPAnspSelFeld_LI"}}

    Private Sub FrmEinstReorgLeeren_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Protokoll.WriteEntry("Modul: Einstellungen->ID's leeren wurde aufgerufen", 999)
        ' Each row of Verknuepfungen becomes one list entry in the same order. A checked index in
        ' CmdLeeren_Click therefore addresses the same row of the array. Each entry shows the
        ' field name currently stored in the parameter.
        For i As Integer = 0 To Verknuepfungen.GetUpperBound(0)
            lstIDs.Items.Add(Verknuepfungen(i, 0) & " - " & StringNOTDBNull(FBGetProgrammParameter(Verknuepfungen(i, 2), FBProgramParameterType.STRING, "APPPARAMETER", Nothing), ""))
        Next
    End Sub

    Private Sub CmdLeeren_Click(sender As Object, e As EventArgs) Handles cmdLeeren.Click
        ' Nothing checked ends the click before the question is asked.
        If lstIDs.CheckedIndices.Count = 0 Then Exit Sub
        ' Button2 is the default, so Enter answers No.
        If MessageBox.Show("Sollen die Shopware IDs der gewählten Tabellen im büro+ wirklich gelöscht werden?", "IDs leeren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, 0, False) = DialogResult.No Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        For Each i As Integer In lstIDs.CheckedIndices
            Dim Tabelle As String = Verknuepfungen(i, 1)
            ' The field name is read again at click time and trimmed. An empty name only produces
            ' a message, and that table is skipped.
            Dim Feldname As String = StringNOTDBNull(FBGetProgrammParameter(Verknuepfungen(i, 2), FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
            Dim Anzahl As Integer = 0
            If Feldname = "" Then
                Meldung = Verknuepfungen(i, 0) & ": kein Selektionsfeld zugewiesen."
            Else
                Try
                    Dim Daten As AutoDataSet = BPapp.DataSetInfos.Item(Tabelle).CreateDataSet
                    Daten.First()
                    Do Until Daten.Eof
                        ' Only records with a non-blank value are changed, and only when
                        ' BPTabelle_Bearbeiten returns an empty string. Records for which it
                        ' returns text are left unchanged and are not counted.
                        If StringNOTDBNull(Daten.Fields(Feldname).Text, "").Trim <> "" AndAlso BPTabelle_Bearbeiten(Daten, Tabelle) = "" Then
                            Daten.Fields(Feldname).Text = ""
                            ' Each record is posted on its own. An error midway leaves the earlier
                            ' records cleared, and the message then reports the error without a
                            ' count.
                            Daten.Post()
                            Anzahl += 1
                        End If
                        Daten.Next()
                    Loop
                    Meldung = Verknuepfungen(i, 0) & ": " & Anzahl.ToString & " IDs im Feld " & Feldname & " gelöscht."
                Catch ex As Exception
                    Meldung = Verknuepfungen(i, 0) & ": Fehler beim Löschen im Feld " & Feldname & ": " & ex.Message
                End Try
                ' The article links of the database sync are rebuilt from scratch on the next sync.
                If Tabelle = "Artikel" Then
                    ' This runs even when clearing the Artikel field failed or found nothing,
                    ' because it sits after the Try.
                    FBDeleteTableContent("SYNC_N_ARTIKEL", Nothing)
                    FBDeleteTableContent("SYNC_S_ARTICLES", Nothing)
                    FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, New Date(1900, 1, 1), "APPPARAMETER", Nothing)
                End If
            End If
            ' One result line is logged and appended for each checked entry, in list order.
            Protokoll.WriteEntryProcedure(Meldung, 999)
            txtAblauf.AppendText(Meldung & vbNewLine)
        Next
        Cursor.Current = Cursors.Default
    End Sub

End Class
