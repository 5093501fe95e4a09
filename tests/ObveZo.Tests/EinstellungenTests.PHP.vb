Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports ObveZo.My.MyProject

Partial Public Class EinstellungenTests
    ''' <summary>On the FTP page the user tests the access and then uploads the PHP scripts; returns the page.</summary>
    Private Shared Function PHP_Skripte_hochladen() As ObveZo.FrmEinstAllgFTP
        Programm.Starten()
        Ausfuehren(Sub()
                       ObveZo.FBSetProgrammParameter("APIPASSWORD", ObveZo.FBProgramParameterType.PASSWORD, "standin-api-key", "APPPARAMETER", Nothing)
                       ObveZo.FBHashProgrammParameter.Clear()
                       ObveZo.ShopwareAPIPassword = ""
                   End Sub)
        Dim f = FTP_testen()
        Ausfuehren(Sub() f.cmdPHPScriptUpload.PerformClick())
        Return f
    End Function

    ''' <summary>
    ''' The upload puts every script that ships with the program into the shop's connector folder (the
    ''' controllers into the frontend controllers' folder) with its size, without a message, and the test
    ''' that follows it reads the shop version.
    ''' </summary>
    <Fact>
    Public Sub FTP_Seite_laedt_die_PHP_Skripte_in_den_Shop()
        Dim Vorher = Meldungen.Count
        Dim f = PHP_Skripte_hochladen()
        Dim Ordner = "/srv/shopftp/engine/connectors/scswflex/" & Ausfuehren(Function() f.txtFTPCryptoFolder.Text) & "/"
        Dim Skripte = Directory.GetFiles(Ausfuehren(Function() ObveZo.CommonAppDataFolder).Replace("\", "/") & "/PHPSkripte")
        Assert.Equal(7, Skripte.Length)
        For Each Skript In Skripte
            Dim Ziel = If(Path.GetFileName(Skript).StartsWith("CS"), "/srv/shopftp/engine/Shopware/Controllers/Frontend/", Ordner) & Path.GetFileName(Skript)
            Assert.True(File.Exists(Ziel) AndAlso New FileInfo(Ziel).Length = New FileInfo(Skript).Length, Ziel)
        Next
        Assert.Equal("", NeueMeldungen(Vorher))
        Assert.EndsWith("dass der FTP Zugriff korrekt funktioniert.", Ausfuehren(Function() f.lblFTPVerbindungMeldung.Text))
    End Sub

    ''' <summary>After the upload the prerequisites check (media over FTP) finds each script and clears the shop cache through delete.cache41.php.</summary>
    <Fact>
    Public Sub Voraussetzungen_finden_die_PHP_Skripte_und_leeren_den_Shopcache()
        PHP_Skripte_hochladen()
        Dim Alt = Ausfuehren(Function() CStr(ObveZo.FBGetProgrammParameter("UseAPIMedienViaFTP", ObveZo.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)))
        Ausfuehren(Sub()
                       ObveZo.FBSetProgrammParameter("UseAPIMedienViaFTP", ObveZo.FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
                       ObveZo.FBSetProgrammParameter("ShopCache_Nie_Leeren", ObveZo.FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
                       CType(ObveZo.AnzeigeFormular, ObveZo.FrmEinstAllgemein).CmdExit.PerformClick()
                       Forms.FrmHauptForm.ToolStripMenuItemVoraussetzungenPrüfen.PerformClick()
                   End Sub)
        Dim p = Ausfuehren(Function() CType(ObveZo.AnzeigeFormular, ObveZo.FrmVoraussetzungenPrüfen))
        Try
            Ausfuehren(Sub() p.cmdprüfen.PerformClick())
            Dim Zeilen = Ausfuehren(Function() p.DGVBPCheck.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(1).Value) = "PHPSkripte").Select(Function(r) CStr(r.Cells(2).Value)).ToList())
            Assert.Equal(7, Zeilen.Where(Function(z) z.StartsWith("PHP Script: ") AndAlso z.EndsWith(" wurde gefunden.")).Count)
            Assert.Equal("Shopcache konnte geleert werden.", Zeilen.Last)
            Assert.Equal(8, Zeilen.Count)
        Finally
            Ausfuehren(Sub()
                           p.CmdExit.PerformClick()
                           ObveZo.FBSetProgrammParameter("UseAPIMedienViaFTP", ObveZo.FBProgramParameterType.STRING, Alt, "APPPARAMETER", Nothing)
                       End Sub)
        End Try
    End Sub
End Class
