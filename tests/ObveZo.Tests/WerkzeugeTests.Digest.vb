Imports System.IO
Imports Xunit

Partial Public Class WerkzeugeTests
    ''' <summary>With DigestAuth on the REST API test page the login reads the shop version, the test image is created, replaced and deleted, and a wrong key is refused.</summary>
    <Fact>
    Public Sub ApiTest_mit_DigestAuth()
        Programm.Starten()
        ' The API key is stored as a PASSWORD program parameter before the page is opened and its
        ' data is fetched.
        Ausfuehren(Sub() ObveZo.FBSetProgrammParameter("APIPASSWORD", ObveZo.FBProgramParameterType.PASSWORD, "standin-api-key", "APPPARAMETER", Nothing))
        Dim f = CType(Seite("FrmShopware5Rest_ApiTest"), ObveZo.FrmShopware5Rest_ApiTest)
        ' One 8x8 JPEG in a temp file serves as both the new image and its replacement.
        Dim Bild = Path.GetTempFileName
        Using b As New Drawing.Bitmap(8, 8)
            b.Save(Bild, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Ausfuehren(Sub()
                       f.CmdDatenHolen.PerformClick()
                       f.RadAuthDigest.Checked = True
                       f.CmdApiAnmeldung.PerformClick()
                   End Sub)
        ' The button's colour name and the output log are joined with ':', so one match checks
        ' both. (?s) lets .* cross line breaks, so only the order of the DigestAuth note and the
        ' version line matters.
        Assert.Matches("(?s)^LightGreen:.*über DigestAuth.*""version"": ""5\.7\.18""", Ausfuehren(Function() f.CmdApiAnmeldung.BackColor.Name & ":" & f.TxtAusgabeprotokoll.Text))
        Ausfuehren(Sub()
                       f.TxtBildNeuanlage.Text = Bild
                       f.TxtBildErsetzen.Text = Bild
                       f.CmdPictureUpload.PerformClick()
                   End Sub)
        Assert.Matches("(?s)^LightGreen:.*über DigestAuth.*Anlegen eines Bildes lautet: 201.*Ersetzen eines Bildes lautet: 200.*Löschen eines Bildes lautet: 200", Ausfuehren(Function() f.CmdPictureUpload.BackColor.Name & ":" & f.TxtAusgabeprotokoll.Text))
        Ausfuehren(Sub()
                       ' The password that was read from the log is cleared and a wrong one is
                       ' typed in. The login then has to end with a pink button and an HTTP 401
                       ' after the DigestAuth note.
                       f.TxtAPIPasswortAusProtokoll.Text = ""
                       f.TxtAPIPAsswort.Text = "falsch"
                       f.CmdApiAnmeldung.PerformClick()
                   End Sub)
        Assert.Matches("(?s)^LightPink:.*über DigestAuth.*HTTP status 401", Ausfuehren(Function() f.CmdApiAnmeldung.BackColor.Name & ":" & f.TxtAusgabeprotokoll.Text))
    End Sub
End Class
