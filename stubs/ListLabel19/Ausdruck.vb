' Stand-in for the List & Label formula engine: a recursive-descent evaluator for the formulas the
' program stores (strings in "" or '', numbers, True/False, + - * / %, comparisons, And/Or/Not,
' variables/fields and the functions below). Positions in strings (StrPos, Mid$, Token$) count from 0.
Imports System.Globalization

Friend Class LlAusdruck
    Private ReadOnly S As String
    Private P As Integer
    Private ReadOnly LL As ListLabel
    Private Skip As Boolean
    Private Shared ReadOnly De As New CultureInfo("de-DE")

    Friend Sub New(text As String, ll As ListLabel)
        S = text : Me.LL = ll
    End Sub

    Friend Function Auswerten() As Object
        Dim v = Oder()
        Leer()
        If P < S.Length Then Fehler("Unerwartetes Zeichen '" & S(P) & "'")
        Return v
    End Function

    ''' <summary>Identifiers outside string literals that are not followed by "(" and are no keywords.</summary>
    Friend Shared Function Bezeichner(text As String) As List(Of String)
        Dim a As New LlAusdruck(text, Nothing), l As New List(Of String)
        Do While a.P < text.Length
            Dim c = text(a.P)
            If c = """"c OrElse c = "'"c Then
                Dim e = text.IndexOf(c, a.P + 1)
                a.P = If(e < 0, text.Length, e + 1)
            ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                Dim n = a.Name()
                a.Leer()
                If (a.P >= text.Length OrElse text(a.P) <> "("c) AndAlso Not n.EndsWith("$") AndAlso Array.IndexOf({"AND", "OR", "NOT", "TRUE", "FALSE"}, n.ToUpper) < 0 AndAlso Not l.Contains(n, StringComparer.OrdinalIgnoreCase) Then l.Add(n)
            ElseIf Char.IsDigit(c) Then
                Do While a.P < text.Length AndAlso (Char.IsLetterOrDigit(text(a.P)) OrElse text(a.P) = "."c) : a.P += 1 : Loop
            Else
                a.P += 1
            End If
        Loop
        Return l
    End Function

    Private Sub Fehler(m As String)
        Throw New FormatException(m & " (Position " & (P + 1).ToString & " in: " & S & ")")
    End Sub

    Private Sub Leer()
        Do While P < S.Length AndAlso Char.IsWhiteSpace(S(P)) : P += 1 : Loop
    End Sub

    Private Function Zeichen(z As String) As Boolean
        Leer()
        If String.CompareOrdinal(S, P, z, 0, z.Length) <> 0 Then Return False
        P += z.Length : Return True
    End Function

    Private Function Wort(w As String) As Boolean
        Leer()
        Dim e = P + w.Length
        If e > S.Length OrElse String.Compare(S, P, w, 0, w.Length, True) <> 0 Then Return False
        If e < S.Length AndAlso (Char.IsLetterOrDigit(S(e)) OrElse "_.:$".IndexOf(S(e)) >= 0) Then Return False
        P = e : Return True
    End Function

    Private Function Name() As String
        Dim a = P
        Do While P < S.Length AndAlso (Char.IsLetterOrDigit(S(P)) OrElse "_.:".IndexOf(S(P)) >= 0) : P += 1 : Loop
        If P < S.Length AndAlso S(P) = "$"c Then P += 1
        Return S.Substring(a, P - a)
    End Function

    Private Function Oder() As Object
        Dim l = Und()
        Do While Wort("OR") OrElse Zeichen("||")
            Dim r = Und()
            If Not Skip Then l = Wahr(l) Or Wahr(r)
        Loop
        Return l
    End Function

    Private Function Und() As Object
        Dim l = Nicht()
        Do While Wort("AND") OrElse Zeichen("&&")
            Dim r = Nicht()
            If Not Skip Then l = Wahr(l) And Wahr(r)
        Loop
        Return l
    End Function

    Private Function Nicht() As Object
        If Wort("NOT") OrElse (Zeichen("!") AndAlso Not Zeichen("=")) Then
            Dim v = Nicht()
            Return If(Skip, Nothing, Not Wahr(v))
        End If
        Return Vergleich()
    End Function

    Private Function Vergleich() As Object
        Dim l = Summe()
        Do
            Dim op As String = Nothing
            For Each o In {"<=", ">=", "<>", "!=", "==", "=", "<", ">"}
                If Zeichen(o) Then op = o : Exit For
            Next
            If op Is Nothing Then Return l
            Dim r = Summe()
            If Not Skip Then
                Dim c = Vergleiche(l, r)
                Select Case op
                    Case "=", "==" : l = c = 0
                    Case "<>", "!=" : l = c <> 0
                    Case "<" : l = c < 0
                    Case ">" : l = c > 0
                    Case "<=" : l = c <= 0
                    Case Else : l = c >= 0
                End Select
            End If
        Loop
    End Function

    Private Function Summe() As Object
        Dim l = Produkt()
        Do
            Dim plus = Zeichen("+")
            If Not plus AndAlso Not Zeichen("-") Then Return l
            Dim r = Produkt()
            If Skip Then Continue Do
            If plus AndAlso (TypeOf l Is String OrElse TypeOf r Is String) Then
                l = Txt(l) & Txt(r)
            ElseIf TypeOf l Is Date AndAlso Not TypeOf r Is Date Then
                l = CDate(l).AddDays(If(plus, 1, -1) * Zahl(r))
            ElseIf Not plus AndAlso TypeOf l Is Date Then
                l = (CDate(l) - Datum(r)).TotalDays
            ElseIf l IsNot Nothing OrElse r IsNot Nothing Then
                l = Zahl(l) + If(plus, 1, -1) * Zahl(r)
            End If
        Loop
    End Function

    Private Function Produkt() As Object
        Dim l = Einheit()
        Do
            Dim op As String = Nothing
            For Each o In {"*", "/", "%"}
                If Zeichen(o) Then op = o : Exit For
            Next
            If op Is Nothing Then Return l
            Dim r = Einheit()
            If Skip Then Continue Do
            If op <> "*" AndAlso Zahl(r) = 0 Then Fehler("Division durch 0")
            l = If(op = "*", Zahl(l) * Zahl(r), If(op = "/", Zahl(l) / Zahl(r), Zahl(l) Mod Zahl(r)))
        Loop
    End Function

    Private Function Einheit() As Object
        If Zeichen("-") Then
            Dim v = Einheit()
            Return If(Skip, Nothing, -Zahl(v))
        End If
        If Zeichen("+") Then Return Einheit()
        Return Primär()
    End Function

    Private Function Primär() As Object
        Leer()
        If P >= S.Length Then Fehler("Ausdruck unvollständig")
        Dim c = S(P)
        If c = "("c Then
            P += 1
            Dim v = Oder()
            If Not Zeichen(")") Then Fehler("')' erwartet")
            Return v
        End If
        If c = """"c OrElse c = "'"c Then
            Dim e = S.IndexOf(c, P + 1)
            If e < 0 Then Fehler("Zeichenkette nicht abgeschlossen")
            Dim t = S.Substring(P + 1, e - P - 1)
            P = e + 1
            Return t
        End If
        If Char.IsDigit(c) OrElse (c = "."c AndAlso P + 1 < S.Length AndAlso Char.IsDigit(S(P + 1))) Then
            Dim a = P
            Do While P < S.Length AndAlso (Char.IsDigit(S(P)) OrElse S(P) = "."c) : P += 1 : Loop
            Return Double.Parse(S.Substring(a, P - a), CultureInfo.InvariantCulture)
        End If
        If Not (Char.IsLetter(c) OrElse c = "_"c) Then Fehler("Unerwartetes Zeichen '" & c & "'")
        Dim n = Name()
        If Zeichen("(") Then Return Funktion(n.TrimEnd("$"c).ToUpper)
        Select Case n.ToUpper
            Case "TRUE" : Return True
            Case "FALSE" : Return False
        End Select
        If Skip Then Return Nothing
        Dim w As Object = Nothing
        If LL.Variables.Werte.TryGetValue(n, w) OrElse LL.Fields.Werte.TryGetValue(n, w) Then Return w
        Fehler("Unbekannter Bezeichner '" & n & "'")
        Return Nothing
    End Function

    Private Function Funktion(f As String) As Object
        Dim a As New List(Of Object)
        Dim alt = Skip
        If Not Zeichen(")") Then
            Do
                ' If/Cond evaluate only the branch that the condition selects.
                If (f = "IF" OrElse f = "COND") AndAlso a.Count > 0 Then Skip = alt OrElse (Wahr(a(0)) <> (a.Count = 1))
                a.Add(Oder())
                Skip = alt
            Loop While Zeichen(",")
            If Not Zeichen(")") Then Fehler("')' erwartet")
        End If
        If Skip Then Return Nothing
        Dim x = Function(i As Integer) If(i < a.Count, a(i), Nothing)
        Select Case f
            Case "IF", "COND" : Return If(Wahr(x(0)), x(1), x(2))
            Case "NULLSAFE" : Return If(x(0) Is Nothing, If(a.Count > 1, x(1), ""), x(0))
            Case "ISNULL" : Return x(0) Is Nothing
            Case "NULL" : Return Nothing
            Case "VAL" : Return Zahl(x(0))
            Case "STR"
                Dim t = If(a.Count > 2, Zahl(x(0)).ToString("F" & CInt(Zahl(x(2)))), Zahl(x(0)).ToString())
                Return If(a.Count > 1, t.PadLeft(CInt(Zahl(x(1)))), t)
            Case "ROUND" : Return Math.Round(Zahl(x(0)), CInt(Zahl(x(1))), MidpointRounding.AwayFromZero)
            Case "ABS" : Return Math.Abs(Zahl(x(0)))
            Case "LEN" : Return CDbl(Txt(x(0)).Length)
            Case "LEFT" : Return Strings.Left(Txt(x(0)), Math.Max(0, CInt(Zahl(x(1)))))
            Case "RIGHT" : Return Strings.Right(Txt(x(0)), Math.Max(0, CInt(Zahl(x(1)))))
            Case "MID"
                Dim t = Txt(x(0)), b = Math.Min(t.Length, Math.Max(0, CInt(Zahl(x(1)))))
                Return If(a.Count > 2, Strings.Left(t.Substring(b), Math.Max(0, CInt(Zahl(x(2))))), t.Substring(b))
            Case "UPPER" : Return Txt(x(0)).ToUpper
            Case "LOWER" : Return Txt(x(0)).ToLower
            Case "TRIM" : Return Txt(x(0)).Trim
            Case "LTRIM" : Return Txt(x(0)).TrimStart
            Case "RTRIM" : Return Txt(x(0)).TrimEnd
            Case "STRPOS" : Return CDbl(Txt(x(0)).IndexOf(Txt(x(1)), StringComparison.Ordinal))
            Case "STRRPOS" : Return CDbl(Txt(x(0)).LastIndexOf(Txt(x(1)), StringComparison.Ordinal))
            Case "CONTAINS" : Return Txt(x(0)).Contains(Txt(x(1)))
            Case "TOKEN"
                Dim t = Txt(x(0)).Split({If(a.Count > 2, Txt(x(2)), ";")}, StringSplitOptions.None), i = CInt(Zahl(x(1)))
                Return If(i >= 0 AndAlso i < t.Length, t(i), If(a.Count > 3, x(3), ""))
            Case "STRSUBST", "CHRSUBST" : Return If(Txt(x(1)) = "", Txt(x(0)), Txt(x(0)).Replace(Txt(x(1)), Txt(x(2))))
            Case "CHR" : Return ChrW(CInt(Zahl(x(0)))).ToString
            Case "DATE" : Return If(Txt(x(0)) = "", Nothing, CObj(Datum(x(0))))
            Case "NOW" : Return Date.Now
            Case "TODAY" : Return Date.Today
            Case "YEAR" : Return CDbl(Datum(x(0)).Year)
            Case "MONTH" : Return CDbl(Datum(x(0)).Month)
            Case "DAY" : Return CDbl(Datum(x(0)).Day)
            Case "LOCDATE", "LOCTIME"
                Dim k = If(a.Count > 1 AndAlso Txt(x(1)) <> "", New CultureInfo(Txt(x(1))), CultureInfo.CurrentCulture)
                Return If(x(0) Is Nothing, "", Datum(x(0)).ToString(If(f = "LOCDATE", "d", "T"), k))
        End Select
        ' Only the functions listed above are known here, and any other name raises a
        ' FormatException, while List & Label's own formula engine offers many more functions.
        Fehler("Unbekannte Funktion '" & f & "'")
        Return Nothing
    End Function

    Private Shared Function Vergleiche(l As Object, r As Object) As Integer
        If TypeOf l Is Boolean OrElse TypeOf r Is Boolean Then Return Wahr(l).CompareTo(Wahr(r))
        If TypeOf l Is Date OrElse TypeOf r Is Date Then Return Datum(l).CompareTo(Datum(r))
        Dim a, b As Double
        If IstZahl(l, a) AndAlso IstZahl(r, b) AndAlso Not (TypeOf l Is String AndAlso TypeOf r Is String) Then Return a.CompareTo(b)
        Return String.CompareOrdinal(Txt(l), Txt(r))
    End Function

    Private Shared Function IstZahl(v As Object, ByRef d As Double) As Boolean
        If v Is Nothing Then d = 0 : Return True
        If TypeOf v Is String Then Return Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.CurrentCulture, d) OrElse Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.InvariantCulture, d)
        If TypeOf v Is Date Then Return False
        d = If(TypeOf v Is Boolean, If(CBool(v), 1, 0), CDbl(v)) : Return True
    End Function

    Friend Shared Function Zahl(v As Object) As Double
        Dim d As Double
        If TypeOf v Is String AndAlso CStr(v).Trim = "" Then Return 0
        If TypeOf v Is Date Then Return CDate(v).ToOADate
        If IstZahl(v, d) Then Return d
        Return Conversion.Val(CStr(v))
    End Function

    Private Shared Function Txt(v As Object) As String
        If v Is Nothing Then Return ""
        If TypeOf v Is Boolean Then Return If(CBool(v), "True", "False")
        Return v.ToString
    End Function

    Private Shared Function Wahr(v As Object) As Boolean
        If v Is Nothing Then Return False
        If TypeOf v Is Boolean Then Return CBool(v)
        If TypeOf v Is String Then
            Select Case CStr(v).Trim.ToUpper
                Case "TRUE", "WAHR", "1", "J", "Y" : Return True
                Case "FALSE", "FALSCH", "0", "", "N" : Return False
            End Select
            Throw New FormatException("Kein Wahrheitswert: " & CStr(v))
        End If
        Return Zahl(v) <> 0
    End Function

    Private Shared Function Datum(v As Object) As Date
        If v Is Nothing Then Return Date.MinValue
        If TypeOf v Is Date Then Return CDate(v)
        If TypeOf v Is String Then
            Dim d As Date, t = CStr(v).Trim
            If t = "" Then Return Date.MinValue
            If Date.TryParse(t, De, DateTimeStyles.None, d) OrElse Date.TryParse(t, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Throw New FormatException("Kein Datum: " & t)
        End If
        Return Date.FromOADate(Zahl(v))
    End Function
End Class
