' Builds a small statistics window when it loads: count queries on orders and articles, plus a
' best-seller query, are turned into text lines, shown in one label, and the form is sized around
' that label. Each query has its own Try, so a failing query shows "FEHLER" on its own line while
' the other lines still appear. Clicking the label closes the window.
Option Explicit On
Public Class FrmStatistik

    ''' <summary>
    ''' Order counts collect in ErgebnisText and article figures in ArtikelText. The two are joined
    ''' with a separator line only at the end.
    ''' </summary>
    Private Sub FrmStatistik_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim mySQL As String
        Dim SQL_RecCount As Integer
        Dim ErgebnisText As String
        Dim ArtikelText As String

        ' Orders whose ordernumber is '0' are left out of this total.
        mySQL = "SELECT COUNT(*) AS ANZ from s_order where ordernumber<>'0';"
        Try
            SQL_RecCount = MySQLGetRecordcount("s_order", mySQL)
            ErgebnisText = "Bestellungen gesamt: " & SQL_RecCount.ToString & vbNewLine
        Catch ex As Exception
            ErgebnisText = "Bestellungen gesamt: " & "FEHLER" & vbNewLine
        End Try

        mySQL = "SELECT COUNT(*) AS ANZ from s_order where date(s_order.ordertime) = current_date"
        Try
            SQL_RecCount = MySQLGetRecordcount("s_order", mySQL)
            ErgebnisText = ErgebnisText & "Bestellungen heute: " & SQL_RecCount.ToString & vbNewLine
        Catch ex As Exception
            ErgebnisText = ErgebnisText & "Bestellungen heute: " & "FEHLER" & vbNewLine
        End Try

        ' adddate(current_date,-7) is midnight seven days back. If today is day 10, every order
        ' placed after midnight at the start of day 3 counts, today included. No line break is
        ' added here because the separator line below supplies one.
        mySQL = "SELECT COUNT(*) AS ANZ from s_order where s_order.ordertime > adddate(current_date,-7)"
        Try
            SQL_RecCount = MySQLGetRecordcount("s_order", mySQL)
            ErgebnisText = ErgebnisText & "Bestellungen letzten 7 Tage: " & SQL_RecCount.ToString
        Catch ex As Exception
            ErgebnisText = ErgebnisText & "Bestellungen letzten 7 Tage: " & "FEHLER"
        End Try

        Try
            SQL_RecCount = MySQLGetRecordcount("s_articles_details", "")
            ArtikelText = "Artikel gesamt: " & SQL_RecCount.ToString & vbNewLine
        Catch ex As Exception
            ArtikelText = "Artikel gesamt: " & "FEHLER" & vbNewLine
        End Try

        ' The inner query counts order lines per article number. The outer query takes the row
        ' with the highest count, so number and count belong together.
        mySQL = "SELECT  `Anz` AS `Verkaufsanzahl`, `articleordernumber` FROM "
        mySQL = mySQL & " (SELECT count(*) AS `Anz`,`s_order_details`.`articleordernumber` FROM "
        mySQL = mySQL & " `s_order_details` where s_order_details.ordernumber<>'0' GROUP BY `s_order_details`.`articleordernumber` ORDER BY `anz` DESC"
        mySQL = mySQL & " ) as `a` ORDER BY `Anz` DESC LIMIT 1"
        Try
            ' The result is stored in the shared MySQLDataset under the table name "swstatistik",
            ' and the following lines read it from there.
            MySQLFillDataset("swstatistik", 490, "", mySQL, "")
            ' When there are no order lines, the query returns no row and the best-seller line is
            ' left out rather than marked FEHLER.
            If MySQLDataset.Tables("swstatistik").Rows.Count > 0 Then
                Try
                    ' If reading either column fails, the inner Try swallows the error and the
                    ' line is left out.
                    ArtikelText = ArtikelText & "meistverkaufter Artikel: " & MySQLDataset.Tables("swstatistik").Rows(0).Item("articleordernumber").ToString & " (" & MySQLDataset.Tables("swstatistik").Rows(0).Item("Verkaufsanzahl").ToString & ")"
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ArtikelText = ArtikelText & "meistverkaufter Artikel: " & "FEHLER"
        End Try

        lblStatistik.Text = ErgebnisText & vbNewLine & "------------------" & vbNewLine & ArtikelText
        lblStatistik.Left = 0
        lblStatistik.Top = 0
        ' The form's size is taken from the label after its text is set, with 20 and 40 pixels
        ' added.
        Me.Width = lblStatistik.Width + 20
        Me.Height = lblStatistik.Height + 40
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow

        ' This keeps the window from opening to the left of or above the main form, shifting it in
        ' by 30 and 50 pixels from the main form's edge.
        If Me.Left < FrmHauptForm.Left Then
            Me.Left = FrmHauptForm.Left + 30
        End If
        If Me.Top < FrmHauptForm.Top Then
            Me.Top = FrmHauptForm.Top + 50
        End If

    End Sub

    ''' <summary>
    ''' The label fills the window, so clicking the text dismisses it.
    ''' </summary>
    Private Sub LblStatistik_Click(sender As Object, e As EventArgs) Handles lblStatistik.Click
        Me.Close()
    End Sub
End Class
