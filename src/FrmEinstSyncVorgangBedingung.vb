' Lets the user pick which order statuses and payment statuses a transaction must have, using two
' checked list boxes filled from s_core_states rows of the groups 'state' and 'payment'. The
' selection is kept in two text boxes as star-separated tokens such as "BSTSTAT3*ZAHLSTAT…": Load
' reads those tokens to check list entries, and CheckChecked writes them back from the checked
' entries. CheckChecked runs after each key or mouse release in either list and again before
' closing, where the form fields are written with Pure_Formularfelder_Schreiben.
Imports PureComponents.EntrySet.Controls

Public Class FrmEinstSyncVorgangBedingung

    ''' <summary>
    ''' Rebuilding the tokens first makes the written values match the current checks.
    ''' </summary>
    Private Sub FrmEinstSyncVorgangAllgemein_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CheckChecked()
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstSyncVorgangAllgemein_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Outside the IDE the token text boxes shrink to zero size, so they stay on the form and
        ' keep their text but show nothing.
        If IsIde() = False Then
            txtBestellungBedingungZahlstatus.Size = New Size(0, 0)
            txtBestellungBedingungBestellstatus.Size = New Size(0, 0)
        End If

        Meldung = "Hier wird die Bedingung hinterlegt, die ein Vorgang haben muss, um überhaupt in büro+ übernommen zu werden." & vbCrLf
        Meldung &= "Beide Listen sind eine 'UND' Liste, d.h. Es muss gelten:" & vbCrLf
        Meldung &= "Der Vorgang ist 'offen' oder der Vorgang ist 'Teilweise abgeschlossen' usw." & vbCrLf
        Meldung &= "UND" & vbCrLf
        Meldung &= "Der Vorgang wurde 'teilweise in Rechnung gestellt' oder 'offen' usw."
        lblHinweis.Text = Meldung

        ' The token text boxes are parsed only after this call, further down.
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul: Einstellungen->Vorgang Bedingung wurde aufgerufen", 999)
        Dim Txt As String
        Dim sql As String
        Dim ids() As String
        Dim i, j As Integer
        Dim drow As DataRow
        sql = "Select * from s_core_states where s_core_states.group='state' order by id;"
        ' Both queries fill the table name "scorestates", so the state list is built from it
        ' before the payment query runs.
        MySQLFillDataset("scorestates", 470, "", sql, "")

        lboxBestellungBedingungBestellstatus.Items.Clear()
        For Each drow In MySQLDataset.Tables("scorestates").Rows
            Txt = drow("id").ToString + ": " + StripHTML(drow("description").ToString)
            lboxBestellungBedingungBestellstatus.Items.Add(Txt)
        Next drow
        For i = 0 To lboxBestellungBedingungBestellstatus.Items.Count - 1
            lboxBestellungBedingungBestellstatus.SetItemChecked(i, False)
        Next i
        ' Example "BSTSTAT12*" splits into "BSTSTAT12" and a trailing empty string. The length
        ' test skips the empty part and a bare prefix, and Mid from position 8 drops the seven
        ' prefix characters, leaving "12". The prefix text itself is not checked.
        ids = txtBestellungBedingungBestellstatus.Text.Split("*"c)
        For j = 0 To ids.Length - 1
            If ids(j).Length > 7 Then
                Txt = Mid(ids(j), 8)
                If IsNumeric(Txt) Then
                    For i = 0 To lboxBestellungBedingungBestellstatus.Items.Count - 1
                        ' Matching "12:" instead of "12" keeps id 1 from matching an entry for id
                        ' 12. Only the first match is checked.
                        If lboxBestellungBedingungBestellstatus.Items(i).ToString.StartsWith(Txt + ":") Then
                            lboxBestellungBedingungBestellstatus.SetItemChecked(i, True)
                            Exit For
                        End If
                    Next i
                End If
            End If
        Next j
        sql = "Select * from s_core_states where s_core_states.group='payment' order by id;"
        MySQLFillDataset("scorestates", 470, "", sql, "")
        lboxBestellungBedingungZahlstatus.Items.Clear()
        For Each drow In MySQLDataset.Tables("scorestates").Rows
            Txt = drow("id").ToString + ": " + StripHTML(drow("description").ToString)
            lboxBestellungBedingungZahlstatus.Items.Add(Txt)
        Next drow
        For i = 0 To lboxBestellungBedingungZahlstatus.Items.Count - 1
            lboxBestellungBedingungZahlstatus.SetItemChecked(i, False)
        Next i

        ids = txtBestellungBedingungZahlstatus.Text.Split("*"c)
        For j = 0 To ids.Length - 1
            ' "ZAHLSTAT" has eight characters, so the id starts at position 9. For example,
            ' "ZAHLSTAT17" gives "17".
            If ids(j).Length > 8 Then
                Txt = Mid(ids(j), 9)
                If IsNumeric(Txt) Then
                    For i = 0 To lboxBestellungBedingungZahlstatus.Items.Count - 1
                        If lboxBestellungBedingungZahlstatus.Items(i).ToString.StartsWith(Txt + ":") Then
                            lboxBestellungBedingungZahlstatus.SetItemChecked(i, True)
                            Exit For
                        End If
                    Next i
                End If
            End If
        Next j

    End Sub

    ''' <summary>
    ''' Each checked entry keeps only the text before its first colon, so "3: Offen" becomes
    ''' "BSTSTAT3*". Entries without a colon are dropped. Each token ends in a star, so an empty
    ''' selection leaves an empty text box.
    ''' </summary>
    Public Sub CheckChecked()
        Dim Txt As String = ""
        Dim checkz As Object
        txtBestellungBedingungBestellstatus.Text = ""
        For Each checkz In lboxBestellungBedingungBestellstatus.CheckedItems
            Txt = CStr(checkz)
            If InStr(Txt, ":") > 0 Then
                Txt = Microsoft.VisualBasic.Left(Txt, InStr(Txt, ":") - 1)
                txtBestellungBedingungBestellstatus.Text += "BSTSTAT" + Txt + "*"
            End If
        Next checkz
        txtBestellungBedingungZahlstatus.Text = ""
        For Each checkz In lboxBestellungBedingungZahlstatus.CheckedItems
            Txt = CStr(checkz)
            If InStr(Txt, ":") > 0 Then
                Txt = Microsoft.VisualBasic.Left(Txt, InStr(Txt, ":") - 1)
                txtBestellungBedingungZahlstatus.Text += "ZAHLSTAT" + Txt + "*"
            End If
        Next checkz

    End Sub

    ''' <summary>
    ''' These four handlers keep the token text boxes in step with changes made by mouse or
    ''' keyboard.
    ''' </summary>
    Private Sub LboxBestellungBedingungBestellstatus_KeyUp(sender As Object, e As KeyEventArgs) Handles lboxBestellungBedingungBestellstatus.KeyUp
        CheckChecked()
    End Sub

    Private Sub LboxBestellungBedingungBestellstatus_MouseUp(sender As Object, e As MouseEventArgs) Handles lboxBestellungBedingungBestellstatus.MouseUp
        CheckChecked()
    End Sub

    Private Sub LboxBestellungBedingungZahlstatus_KeyUp(sender As Object, e As KeyEventArgs) Handles lboxBestellungBedingungZahlstatus.KeyUp
        CheckChecked()
    End Sub

    Private Sub LboxBestellungBedingungZahlstatus_MouseUp(sender As Object, e As MouseEventArgs) Handles lboxBestellungBedingungZahlstatus.MouseUp
        CheckChecked()
    End Sub

    ''' <summary>
    ''' Clicking a visible token box, which happens only when running in the IDE, collapses it to
    ''' zero size.
    ''' </summary>
    Private Sub TxtBestellungBedingungBestellstatus_Click(sender As Object, e As EventArgs) Handles txtBestellungBedingungBestellstatus.Click
        txtBestellungBedingungBestellstatus.Size = New Size(0, 0)
    End Sub

    Private Sub TxtBestellungBedingungZahlstatus_Click(sender As Object, e As EventArgs) Handles txtBestellungBedingungZahlstatus.Click
        txtBestellungBedingungZahlstatus.Size = New Size(0, 0)
    End Sub
End Class
