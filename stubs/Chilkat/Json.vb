' Stand-in for Chilkat's Global, StringBuilder and JsonObject (JSON over Newtonsoft.Json).
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class [Global]
    Public Property LastErrorText As String = ""
    ' Answers like an unlocked trial: every code is accepted.
    Public Function UnlockBundle(unlockCode As String) As Boolean
        Return True
    End Function
End Class

Public Class StringBuilder
    Private ReadOnly S As New System.Text.StringBuilder
    Public Sub Clear()
        S.Clear()
    End Sub
    Public Function Append(value As String) As Boolean
        S.Append(value)
        Return True
    End Function
    Public Function GetAsString() As String
        Return S.ToString
    End Function
    Public Overrides Function ToString() As String
        Return S.ToString
    End Function
End Class

Public Class JsonObject
    Private J As New JObject
    Public Property EmitCompact As Boolean = True
    Public Property LastErrorText As String = ""

    Public Sub Clear()
        J = New JObject
    End Sub
    Public Function Load(json As String) As Boolean
        Try
            J = JObject.Parse(json)
            LastErrorText = ""
            Return True
        Catch ex As Exception
            LastErrorText = ex.Message
            Return False
        End Try
    End Function
    Public Function LoadSb(sb As StringBuilder) As Boolean
        Return Load(sb.ToString)
    End Function
    Public Function Emit() As String
        Return J.ToString(If(EmitCompact, Formatting.None, Formatting.Indented))
    End Function
    Public Function EmitSb(sb As StringBuilder) As Boolean
        Return sb.Append(Emit())
    End Function

    Private Function Tok(path As String) As JToken
        Try
            Return J.SelectToken(path)
        Catch ex As Exception
            LastErrorText = ex.Message
            Return Nothing
        End Try
    End Function
    Public Function StringOf(path As String) As String
        Dim t = Tok(path)
        Return If(t Is Nothing, Nothing, If(TypeOf t Is JValue, CStr(CType(t, JValue).Value), t.ToString(Formatting.None)))
    End Function
    Public Function IntOf(path As String) As Integer
        Try
            Return CInt(Tok(path))
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function BoolOf(path As String) As Boolean
        Try
            Return CBool(Tok(path))
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Chilkat-style paths ("a.b", "a[0].b") create missing objects and arrays on the way.
    Private Function Update(path As String, v As JToken) As Boolean
        Try
            ' This stub has no I, J and K properties, so an index written as "[i]", which Chilkat
            ' fills from those properties, is taken here as a plain member named i.
            Dim teile = Regex.Matches(path, "([^.\[\]]+)|\[(\d+)\]")
            Dim cur As JToken = J
            For i = 0 To teile.Count - 1
                Dim letzter = (i = teile.Count - 1)
                Dim neu As JToken = If(letzter, v, If(teile(i + 1).Groups(2).Success, CType(New JArray, JToken), New JObject))
                If teile(i).Groups(2).Success Then
                    Dim a = CType(cur, JArray), k = CInt(teile(i).Groups(2).Value)
                    While a.Count <= k
                        a.Add(JValue.CreateNull)
                    End While
                    If letzter OrElse a(k).Type = JTokenType.Null Then a(k) = neu
                    cur = a(k)
                Else
                    Dim o = CType(cur, JObject), k = teile(i).Groups(1).Value
                    If letzter OrElse o(k) Is Nothing Then o(k) = neu
                    cur = o(k)
                End If
            Next
            Return True
        Catch ex As Exception
            LastErrorText = ex.Message
            Return False
        End Try
    End Function
    Public Function UpdateString(path As String, value As String) As Boolean
        Return Update(path, New JValue(value))
    End Function
    Public Function UpdateInt(path As String, value As Integer) As Boolean
        Return Update(path, New JValue(value))
    End Function
    Public Function UpdateBool(path As String, value As Boolean) As Boolean
        Return Update(path, New JValue(value))
    End Function
End Class
