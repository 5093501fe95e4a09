Imports System.Globalization
Imports System.Text

Namespace Conversive.PHPSerializationLibrary

    ''' <summary>
    ''' Writes values in the format of PHP's serialize(): N; b:1; i:5; d:1.5; s:len:"text";
    ''' a:count:{key;value...}. String lengths are counted in UTF-8 bytes, as PHP counts them.
    ''' </summary>
    Public Class Serializer

        ''' <summary>
        ''' Collects all output in one StringBuilder that Schreiben appends to recursively, so
        ''' nested dictionaries and lists come out in a single pass.
        ''' </summary>
        Public Function Serialize(Wert As Object) As String
            Dim sb As New StringBuilder
            Schreiben(Wert, sb)
            Return sb.ToString
        End Function

        Private Sub Schreiben(Wert As Object, sb As StringBuilder)
            Select Case True
                ' Select Case True takes the first matching case, so Nothing and DBNull are caught
                ' before any type test and both become N;.
                Case Wert Is Nothing OrElse IsDBNull(Wert)
                    sb.Append("N;")
                Case TypeOf Wert Is Boolean
                    sb.Append("b:").Append(If(CBool(Wert), "1", "0")).Append(";")
                Case TypeOf Wert Is Byte, TypeOf Wert Is SByte, TypeOf Wert Is Short, TypeOf Wert Is UShort, TypeOf Wert Is Integer, TypeOf Wert Is UInteger, TypeOf Wert Is Long
                    sb.Append("i:").Append(CLng(Wert).ToString(CultureInfo.InvariantCulture)).Append(";")
                Case TypeOf Wert Is Double, TypeOf Wert Is Single, TypeOf Wert Is Decimal
                    ' The "R" format with invariant culture always writes '.' as the separator,
                    ' whatever the comma culture, so 1.5 gives d:1.5;.
                    sb.Append("d:").Append(CDbl(Wert).ToString("R", CultureInfo.InvariantCulture)).Append(";")
                ' Keys go through Schreiben too, so Integer keys become i: and String keys become
                ' s:.
                Case TypeOf Wert Is IDictionary
                    Dim d As IDictionary = CType(Wert, IDictionary)
                    sb.Append("a:").Append(d.Count).Append(":{")
                    For Each e As DictionaryEntry In d
                        Schreiben(e.Key, sb)
                        Schreiben(e.Value, sb)
                    Next
                    sb.Append("}")
                Case TypeOf Wert Is IList
                    Dim l As IList = CType(Wert, IList)
                    sb.Append("a:").Append(l.Count).Append(":{")
                    For i As Integer = 0 To l.Count - 1
                        ' List keys are the zero-based index, so a list of "x" and "y" gives
                        ' a:2:{i:0;s:1:"x";i:1;s:1:"y";}.
                        sb.Append("i:").Append(i).Append(";")
                        Schreiben(l(i), sb)
                    Next
                    sb.Append("}")
                Case Else
                    Dim s As String = Wert.ToString
                    ' "ä" is one character but two UTF-8 bytes, so it gives s:2:"ä";.
                    sb.Append("s:").Append(Encoding.UTF8.GetByteCount(s)).Append(":""").Append(s).Append(""";")
            End Select
        End Sub

    End Class

End Namespace
