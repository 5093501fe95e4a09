Imports Xunit
Imports ObveZo.My.MyProject

Public Class StartTests
    <Fact>
    Public Sub Start_fuehrt_ueber_die_Anmeldung_zum_Hauptfenster()
        Programm.Starten()
        Assert.Equal("Demo,admin", Ausfuehren(Function() Forms.FrmHauptForm.lblToolStripStatusAnmeldestatus.Text))
        Assert.False(Ausfuehren(Function() Forms.frmSplashScreen.Visible))
    End Sub
End Class
