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
End Module
