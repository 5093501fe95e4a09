Imports System.Windows.Forms
Imports ObveZo.My.MyProject

''' <summary>
''' Starts the program once per test run as a user does: the splash screen opens the login, the
''' login is answered with the ERP stand-in's user, and the main window opens.
''' </summary>
Public Module Programm
    Private Gestartet As Boolean

    Public Sub Starten()
        If Gestartet Then Return
        Gestartet = True
        Ausfuehren(Sub() Forms.frmSplashScreen.Show())
        If Not Warten(Function() Forms.FrmLogin.Visible) Then Throw New Exception("Die Anmeldung erscheint nicht: " & Ausfuehren(Function() String.Join(",", System.Windows.Forms.Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name & "=" & f.Visible))) & String.Join(" | ", Meldungen))
        Ausfuehren(Sub()
                       Forms.FrmLogin.txtBenutzer.Text = "admin"
                       Forms.FrmLogin.txtKennwort.Text = ""
                       Forms.FrmLogin.cmdAnmelden.PerformClick()
                   End Sub)
        If Not Warten(Function() Forms.FrmHauptForm.Visible, 120) Then Throw New Exception("Das Hauptfenster erscheint nicht: " & String.Join(" | ", Meldungen))
    End Sub

    ''' <summary>What the program's log holds after the entry Marke.</summary>
    Public Function Protokolltext(Marke As String) As String
        Dim Ordner = Ausfuehren(Function() ObveZo.CommonAppDataFolder).Replace("\", "/") & "/Protokoll"
        For Each Datei In New IO.DirectoryInfo(Ordner).GetFiles("Protokoll*.txt").Where(Function(d) d.LastWriteTime > Now.AddHours(-2))
            Using r As New IO.StreamReader(New IO.FileStream(Datei.FullName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
                Dim t = r.ReadToEnd
                If t.Contains(Marke) Then Return t.Substring(t.IndexOf(Marke))
            End Using
        Next
        Return ""
    End Function

    ''' <summary>Waits until the DB sync window can be closed, closing its timed notes as the user does.</summary>
    Public Function DBSync_fertig() As Boolean
        Return Warten(Function()
                          If Forms.FrmMessageboxTimer.Visible Then Forms.FrmMessageboxTimer.cmdButton.PerformClick()
                          Return Forms.FrmDBSync.Visible AndAlso Forms.FrmDBSync.cmdSchliessen.Enabled
                      End Function, 120)
    End Function
End Module
