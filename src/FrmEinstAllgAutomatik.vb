''' <summary>
''' Settings form for automatic behaviour. When shown, it fills the shutdown-time list with hourly
''' entries, fills the auto-close list with fixed numbers, and shows the date of the last full sync.
''' It then loads the saved field values from the APPPARAMETER section. On closing, it writes the
''' fields back to the same section.
''' </summary>
Public Class FrmEinstAllgAutomatik
    Private Sub FrmEinstAllgAutomatik_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Uses the same section name as the load in the Shown handler, so saved values are the
        ' ones loaded next time.
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstAllgAutomatik_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Protokoll.WriteEntry("Modul Einstellungen Automatik wurde aufgerufen", 999)

        'Uhrzeit Programm beenden vorbereiten
        ComboUhrzeitProgrammBeenden.Items.Clear()
        ' The counter runs from 0 to 23, giving 24 entries from "00:00" to "23:00".
        Dim i As Integer = 0
        Dim Item As String
        Do
            Item = i.ToString
            ' Pads single digits to two characters, e.g. 7 becomes "07:00".
            If Len(Item) = 1 Then
                Item = "0" & Item
            End If
            ComboUhrzeitProgrammBeenden.Items.Add(Item & ":00")
            i = i + 1
        Loop Until i = 24

        'Autoclose MessageBox
        ComboAutoCloseMessageBox.Items.Clear()

        ComboAutoCloseMessageBox.Items.Add(0)
        ComboAutoCloseMessageBox.Items.Add(30)
        ComboAutoCloseMessageBox.Items.Add(60)
        ComboAutoCloseMessageBox.Items.Add(120)
        ComboAutoCloseMessageBox.Items.Add(240)
        ComboAutoCloseMessageBox.Items.Add(300)
        ComboAutoCloseMessageBox.Items.Add(600)
        ComboAutoCloseMessageBox.Items.Add(1200)

        lblDBSyncLetzterGueltigerAbgleich.Text = "Der letzte komplette Abgleich war am: " & FBGetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, "APPPARAMETER", Nothing).ToString

        ' Runs after both lists are filled, so the loaded values find their items already in the
        ' combo boxes.
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)

    End Sub
End Class
