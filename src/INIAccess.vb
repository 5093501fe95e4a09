Imports System.IO

''' <summary>
''' Reads values from a Windows INI file ([Section] and Key=Value lines; names ignore case,
''' lines starting with ";" or "#" are comments, quotes around a value are removed).
''' </summary>
Public Class INIAccess

    Public Function INIRead(Dateiname As String, Sektion As String, Schluessel As String, Vorgabe As String) As String
        If Not File.Exists(Dateiname) Then Return Vorgabe
        Dim AktuelleSektion As String = ""
        For Each Zeile As String In File.ReadAllLines(Dateiname)
            Zeile = Zeile.Trim
            If Zeile = "" OrElse Zeile.StartsWith(";") OrElse Zeile.StartsWith("#") Then Continue For
            If Zeile.StartsWith("[") AndAlso Zeile.EndsWith("]") Then
                AktuelleSektion = Zeile.Substring(1, Zeile.Length - 2).Trim
            ElseIf String.Equals(AktuelleSektion, Sektion, StringComparison.OrdinalIgnoreCase) AndAlso Zeile.Contains("=") Then
                Dim pos As Integer = Zeile.IndexOf("="c)
                If String.Equals(Zeile.Substring(0, pos).Trim, Schluessel, StringComparison.OrdinalIgnoreCase) Then
                    Dim Wert As String = Zeile.Substring(pos + 1).Trim
                    If Wert.Length >= 2 AndAlso Wert.StartsWith("""") AndAlso Wert.EndsWith("""") Then Wert = Wert.Substring(1, Wert.Length - 2)
                    Return Wert
                End If
            End If
        Next
        Return Vorgabe
    End Function

End Class
