Imports System.Text.RegularExpressions

''' <summary>
''' RTF to HTML for texts from the ERP that go to the shop, done by RtfPipe.
''' </summary>
Public Module mdlRTF2HTML

    ''' <summary>
    ''' Converts RTF text to HTML. With Schriftart "TRUE" the fonts and sizes are kept, otherwise
    ''' they are left out so the shop's styles apply. Text that is not RTF comes back unchanged.
    ''' </summary>
    Public Function ConvertRTF2HTML(Text As String, Schriftart As String) As String
        If Text Is Nothing OrElse Not Text.TrimStart.StartsWith("{\rtf") Then Return Text
        Dim Html As String = RtfPipe.Rtf.ToHtml(Text, New RtfPipe.RtfHtmlSettings)
        If Schriftart.ToUpper <> "TRUE" Then
            Html = Regex.Replace(Html, "font-(family|size):[^;""]*;?", "")
            Html = Html.Replace(" style=""""", "")
        End If
        Return Html
    End Function

End Module
