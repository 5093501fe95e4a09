Imports BpNT
''' <summary>Reads the first N records of an ERP table with all their fields and shows the time taken.</summary>
Public Class FrmEinstReorgBPSpeedtest

    Private Sub FrmEinstReorgBPSpeedtest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Protokoll.WriteEntry("Modul: Einstellungen->büro+ Speedtest wurde aufgerufen", 999)
        ComboAnzahlDatensätze.Items.AddRange({"100", "500", "1000", "5000"})
        Try
            ' A failure while listing the tables is only logged, and the combo keeps the names
            ' added so far.
            For Each Info As AutoDataSetInfo In BPapp.DataSetInfos
                ComboTabelle.Items.Add(Info.Name)
            Next
            ComboTabelle.SelectedItem = "Artikel"
        Catch ex As Exception
            Protokoll.WriteErrorEntry("büro+ Speedtest: " & ex.Message)
        End Try
    End Sub

    Private Sub CmdTestStart_Click(sender As Object, e As EventArgs) Handles cmdTestStart.Click
        ' Val reads only the leading number, so "500" gives 500 and text without a number gives 0.
        ' Zero is rejected on the next line.
        Dim Anzahl As Integer = CInt(Val(ComboAnzahlDatensätze.Text))
        If ComboTabelle.Text = "" OrElse Anzahl <= 0 Then Exit Sub
        Dim Gelesen As Integer = 0
        Cursor.Current = Cursors.WaitCursor
        txtAblauf.AppendText("Test mit " & Anzahl.ToString & " Datensätzen der Tabelle " & ComboTabelle.Text & " gestartet: " & Now & vbNewLine)
        ' The stopwatch first times opening the table. Restart then makes the second figure cover
        ' only the reading of records.
        Dim SW As Stopwatch = Stopwatch.StartNew
        Try
            Dim Daten As AutoDataSet = BPapp.DataSetInfos.Item(ComboTabelle.Text).CreateDataSet
            txtAblauf.AppendText("Tabelle öffnen: " & SW.ElapsedMilliseconds.ToString & " ms" & vbNewLine)
            SW.Restart()
            ' The bar's maximum is the requested count, so the updates at multiples of 100 stay
            ' within range.
            PBarFortschritt.Maximum = Anzahl
            Daten.First()
            ' Reading stops at the requested count or at the end of the table, whichever comes
            ' first. A table of 40 records tested with 100 reports 40.
            Do While Gelesen < Anzahl AndAlso Not Daten.Eof
                For Each Feld As AutoField In Daten.Fields
                    Try
                        ' Each field's Text is read and discarded, so the timing includes access
                        ' to every field. A field that throws is skipped, and one bad field does
                        ' not end the test.
                        Dim Wert As String = Feld.Text
                    Catch
                    End Try
                Next
                Gelesen += 1
                Daten.Next()
                ' Progress only every 100 records, to keep the display out of the measured time.
                If Gelesen Mod 100 = 0 Then PBarFortschritt.Value = Gelesen : PBarFortschritt.Refresh()
            Loop
            Meldung = Gelesen.ToString & " Datensätze lesen: " & SW.ElapsedMilliseconds.ToString & " ms"
            ' The per-record time is the elapsed time divided by the records read: 1000 records in
            ' 2500 ms give 2.5 ms, shown with two decimals. It is left out when nothing was read.
            If Gelesen > 0 Then Meldung &= " (" & (SW.ElapsedMilliseconds / Gelesen).ToString("0.00") & " ms je Datensatz)"
        Catch ex As Exception
            Meldung = "Fehler beim Speedtest: " & ex.Message
        End Try
        ' The bar is reset after both success and failure.
        PBarFortschritt.Value = 0
        Protokoll.WriteEntryProcedure("büro+ Speedtest " & ComboTabelle.Text & ": " & Meldung, 999)
        txtAblauf.AppendText(Meldung & vbNewLine & "--------------" & vbNewLine)
        Cursor.Current = Cursors.Default
    End Sub

End Class
