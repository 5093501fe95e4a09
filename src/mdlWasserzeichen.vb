Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Watermark settings (text and/or logo) and drawing them onto a picture. Positions 1-9 are the
''' 3x3 grid (1-3 top row, left to right); transparencies are the opacity as "100%" ... "10%".
''' </summary>
Module mdlWasserzeichen

    ''' <summary>
    ''' Holds one set of watermark settings: Wasserzeichen_Initialisieren fills a fresh instance and
    ''' WasserzeichenEinbinden reads it. Originalbild is not loaded by the initialisation, so the
    ''' caller must set it before drawing; otherwise reading its Width fails. The defaults match the
    ''' values used when a parameter is empty: position 5 (the centre), full opacity and scale 10.
    ''' </summary>
    Public Class WasserzeichenEinstellungen
        Public USE_TEXT As Boolean
        Public USE_GRAPHIC As Boolean
        Public Originalbild As Image
        Public LOGOBILD As Image
        ' The settings page hands over its edit box; its Text, Font and ForeColor are drawn.
        Public WATERMARK_TEXT As Object
        Public TEXT_POSITION As String = "5"
        Public TEXT_TRANSPARENCY As String = "100%"
        Public GRAPHIC_POSITION As String = "5"
        Public GRAPHIC_TRANSPARENCY As String = "100%"
        ''' <summary>
        ''' Color.Empty gives ToArgb 0, which WasserzeichenEinbinden reads as "no colour is keyed
        ''' out of the logo".
        ''' </summary>
        Public GRAPHIC_TRANSPARENCY_COLOR As Color = Color.Empty
        Public GRAPHIC_CONVERT2GREY As Boolean
        ''' <summary>
        ''' The logo may fill at most this percentage of the picture's width and height;
        ''' Wasserzeichen_Initialisieren raises any value below 10 to 10.
        ''' </summary>
        Public GRAPHIC_SCALE As Integer = 10
    End Class

    ''' <summary>
    ''' Carries the Text, Font and ForeColor members that the drawing code reads late-bound from
    ''' WATERMARK_TEXT, which is typed Object. Either this holder or the settings page's edit box
    ''' can be stored there.
    ''' </summary>
    Public Class WasserzeichenBeschriftung
        Public Property Text As String = ""
        Public Property Font As Font = SystemFonts.DefaultFont
        Public Property ForeColor As Color = Color.Black
    End Class

    ''' <summary>
    ''' Module-wide settings. Wasserzeichen_Initialisieren replaces this object instead of updating
    ''' it, so a reference taken earlier keeps the old values.
    ''' </summary>
    Public Wasserzeichen As New WasserzeichenEinstellungen

    Private Function Einstellung(Name As String, Vorgabe As String) As String
        ' A value that comes back as "" yields Vorgabe, so a saved empty string cannot be told
        ' apart from a missing parameter.
        Dim Wert As String = StringNOTDBNull(FBGetProgrammParameter(Name, FBProgramParameterType.STRING, "APPPARAMETER"), "")
        Return If(Wert = "", Vorgabe, Wert)
    End Function

    ''' <summary>Loads the watermark settings page's values and, if used, the client's logo.</summary>
    Public Sub Wasserzeichen_Initialisieren()
        ' Starting from a new instance clears LOGOBILD and Originalbild from any earlier run, so
        ' Originalbild has to be set again after each initialisation.
        Wasserzeichen = New WasserzeichenEinstellungen
        With Wasserzeichen
            .USE_TEXT = CBool(FBGetProgrammParameter("WATERMARK_USE_TEXT", FBProgramParameterType.BOOLEAN, "APPPARAMETER"))
            .USE_GRAPHIC = CBool(FBGetProgrammParameter("WATERMARK_USE_GRAPHIC", FBProgramParameterType.BOOLEAN, "APPPARAMETER"))
            .WATERMARK_TEXT = New WasserzeichenBeschriftung With {.Text = Einstellung("WATERMARK_TEXT", "")}
            If Einstellung("WATERMARK_TEXT_FONT", "") <> "" Then .WATERMARK_TEXT.Font = String2Font(Einstellung("WATERMARK_TEXT_FONT", ""))
            ' The colour is stored as its ARGB integer in text form. Val reads only the leading
            ' number, so unparsable text gives 0, which is black with alpha 0 and draws invisibly.
            .WATERMARK_TEXT.ForeColor = Color.FromArgb(CInt(Val(Einstellung("WATERMARK_TEXT_FONTCOLOR", Color.Black.ToArgb.ToString))))
            .TEXT_POSITION = Einstellung("WATERMARK_TEXT_POSITION", "5")
            .TEXT_TRANSPARENCY = Einstellung("WATERMARK_TEXT_TRANSPARENCY", "100%")
            .GRAPHIC_POSITION = Einstellung("WATERMARK_GRAPHIC_POSITION", "5")
            .GRAPHIC_TRANSPARENCY = Einstellung("WATERMARK_GRAPHIC_TRANSPARENCY", "100%")
            ' The default "0" gives ARGB 0, which later means no transparency colour.
            .GRAPHIC_TRANSPARENCY_COLOR = Color.FromArgb(CInt(Val(Einstellung("WATERMARK_GRAPHIC_TRANSPARENCY_COLOR", "0"))))
            .GRAPHIC_CONVERT2GREY = CBool(FBGetProgrammParameter("WATERMARK_GRAPHIC_CONVERT2GREY", FBProgramParameterType.BOOLEAN, "APPPARAMETER"))
            ' For example, a stored "5" becomes 10, "25" stays 25, and non-numeric text (Val gives
            ' 0) becomes 10.
            .GRAPHIC_SCALE = Math.Max(10, CInt(Val(Einstellung("WATERMARK_GRAPHIC_SCALE", "10"))))
            ' Blank text switches text watermarking off here, so later code can rely on USE_TEXT
            ' meaning there is text to draw.
            If .USE_TEXT AndAlso .WATERMARK_TEXT.Text.Trim = "" Then .USE_TEXT = False
        End With
        ' LOGOBILD is only loaded when the graphic is used; otherwise it stays Nothing.
        If Not Wasserzeichen.USE_GRAPHIC Then Exit Sub
        ' The logo comes from the client (MANDANT) record, the same way the settings page loads it.
        Dim Logo As New BPBildstruktur
        Dim Nummer As Integer = CInt(Val(Einstellung("WATERMARK_LOGONR", "1")))
        BPMandant.First()
        ' Logo 2 or 3 is used as given. Any other number, including 0 from unparsable text, falls
        ' back to logo 1.
        Logo.SET_Bildnummer = If(Nummer = 2 Or Nummer = 3, Nummer, 1)
        Logo.SET_IDFeld = "1"
        Logo.SET_Tabellenname = BPTabellenname_Auswahl.MANDANT
        ' The extraction adds the file extension itself; the full name is read back through
        ' GET_Bildname_mit_Endung.
        Logo.SET_Speicherort_mit_Name_ohne_Endung = TempOrdner_Artikel & "\LOGO"
        Logo = BPBild_extrahieren(Logo)
        ' On failure, the error is logged and USE_GRAPHIC is switched off, so
        ' WasserzeichenEinbinden skips the logo rather than using a missing image.
        If Logo.GET_Bildtyp = BPBildType.EMPTY OrElse Logo.GET_Fehlermeldung <> "" Then
            Protokoll.WriteErrorEntry("Wasserzeichen: das Logo " & Nummer.ToString & " des Mandanten kann nicht geladen werden. " & Logo.GET_Fehlermeldung)
            Wasserzeichen.USE_GRAPHIC = False
            Exit Sub
        End If
        ' The bytes are read first so the temp file is not held open. The MemoryStream is left
        ' undisposed because GDI+ needs the stream for as long as the image lives.
        Wasserzeichen.LOGOBILD = Image.FromStream(New MemoryStream(File.ReadAllBytes(Logo.GET_Bildname_mit_Endung)))
    End Sub

    Private Function Deckkraft(Prozent As String) As Single
        Dim Wert As Double = Val(Prozent.Replace("%", ""))
        ' For example, "40%" gives 0.4. "0%", negative values, values over 100 and non-numeric
        ' text all give 1, which is fully opaque.
        Return CSng(If(Wert <= 0 Or Wert > 100, 1, Wert / 100))
    End Function

    ' Top-left corner of a box of the given size at grid position 1-9, with a small margin.
    Private Function Stelle(Position As String, Bild As Size, Box As SizeF) As PointF
        Dim p As Integer = CInt(Val(Position))
        ' A position outside 1-9, or non-numeric text (which Val makes 0), falls back to 5, the
        ' centre.
        If p < 1 Or p > 9 Then p = 5
        ' The margin is 2% of the picture width with a minimum of 2 px: 1000 px gives 20, while 60
        ' px gives 1 by integer division and is raised to 2.
        Dim Rand As Single = Math.Max(2, Bild.Width \ 50)
        Dim Spalte As Integer = (p - 1) Mod 3, Zeile As Integer = (p - 1) \ 3
        ' Example: position 6 gives column 2 and row 1. On a 1000x600 picture with a 200x100 box
        ' and a margin of 20, x = 20 + 2*(1000-200-40)/2 = 780 and y = 20 + (600-100-40)/2 = 250,
        ' so the box ends 20 px from the right edge.
        Return New PointF(Rand + Spalte * (Bild.Width - Box.Width - 2 * Rand) / 2, Rand + Zeile * (Bild.Height - Box.Height - 2 * Rand) / 2)
    End Function

    ''' <summary>Returns a copy of Wasserzeichen.Originalbild with the text and/or the logo drawn on it.</summary>
    Public Function WasserzeichenEinbinden() As Image
        ' Drawing into a new 32-bit ARGB bitmap works whatever the source pixel format is;
        ' Graphics.FromImage cannot draw on indexed formats. The original picture stays unchanged.
        Dim Bild As New Bitmap(Wasserzeichen.Originalbild.Width, Wasserzeichen.Originalbild.Height, PixelFormat.Format32bppArgb)
        Using g = Graphics.FromImage(Bild)
            g.DrawImage(Wasserzeichen.Originalbild, 0, 0, Bild.Width, Bild.Height)
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            If Wasserzeichen.USE_GRAPHIC AndAlso Not IsNothing(Wasserzeichen.LOGOBILD) Then
                ' A copy is made so that MakeTransparent does not alter LOGOBILD, which is reused
                ' on every call.
                Dim Logo As New Bitmap(Wasserzeichen.LOGOBILD)
                If Wasserzeichen.GRAPHIC_TRANSPARENCY_COLOR.ToArgb <> 0 Then Logo.MakeTransparent(Wasserzeichen.GRAPHIC_TRANSPARENCY_COLOR)
                ' The logo is scaled to at most GRAPHIC_SCALE percent of the picture's width and height.
                Dim Faktor As Double = Math.Min(Bild.Width * Wasserzeichen.GRAPHIC_SCALE / 100.0 / Logo.Width, Bild.Height * Wasserzeichen.GRAPHIC_SCALE / 100.0 / Logo.Height)
                ' Example: a 1000x600 picture at scale 10 with a 400x100 logo gives Faktor =
                ' min(100/400, 60/100) = 0.25, so the logo is drawn at 100x25 with its aspect
                ' ratio kept. A logo smaller than the limit is enlarged, because Faktor can exceed
                ' 1.
                Dim Groesse As New SizeF(CSng(Logo.Width * Faktor), CSng(Logo.Height * Faktor))
                Dim a As Single = Deckkraft(Wasserzeichen.GRAPHIC_TRANSPARENCY)
                Dim Matrix As ColorMatrix
                If Wasserzeichen.GRAPHIC_CONVERT2GREY Then
                    ' Each output colour channel becomes 0.3R + 0.59G + 0.11B, which gives grey.
                    ' The fourth row multiplies alpha by the opacity.
                    Matrix = New ColorMatrix({New Single() {0.3F, 0.3F, 0.3F, 0, 0}, New Single() {0.59F, 0.59F, 0.59F, 0, 0}, New Single() {0.11F, 0.11F, 0.11F, 0, 0}, New Single() {0, 0, 0, a, 0}, New Single() {0, 0, 0, 0, 1}})
                Else
                    ' A new ColorMatrix is the identity matrix, so only alpha is scaled and the
                    ' colours stay as they are.
                    Matrix = New ColorMatrix With {.Matrix33 = a}
                End If
                Using Attribute As New ImageAttributes
                    Attribute.SetColorMatrix(Matrix)
                    Dim p = Stelle(Wasserzeichen.GRAPHIC_POSITION, Bild.Size, Groesse)
                    g.DrawImage(Logo, Rectangle.Round(New RectangleF(p, Groesse)), 0, 0, Logo.Width, Logo.Height, GraphicsUnit.Pixel, Attribute)
                End Using
                Logo.Dispose()
            End If
            ' The text is drawn after the logo, so where the two overlap the text lies on top.
            If Wasserzeichen.USE_TEXT AndAlso Not IsNothing(Wasserzeichen.WATERMARK_TEXT) AndAlso Wasserzeichen.WATERMARK_TEXT.Text <> "" Then
                Dim Schrift As Font = Wasserzeichen.WATERMARK_TEXT.Font
                Dim Groesse As SizeF = g.MeasureString(Wasserzeichen.WATERMARK_TEXT.Text, Schrift)
                Dim Farbe As Color = Wasserzeichen.WATERMARK_TEXT.ForeColor
                ' The alpha is 255 times the opacity, so "40%" gives 102. This replaces
                ' ForeColor's own alpha rather than combining with it.
                Using Pinsel As New SolidBrush(Color.FromArgb(CInt(255 * Deckkraft(Wasserzeichen.TEXT_TRANSPARENCY)), Farbe))
                    ' The measured text size is used as the box, so corner positions keep the
                    ' whole string inside the margin.
                    g.DrawString(Wasserzeichen.WATERMARK_TEXT.Text, Schrift, Pinsel, Stelle(Wasserzeichen.TEXT_POSITION, Bild.Size, Groesse))
                End Using
            End If
        End Using
        ' The caller owns the returned bitmap. Originalbild and LOGOBILD are not disposed here.
        Return Bild
    End Function

End Module
