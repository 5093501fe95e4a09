Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' The SQL page of FrmEinstReorgMySql for the program's own Firebird database.
''' </summary>
Public Class FrmEinstReorgFBSql
    Inherits FrmEinstReorgMySql

    Public Sub New()
        MyBase.New()
        Name = "FrmEinstReorgFBSql"
        Text = Name
        lblHeadline.Text = "Firebird Abfrage (ObveZo-Datenbank)"
    End Sub

    ''' <summary>
    ''' Uses an own connection, so a failing statement leaves the program's connection alone.
    ''' </summary>
    Protected Overrides Function SQL_Ausfuehren(ByVal SQL As String, ByVal NurLesen As Boolean, ByVal Tabelle As DataTable) As Integer
        Using Verbindung As New FbConnection(FBcsb.ToString)
            Verbindung.Open()
            Using Befehl As New FbCommand(SQL, Verbindung)
                If Not NurLesen Then Return Befehl.ExecuteNonQuery()
                Using Leser As FbDataReader = Befehl.ExecuteReader()
                    Tabelle.Load(Leser)
                End Using
            End Using
        End Using
        Return Tabelle.Rows.Count
    End Function
End Class
