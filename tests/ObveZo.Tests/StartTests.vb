Imports Xunit
Imports ObveZo.My.MyProject

Public Class StartTests
    <Fact>
    Public Sub Start_fuehrt_ueber_die_Anmeldung_zum_Hauptfenster()
        Programm.Starten()
        ' Programm.Starten logs in as admin, so the status label then shows the two login values
        ' joined by a comma, and the splash screen has to be hidden by that time.
        Assert.Equal("Demo,admin", Ausfuehren(Function() Forms.FrmHauptForm.lblToolStripStatusAnmeldestatus.Text))
        Assert.False(Ausfuehren(Function() Forms.frmSplashScreen.Visible))
        ' The settings database's password is the INI file's FBPassword entry.
        Dim Ini = Ausfuehren(Function() ObveZo.CommonAppDataFolder & "\Datenbank\ObveZo.INI")
        ' The INI text is kept before the edit so that the Finally block can write it back and
        ' rebuild the connection string, which puts the original password back for later tests.
        Dim Alt = IO.File.ReadAllText(Ini)
        Try
            IO.File.WriteAllText(Ini, Alt.Replace("FBPassword=masterkey", "FBPassword=anderes"))
            Ausfuehren(Sub() ObveZo.FB_Database_Connectionstring())
            Assert.Equal("anderes", Ausfuehren(Function() ObveZo.FBcsb.Password))
        Finally
            IO.File.WriteAllText(Ini, Alt)
            Ausfuehren(Sub() ObveZo.FB_Database_Connectionstring())
        End Try
    End Sub
End Class
