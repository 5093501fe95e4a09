' Configures the article-image watermark, made of a text part and a logo graphic, and shows a live
' preview on a sample image. On load, the form fills its combos from the article table and
' restores its fields under "APPPARAMETER". It then sets the radio groups from hidden text boxes,
' which hold the font, colours, positions and logo number that get saved. Each radio click writes
' its digit back into those text boxes. Nearly every change ends in cmdVorschau, which copies the
' current settings into Wasserzeichen and renders the result into PBBild via
' WasserzeichenEinbinden. Article images and logos are extracted to BILD.* and LOGO.* in
' TempOrdner_Artikel and read into memory; on closing, the form releases the image, deletes
' BILD.JPG and writes the fields back.
Imports System.IO
Public Class FrmEinstSyncArtikWasserzeichen
    ''' <summary>
    ''' Holds "RES" while the built-in resource image is shown; otherwise it holds the full path of
    ''' the last file extracted, either the article image or the mandant logo.
    ''' </summary>
    Dim Bildherkunft As String
    ''' <summary>
    ''' The preview image is disposed before the temp file is deleted, and the fields are saved only
    ''' as the last step, so the hidden text boxes are persisted with their final values.
    ''' </summary>
    Private Sub FrmEinstSyncArtikBilderWasserzeichen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Dateiname As String = TempOrdner_Artikel & "\BILD.JPG"

        ' Creates the temp folder if it is missing, so the existence check and delete below run
        ' against a real path.
        If My.Computer.FileSystem.DirectoryExists(TempOrdner_Artikel) = False Then
            My.Computer.FileSystem.CreateDirectory(TempOrdner_Artikel)
        End If

        If (Me.PBOriginal.Image Is Nothing) = False Then
            Try
                ' A failing Dispose is ignored; the reference is cleared either way.
                Me.PBOriginal.Image.Dispose()
            Catch ex As Exception

            End Try

            Me.PBOriginal.Image = Nothing
        End If

        ' Only BILD.JPG is removed here, while cmdBildLaden deletes every BILD.* file; any delete
        ' error is swallowed so closing always reaches the save step.
        Try
            If (IO.File.Exists(Dateiname) = True) Then
                Kill(Dateiname)
            End If
        Catch ex As Exception
            ' Lösch Problem
        End Try

        ' Persists all form fields, including the zero-sized text boxes that carry positions, font
        ' string, colour ARGB values and logo number.
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstSyncArtikBilderWasserzeichen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim I As Integer = 0
        Dim AnzBilderFound As Integer = 0
        Dim i1 As New Stopwatch()
        Dim BildCnt As Integer = 0

        ' Outside the IDE, the storage text boxes are shrunk to zero size; they stay on the form
        ' so their Text is still loaded and saved.
        If (IsIde() = False) Then
            txtWatermark_Text_Font.Size = New System.Drawing.Size(0, 0)
            txtWatermark_Text_Fontcolor.Size = New System.Drawing.Size(0, 0)
            txtWatermark_Text_Position.Size = New System.Drawing.Size(0, 0)
            txtWatermark_LOGONR.Size = New System.Drawing.Size(0, 0)
            txtWatermark_Graphic_Position.Size = New System.Drawing.Size(0, 0)
            txtWatermark_Graphic_Transparency_Color.Size = New System.Drawing.Size(0, 0)
        End If

        ' The preview starts on the resource image until an article image is loaded.
        Bildherkunft = "RES"

        Me.ComboWatermark_BildNr.Items.Clear()

        ' Adds one entry per enabled article image, named "Bild 1", "Bild 2", and so on;
        ' cmdBildLaden later parses the number back out of this text.
        For BildCnt = 1 To BPAnzahl_freigeschalteter_Artikelbilder
            Try
                Me.ComboWatermark_BildNr.Items.Add("Bild " & BildCnt.ToString)
            Catch ex As Exception
            End Try
        Next
        ' Selecting index 0 requires the loop above to have added at least one entry, so
        ' BPAnzahl_freigeschalteter_Artikelbilder must be at least 1.
        Me.ComboWatermark_BildNr.SelectedIndex = 0

        Me.PBOriginal.Image = My.Resources.Resources.Wasserzeichen

        Me.ComboWatermark_BPARTNR.Items.Clear()
        ' Walks the articles in "Nr" order and offers up to 10 article numbers that have an image,
        ' scanning no more than 100 records; for example, 3 hits in the first 100 records give 3
        ' entries.
        BPArtikel.Indices.Item("Nr").Select()
        BPArtikel.First()
        Do While BPArtikel.Eof = False And I < 100 And AnzBilderFound < 10
            ' An ImageType of -1 in the "Bild" field is treated as no image, so that article is
            ' skipped.
            If CType(BPArtikel.Fields.Item("Bild").GetEditObject(CType(4, BpNT.EditTyp)), BpNT.IAutoImage).ImageType <> -1 Then
                ' Reads the article number of the current record through BPARTIKEL_ARTNR, which
                ' cmdBildLaden also uses as the key field for GotoKey.
                Me.ComboWatermark_BPARTNR.Items.Add(StringNOTDBNull(BPARTIKEL_ARTNR.Text, ""))
                AnzBilderFound = AnzBilderFound + 1
            End If
            BPArtikel.Next()
            I = I + 1
        Loop
        ' Runs after both combos are filled and before the Select Case blocks below, because those
        ' blocks read the text boxes this call fills; if this changes txtWatermark_LOGONR, its
        ' TextChanged handler fetches the logo at this point.
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)

        Try
            ' Rebuilds the text font from the stored string; if the string cannot be parsed, the
            ' designer font stays.
            txtWatermark_Text.Font = String2Font(txtWatermark_Text_Font.Text)
        Catch ex As Exception
        End Try

        ' An empty colour field becomes "0" so that CInt below has a number; ARGB 0 is fully
        ' transparent black.
        If txtWatermark_Graphic_Transparency_Color.Text = "" Then
            txtWatermark_Graphic_Transparency_Color.Text = "0"
        End If

        ' The stored value is a signed ARGB integer, as written by the colour dialog handler; a
        ' non-numeric value would make CInt throw here.
        pbWatermark_Graphic_TransparencyColor.BackColor = Color.FromArgb(CInt(txtWatermark_Graphic_Transparency_Color.Text))

        ' All nine graphic-position buttons are cleared first; a stored value outside "1" to "9"
        ' leaves none of them checked and keeps the text unchanged.
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        Select Case txtWatermark_Graphic_Position.Text
            Case "1"
                RadWZBPosition1.Checked = True
            Case "2"
                RadWZBPosition2.Checked = True
            Case "3"
                RadWZBPosition3.Checked = True
            Case "4"
                RadWZBPosition4.Checked = True
            Case "5"
                RadWZBPosition5.Checked = True
            Case "6"
                RadWZBPosition6.Checked = True
            Case "7"
                RadWZBPosition7.Checked = True
            Case "8"
                RadWZBPosition8.Checked = True
            Case "9"
                RadWZBPosition9.Checked = True
            Case Else

        End Select


        ' The same scheme applies to the text position; setting Checked from code does not raise
        ' Click, so the click handlers do not rewrite the text boxes during loading.
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        Select Case txtWatermark_Text_Position.Text
            Case "1"
                RadPosition1.Checked = True
            Case "2"
                RadPosition2.Checked = True
            Case "3"
                RadPosition3.Checked = True
            Case "4"
                RadPosition4.Checked = True
            Case "5"
                RadPosition5.Checked = True
            Case "6"
                RadPosition6.Checked = True
            Case "7"
                RadPosition7.Checked = True
            Case "8"
                RadPosition8.Checked = True
            Case "9"
                RadPosition9.Checked = True
            Case Else

        End Select

        ' For the logo number, any unknown value checks button 1, but txtWatermark_LOGONR keeps
        ' its stored text.
        RadWZBMandLogo1.Checked = False
        RadWZBMandLogo2.Checked = False
        RadWZBMandLogo3.Checked = False
        Select Case txtWatermark_LOGONR.Text
            Case "1"
                RadWZBMandLogo1.Checked = True
            Case "2"
                RadWZBMandLogo2.Checked = True
            Case "3"
                RadWZBMandLogo3.Checked = True
            Case Else
                RadWZBMandLogo1.Checked = True
        End Select

        Me.Refresh()

        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Wasserzeichen wurde aufgerufen", 999)
    End Sub

    ''' <summary>
    ''' Resets the preview source to the built-in image and deletes the extracted BILD.JPG, ignoring
    ''' a missing file, then redraws the preview.
    ''' </summary>
    Private Sub CmdStandardbild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStandardbild.Click
        Dim Dateiname As String
        If (Me.PBOriginal.Image Is Nothing) = False Then
            Try
                Me.PBOriginal.Image.Dispose()
            Catch ex As Exception

            End Try

            Me.PBOriginal.Image = Nothing
        End If

        Dateiname = TempOrdner_Artikel & "\BILD.JPG"
        Try
            Kill(Dateiname)
        Catch ex As Exception

        End Try


        Bildherkunft = "RES"

        Me.PBOriginal.Image = My.Resources.Resources.Wasserzeichen
        Me.cmdVorschau.PerformClick()
    End Sub

    ''' <summary>
    ''' Every text-position handler follows this pattern: it stores its digit as the saved
    ''' TEXT_POSITION, checks only its own button, and redraws only when the text watermark is
    ''' enabled.
    ''' </summary>
    Private Sub RadPosition1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition1.Click
        txtWatermark_Text_Position.Text = "1"
        RadPosition1.Checked = True
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub

    Private Sub RadPosition2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition2.Click
        txtWatermark_Text_Position.Text = "2"
        RadPosition1.Checked = False
        RadPosition2.Checked = True
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub

    Private Sub RadPosition3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition3.Click
        txtWatermark_Text_Position.Text = "3"
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = True
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadPosition4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition4.Click
        txtWatermark_Text_Position.Text = "4"
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = True
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadPosition5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition5.Click
        txtWatermark_Text_Position.Text = "5"
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = True
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadPosition6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition6.Click
        txtWatermark_Text_Position.Text = "6"
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = True
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadPosition7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition7.Click
        txtWatermark_Text_Position.Text = "7"
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = True
        RadPosition8.Checked = False
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadPosition8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition8.Click
        txtWatermark_Text_Position.Text = "8"
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = True
        RadPosition9.Checked = False
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadPosition9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPosition9.Click
        txtWatermark_Text_Position.Text = "9"
        RadPosition1.Checked = False
        RadPosition2.Checked = False
        RadPosition3.Checked = False
        RadPosition4.Checked = False
        RadPosition5.Checked = False
        RadPosition6.Checked = False
        RadPosition7.Checked = False
        RadPosition8.Checked = False
        RadPosition9.Checked = True
        If chkWatermark_use_Text.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' The dialog opens with the current font and colour; after a confirmed choice, both are stored
    ''' as text in the hidden fields so they survive saving.
    ''' </summary>
    Private Sub CmdSchriftart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchriftart.Click
        FontDialog.ShowColor = True
        FontDialog.Font = txtWatermark_Text.Font
        FontDialog.Color = txtWatermark_Text.ForeColor
        ' Show the dialog.
        If FontDialog.ShowDialog() <> DialogResult.Cancel Then
            ' Set the font of the text to the
            ' font the user selected.
            txtWatermark_Text.Font = FontDialog.Font
            txtWatermark_Text.ForeColor = FontDialog.Color
            ' An ARGB of -1 is opaque white (0xFFFFFFFF), so the text box switches to a black
            ' background to keep white text visible; any other colour gets white.
            If FontDialog.Color.ToArgb = -1 Then
                txtWatermark_Text.BackColor = Color.Black
            Else
                txtWatermark_Text.BackColor = Color.White
            End If
            txtWatermark_Text_Font.Text = Font2String(FontDialog.Font)
            ' The colour is stored as its signed ARGB integer, converted implicitly to text.
            txtWatermark_Text_Fontcolor.Text = FontDialog.Color.ToArgb

            Me.cmdVorschau.PerformClick()
        End If

    End Sub
    ''' <summary>
    ''' Loads the selected image of the selected article into the preview: it positions the article
    ''' table, clears old BILD.* files, extracts the image, reads it into memory and redraws.
    ''' </summary>
    Private Sub CmdBildLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBildLaden.Click
        Dim BPBildstruktur As BPBildstruktur
        Dim Dateiname As String
        Dim I As Integer
        Dim ISBildLoeschbar As Boolean

        ' Any active range is cancelled and the "Nr" index is selected before the key search; the
        ' extraction below runs with SET_MitGotoKeySuche = False, so this positioning has to come
        ' first.
        BPArtikel.First()
        If BPArtikel.IsRanged = True Then
            BPArtikel.CancelRange()
        End If
        BPArtikel.Indices.Item("Nr").Select()
        BPArtikel.SetKey()
        BPARTIKEL_ARTNR.AsString = Me.ComboWatermark_BPARTNR.Text


        ' An unknown article number stops here with a log entry and a message, and the current
        ' preview stays as it was.
        If (BPArtikel.GotoKey() = False) Then
            Meldung = "Der Artikel mit der Nummer: " & Me.ComboWatermark_BPARTNR.Text & " wurde nicht gefunden."
            Protokoll.WriteEntry("Wasserzeichen: cmdBildLaden_Click: " & Meldung, 999)
            MessageBox.Show(Meldung, "Artikel nicht gefunden.", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False)
            Exit Sub
        End If

        ' The wildcard makes Kill delete every extracted BILD file, whatever its extension.
        Dateiname = TempOrdner_Artikel & "\BILD.*"

        I = 0
        ISBildLoeschbar = False
        ' The delete is retried up to 150 times, 100 ms apart, so it gives up after about 15
        ' seconds.
        Do Until ISBildLoeschbar = True Or I >= 150
            Try
                Kill(Dateiname)
                ISBildLoeschbar = True

            Catch UACException As System.Exception
                If (UACException.GetType.ToString = "System.IO.FileNotFoundException") Then
                    Exit Do
                Else
                    System.Threading.Thread.Sleep(100)
                    ' Any other error is taken as a lock on the file; the preview image is
                    ' released before the next attempt.
                    If (Me.PBOriginal.Image Is Nothing) = False Then
                        Me.PBOriginal.Image.Dispose()
                    End If
                    Me.PBOriginal.Image = Nothing
                    I = I + 1
                End If

            End Try
        Loop
        ' This branch is reached only after all 150 attempts fail; it logs an error and falls back
        ' to the resource image without a message box.
        If ISBildLoeschbar = False And I = 150 Then
            Meldung = "Das Bild " & Dateiname & " kann nicht gelöscht werden."
            Protokoll.WriteErrorEntry("Wasserzeichen: cmdBildLaden_Click: " & Meldung)
            Bildherkunft = "RES"
            Me.PBOriginal.Image = My.Resources.Resources.Wasserzeichen
            Exit Sub
        End If
        BPBildstruktur = New BPBildstruktur
        BPBildstruktur.SET_Speicherort_mit_Name_ohne_Endung = TempOrdner_Artikel & "\BILD"
        ' Takes the number after the first space of the combo text; for "Bild 3", InStr gives 5,
        ' Mid gives " 3" and Val gives 3.
        BPBildstruktur.SET_Bildnummer = CInt(Val(Mid(Me.ComboWatermark_BildNr.Text, InStr(Me.ComboWatermark_BildNr.Text, " "))))
        BPBildstruktur.SET_Tabellenname = BPTabellenname_Auswahl.ARTIKEL
        BPBildstruktur.SET_IDFeld = ""
        BPBildstruktur.SET_MitGotoKeySuche = False
        ' The returned structure carries the image type, an error text and the written file name
        ' with its extension.
        BPBildstruktur = BPBild_extrahieren(BPBildstruktur)
        ' An EMPTY image type is checked before the error text; both cases stop with a message and
        ' leave the preview unchanged.
        If BPBildstruktur.GET_Bildtyp = BPBildType.EMPTY Then
            ' kein Bild zu laden
            Meldung = "Das " & Me.ComboWatermark_BildNr.Text & " zu dem Artikel '" & Me.ComboWatermark_BPARTNR.Text & "' existiert nicht. "
            Protokoll.WriteEntry("Wasserzeichen: Bild laden: " & Meldung, 999)
            MessageBox.Show(Meldung, "Kein Bild", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop, System.Windows.Forms.MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False)
            Exit Sub

        ElseIf BPBildstruktur.GET_Fehlermeldung <> "" Then
            Meldung = "Das " & Me.ComboWatermark_BildNr.Text & " zu dem Artikel " & Me.ComboWatermark_BPARTNR.Text & " existiert nicht. " & BPBildstruktur.GET_Fehlermeldung
            Protokoll.WriteEntry("Wasserzeichen: Bild laden: " & Meldung, 999)
            MessageBox.Show(Meldung, "Kein Bild", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop, System.Windows.Forms.MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False)
            Exit Sub
        End If
        ' Clears write protection on the extracted file before it is read.
        RemoveWriteProtection(BPBildstruktur.GET_Bildname_mit_Endung)

        If (Me.PBOriginal.Image Is Nothing) = False Then
            Try
                Me.PBOriginal.Image.Dispose()
            Catch ex As Exception

            End Try

            Me.PBOriginal.Image = Nothing
        End If
        ' Workaround, um das File sofort zugänglich zu haben, da ReharInsert noch einen Lock hält.
        Me.PBOriginal.Image = Image.FromStream(New MemoryStream(My.Computer.FileSystem.ReadAllBytes(BPBildstruktur.GET_Bildname_mit_Endung)))

        Bildherkunft = BPBildstruktur.GET_Bildname_mit_Endung

        Me.cmdVorschau.PerformClick()
    End Sub

    ''' <summary>
    ''' Copies every current setting into Wasserzeichen, renders a fresh preview into PBBild and
    ''' disposes the previous one; the radio buttons, checkboxes, combos and loaders all trigger
    ''' this method through PerformClick.
    ''' </summary>
    Private Sub CmdVorschau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVorschau.Click
        ' Until a text transparency is chosen, the whole preview is skipped, so every PerformClick
        ' trigger does nothing.
        If (ComboWatermark_Text_Transparency.Text <> "") Then
            Cursor.Current = Cursors.WaitCursor
            ' The font is re-applied from its stored string before the text box is handed over as
            ' WATERMARK_TEXT.
            txtWatermark_Text.Font = String2Font(txtWatermark_Text_Font.Text)
            Wasserzeichen.TEXT_TRANSPARENCY = ComboWatermark_Text_Transparency.Text
            Wasserzeichen.WATERMARK_TEXT = txtWatermark_Text
            Wasserzeichen.TEXT_POSITION = txtWatermark_Text_Position.Text
            ' PBOriginal.Image must be set at this point; the rendering works on a clone, so the
            ' displayed original is not modified.
            Wasserzeichen.Originalbild = CType(PBOriginal.Image.Clone, Bitmap)
            If IsNothing(PBoxWZB.Image) = False Then
                Wasserzeichen.LOGOBILD = CType(PBoxWZB.Image.Clone, Bitmap)
            Else
                Wasserzeichen.LOGOBILD = Nothing
            End If
            ' The transparency colour comes from the swatch's BackColor, which Load and the colour
            ' dialog keep in sync with the stored ARGB text.
            Wasserzeichen.GRAPHIC_TRANSPARENCY_COLOR = pbWatermark_Graphic_TransparencyColor.BackColor
            Wasserzeichen.GRAPHIC_TRANSPARENCY = ComboWatermark_Graphic_Transparency.Text
            Wasserzeichen.GRAPHIC_POSITION = txtWatermark_Graphic_Position.Text

            Wasserzeichen.GRAPHIC_CONVERT2GREY = chkWatermark_Graphic_Convert2Grey.Checked
            Wasserzeichen.GRAPHIC_SCALE = Convert.ToInt32(Me.NUDWatermark_Graphic_Scale.Value)

            ' The graphic is used only when its checkbox is ticked and a logo image is actually
            ' loaded into PBoxWZB.
            If (chkWatermark_use_Graphic.Checked = True And IsNothing(PBoxWZB.Image) = False) Then
                Wasserzeichen.USE_GRAPHIC = True
            Else
                Wasserzeichen.USE_GRAPHIC = False
            End If


            If (chkWatermark_use_Text.Checked = True) Then
                Wasserzeichen.USE_TEXT = True
            Else
                Wasserzeichen.USE_TEXT = False
            End If

            ' The old preview is disposed only after the new one is assigned, and only if a
            ' different instance was returned, so the displayed image is never disposed.
            Dim AltesBild As Image = Me.PBBild.Image
            Me.PBBild.Image = WasserzeichenEinbinden()
            If (AltesBild Is Nothing) = False AndAlso (AltesBild Is Me.PBBild.Image) = False Then
                AltesBild.Dispose()
            End If

            ' Afterwards the text box is set back to the saved font string.
            txtWatermark_Text.Font = String2Font(txtWatermark_Text_Font.Text)

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Leaving the watermark text box redraws the preview with the edited text.
    ''' </summary>
    Private Sub TxtWasserzeichenBeschriftung_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWatermark_Text.LostFocus
        Me.cmdVorschau.PerformClick()
    End Sub
    Private Sub ComboWasserzeichenTransparenz_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboWatermark_Text_Transparency.SelectedIndexChanged
        Me.cmdVorschau.PerformClick()
    End Sub

    ''' <summary>
    ''' Fires whenever the logo number text changes, from the logo radio buttons or from field
    ''' loading; if the number does not change, no reload happens.
    ''' </summary>
    Private Sub TxtWatermark_LOGONR_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWatermark_LOGONR.TextChanged
        Cursor.Current = Cursors.WaitCursor
        Dim Dateiname As String
        Dim BPBildstruktur As BPBildstruktur
        ' The previous logo is always released, even if the graphic is disabled, so PBoxWZB is
        ' empty in that case.
        If (Me.PBoxWZB.Image Is Nothing) = False Then
            Try
                Me.PBoxWZB.Image.Dispose()
            Catch ex As Exception

            End Try

            Me.PBoxWZB.Image = Nothing
        End If
        If chkWatermark_use_Graphic.Checked = True Then
            BPMandant.First()
            ' Older LOGO files of any extension are deleted first, and only when at least one
            ' exists; delete errors are ignored.
            Dateiname = TempOrdner_Artikel & "\LOGO.*"
            If (IO.Directory.Exists(TempOrdner_Artikel) AndAlso IO.Directory.GetFiles(TempOrdner_Artikel, "LOGO.*").Length > 0) Then
                Try
                    Kill(Dateiname)
                Catch ex As Exception

                End Try
            End If

            Dateiname = TempOrdner_Artikel & "\LOGO"
            BPBildstruktur = New BPBildstruktur
            ' Starts at logo 1; the text values "1", "2" and "3" select that number, and any other
            ' text keeps 1.
            BPBildstruktur.SET_Bildnummer = 1
            If txtWatermark_LOGONR.Text = "1" Then
                BPBildstruktur.SET_Bildnummer = 1
            End If
            If txtWatermark_LOGONR.Text = "2" Then
                BPBildstruktur.SET_Bildnummer = 2
            End If
            If txtWatermark_LOGONR.Text = "3" Then
                BPBildstruktur.SET_Bildnummer = 3
            End If
            ' The logo is fetched from the MANDANT table with ID field "1".
            BPBildstruktur.SET_IDFeld = "1"
            BPBildstruktur.SET_Tabellenname = BPTabellenname_Auswahl.MANDANT
            BPBildstruktur.SET_Speicherort_mit_Name_ohne_Endung = Dateiname
            BPBildstruktur = BPBild_extrahieren(BPBildstruktur)

            If BPBildstruktur.GET_Bildtyp = BPBildType.EMPTY Then
                ' kein Bild zu laden
                Meldung = "Das Logo " & txtWatermark_LOGONR.Text & " des Mandanten existiert nicht."
                MessageBox.Show(Meldung, "Kein Logo", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop, System.Windows.Forms.MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False)
                ' On a missing logo, the graphic checkbox is cleared, which raises its
                ' CheckedChanged handler and redraws the preview without a graphic.
                chkWatermark_use_Graphic.Checked = False

            ElseIf BPBildstruktur.GET_Fehlermeldung <> "" Then
                Meldung = "Das Logo " & txtWatermark_LOGONR.Text & " des Mandanten existiert nicht." & BPBildstruktur.GET_Fehlermeldung
                MessageBox.Show(Meldung, "Kein Logo", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop, System.Windows.Forms.MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False)
                chkWatermark_use_Graphic.Checked = False

            Else
                RemoveWriteProtection(BPBildstruktur.GET_Bildname_mit_Endung)

                ' Workaround, um das File sofort zugänglich zu haben, da ReharInsert noch einen Lock hält.
                Dim fs As FileStream
                ' The whole file is read into memory and the FileStream closed, so the displayed
                ' logo does not keep the file open.
                fs = File.Open(BPBildstruktur.GET_Bildname_mit_Endung, FileMode.Open)
                Dim Bild As Image
                Bild = Image.FromStream(New MemoryStream(New BinaryReader(fs).ReadBytes(CInt(fs.Length))))
                fs.Close()
                Me.PBoxWZB.Image = Bild


                ' Bildherkunft now points to the logo file rather than the article image.
                Bildherkunft = BPBildstruktur.GET_Bildname_mit_Endung
                If chkWatermark_use_Graphic.Checked = True Then
                    Me.cmdVorschau.PerformClick()
                End If
            End If
            ' The default cursor is restored only inside this branch; when the graphic is
            ' disabled, the method ends after clearing the logo.
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Writes the logo number into txtWatermark_LOGONR, whose TextChanged handler does the actual
    ''' fetch and preview; clicking the already selected logo does not reload it.
    ''' </summary>
    Private Sub RadWZBMandLogo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBMandLogo1.Click
        txtWatermark_LOGONR.Text = "1"
        RadWZBMandLogo1.Checked = True
        RadWZBMandLogo2.Checked = False
        RadWZBMandLogo3.Checked = False
    End Sub
    Private Sub RadWZBMandLogo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBMandLogo2.Click
        txtWatermark_LOGONR.Text = "2"
        RadWZBMandLogo1.Checked = False
        RadWZBMandLogo2.Checked = True
        RadWZBMandLogo3.Checked = False
    End Sub
    Private Sub RadWZBMandLogo3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBMandLogo3.Click
        txtWatermark_LOGONR.Text = "3"
        RadWZBMandLogo1.Checked = False
        RadWZBMandLogo2.Checked = False
        RadWZBMandLogo3.Checked = True
    End Sub

    ''' <summary>
    ''' The graphic-position handlers mirror the text-position ones: they store the digit as
    ''' GRAPHIC_POSITION and redraw only when the graphic is enabled.
    ''' </summary>
    Private Sub RadWZBPosition1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition1.Click
        txtWatermark_Graphic_Position.Text = "1"
        RadWZBPosition1.Checked = True
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub

    Private Sub RadWZBPosition2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition2.Click
        txtWatermark_Graphic_Position.Text = "2"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = True
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub

    Private Sub RadWZBPosition3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition3.Click
        txtWatermark_Graphic_Position.Text = "3"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = True
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadWZBPosition4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition4.Click
        txtWatermark_Graphic_Position.Text = "4"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = True
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadWZBPosition5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition5.Click
        txtWatermark_Graphic_Position.Text = "5"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = True
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadWZBPosition6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition6.Click
        txtWatermark_Graphic_Position.Text = "6"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = True
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadWZBPosition7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition7.Click
        txtWatermark_Graphic_Position.Text = "7"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = True
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadWZBPosition8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition8.Click
        txtWatermark_Graphic_Position.Text = "8"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = True
        RadWZBPosition9.Checked = False
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub
    Private Sub RadWZBPosition9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadWZBPosition9.Click
        txtWatermark_Graphic_Position.Text = "9"
        RadWZBPosition1.Checked = False
        RadWZBPosition2.Checked = False
        RadWZBPosition3.Checked = False
        RadWZBPosition4.Checked = False
        RadWZBPosition5.Checked = False
        RadWZBPosition6.Checked = False
        RadWZBPosition7.Checked = False
        RadWZBPosition8.Checked = False
        RadWZBPosition9.Checked = True
        If chkWatermark_use_Graphic.Checked = True Then
            cmdVorschau.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Opens a colour dialog on the current swatch colour; on OK, the swatch and the stored ARGB
    ''' text are updated together, for example pure red is stored as -65536.
    ''' </summary>
    Private Sub PbWZBTransparenzfarbe_Click(sender As System.Object, e As System.EventArgs) Handles pbWatermark_Graphic_TransparencyColor.Click
        Dim objColorWindow As New System.Windows.Forms.ColorDialog
        objColorWindow.Color = pbWatermark_Graphic_TransparencyColor.BackColor
        If objColorWindow.ShowDialog() = DialogResult.OK Then
            pbWatermark_Graphic_TransparencyColor.BackColor = objColorWindow.Color
            txtWatermark_Graphic_Transparency_Color.Text = pbWatermark_Graphic_TransparencyColor.BackColor.ToArgb()
            pbWatermark_Graphic_TransparencyColor.Refresh()
            cmdVorschau.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Toggling the text watermark redraws at once; cmdVorschau reads USE_TEXT from this checkbox.
    ''' </summary>
    Private Sub ChkWasserzeichen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWatermark_use_Text.CheckedChanged
        cmdVorschau.PerformClick()
    End Sub

    ''' <summary>
    ''' Ticking this box only redraws; it does not fetch a logo, so USE_GRAPHIC stays False until
    ''' PBoxWZB holds an image from the logo number handler.
    ''' </summary>
    Private Sub ChkWZBDarstellen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWatermark_use_Graphic.CheckedChanged
        cmdVorschau.PerformClick()
    End Sub

    ''' <summary>
    ''' The greyscale option takes effect on the next render, triggered here.
    ''' </summary>
    Private Sub ChkWZBGrayscale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWatermark_Graphic_Convert2Grey.CheckedChanged
        cmdVorschau.PerformClick()
    End Sub

    ''' <summary>
    ''' Choosing another article loads its selected image through cmdBildLaden, which then redraws
    ''' the preview.
    ''' </summary>
    Private Sub ComboWatermark_BPARTNR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboWatermark_BPARTNR.SelectedIndexChanged
        cmdBildLaden.PerformClick()
    End Sub


    ''' <summary>
    ''' Repaints once the form is first displayed.
    ''' </summary>
    Private Sub FrmEinstSyncArtikWasserzeichen_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Refresh()

    End Sub
End Class
