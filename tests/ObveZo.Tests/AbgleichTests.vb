Imports Xunit
Imports System.Windows.Forms
Imports ObveZo.My.MyProject

Public Class AbgleichTests
    Private Shared Function Oeffnen() As ObveZo.FrmAbgleich
        Programm.Starten()
        Return Ausfuehren(Function()
                              FBSetProgrammParameter("APIPassword", FBProgramParameterType.PASSWORD, "standin-api-key")
                              FBSetProgrammParameter("PRECHECKOK", FBProgramParameterType.BOOLEAN, True)
                              FBHashProgrammParameter.Clear()
                              Dim f As New ObveZo.FrmAbgleich With {.TopLevel = False, .Parent = Forms.FrmHauptForm, .FormBorderStyle = FormBorderStyle.None}
                              f.Show()
                              Return f
                          End Function)
    End Function

    Private Shared Function Status(Tabelle As String) As String
        Return Ausfuehren(Function() String.Join(vbLf, DGVStatusDataset.Tables(Tabelle).Rows.Cast(Of DataRow).Select(Function(r) r("EREIGNIS").ToString)))
    End Function

    <Fact>
    Public Sub Artikel_hochladen()
        Dim f = Oeffnen()
        Threading.Thread.Sleep(2000)
        Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
        Dim s = Status("ARTIKEL")
        IO.File.WriteAllText("/tmp/t3/status.txt", s & vbLf & String.Join(vbLf, Meldungen))
        Assert.Contains("Artikelabgleich beendet", s)
    End Sub
End Class
