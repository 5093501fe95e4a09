' Stand-in for combit List & Label 19 (.NET): holds the variables and fields the program defines,
' evaluates its formulas (see Ausdruck.vb) and offers a plain formula editor (FormelDialog.vb).
Public Enum LlFieldType
    Text = 1
    Numeric = 2
    [Date] = 3
    [Boolean] = 4
End Enum

' The program sets option 8/9 (HelpAvailable/SortVariables) by number as well as by name.
Public Enum LlOption
    HelpAvailable = 8
    SortVariables = 9
End Enum

Public Class VariableHelpTextEventArgs
    Inherits EventArgs
    Public Property Variable As String
    Public Property HelpText As String = ""
End Class

''' <summary>Variables or fields: names are case-insensitive; characters that a formula cannot
''' hold become "_" (e.g. "Zahlart:Überweisung - SEPA" is used as Zahlart:Überweisung___SEPA).</summary>
Public Class VariableCollection
    Friend ReadOnly Werte As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Friend ReadOnly Namen As New List(Of String)

    Public Sub Add(name As String, value As Object, Optional fieldType As LlFieldType = 0)
        Dim n As New Text.StringBuilder
        For Each c As Char In name.Trim
            n.Append(If(Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "."c OrElse c = ":"c, c, "_"c))
        Next
        If value Is Nothing OrElse IsDBNull(value) Then
            Select Case fieldType
                Case LlFieldType.Numeric : value = 0.0
                Case LlFieldType.Boolean : value = False
                Case LlFieldType.Date : value = Nothing
                Case Else : value = ""
            End Select
        ElseIf Numerisch(value.GetType) Then
            value = CDbl(value)
        ElseIf fieldType = LlFieldType.Numeric AndAlso TypeOf value Is String Then
            value = LlAusdruck.Zahl(value)
        ElseIf Not (TypeOf value Is String OrElse TypeOf value Is Date OrElse TypeOf value Is Boolean) Then
            value = value.ToString
        End If
        If Not Werte.ContainsKey(n.ToString) Then Namen.Add(n.ToString)
        Werte(n.ToString) = value
    End Sub

    ''' <summary>Each column of the row becomes "Tabellenname.Spalte".</summary>
    Public Sub AddFromDataRow(row As DataRow)
        For Each c As DataColumn In row.Table.Columns
            Dim t As LlFieldType = If(Numerisch(c.DataType), LlFieldType.Numeric, LlFieldType.Text)
            If c.DataType Is GetType(Boolean) Then t = LlFieldType.Boolean
            If c.DataType Is GetType(Date) Then t = LlFieldType.Date
            Add(row.Table.TableName & "." & c.ColumnName, row(c), t)
        Next
    End Sub

    Private Shared Function Numerisch(t As Type) As Boolean
        Dim c = Type.GetTypeCode(t)
        Return c >= TypeCode.SByte AndAlso c <= TypeCode.Decimal
    End Function

    Public Sub Clear()
        Werte.Clear() : Namen.Clear()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Werte.Count
        End Get
    End Property
End Class

Public Class LlCore
    Private ReadOnly Besitzer As ListLabel
    Friend ReadOnly Optionen As New Dictionary(Of LlOption, Integer)
    Friend Sub New(ll As ListLabel)
        Besitzer = ll
    End Sub

    Public Sub LlSetOption(opt As LlOption, value As Integer)
        Optionen(opt) = value
    End Sub

    ''' <summary>Formula editor: returns 0 and the edited formula when confirmed, -99 when cancelled.</summary>
    Public Function LlDlgEditLine(hWnd As IntPtr, ByRef formula As String, ByRef fieldType As LlFieldType, title As String, ByRef flag As Boolean) As Integer
        Using d As New FormelDialog(Besitzer, formula, fieldType, title)
            Dim ergebnis = If(Control.FromHandle(hWnd) Is Nothing, d.ShowDialog(), d.ShowDialog(Control.FromHandle(hWnd)))
            If ergebnis <> DialogResult.OK Then Return -99
            formula = d.Formel
        End Using
        Return 0
    End Function
End Class

Public Class ListLabel
    Public ReadOnly Property Variables As New VariableCollection
    Public ReadOnly Property Fields As New VariableCollection
    Public ReadOnly Property Core As LlCore
    Public Event VariableHelpText As EventHandler(Of VariableHelpTextEventArgs)

    Public Sub New()
        Core = New LlCore(Me)
    End Sub

    ''' <summary>Evaluates a formula over the defined variables and fields. An empty formula gives "".</summary>
    Public Function EvaluateExpression(expression As String, Optional includeFields As Boolean = True) As Object
        If expression Is Nothing OrElse expression.Trim = "" Then Return ""
        Return New LlAusdruck(expression, Me).Auswerten()
    End Function

    ''' <summary>The names (not functions, not string contents) that a formula refers to.</summary>
    Public Function GetUsedIdentifiers(expression As String) As List(Of String)
        Return LlAusdruck.Bezeichner(If(expression, ""))
    End Function

    Friend Function Hilfetext(name As String) As String
        Dim e As New VariableHelpTextEventArgs With {.Variable = name}
        RaiseEvent VariableHelpText(Me, e)
        Return e.HelpText
    End Function
End Class
