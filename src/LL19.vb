Imports combit.ListLabel19

''' <summary>
''' The shared List &amp; Label instance that holds the formula variables and fields, and the helpers
''' around it (field type of a target field, identifiers used by a formula).
''' </summary>
Public Module LL19
    Public LL As New ListLabel

    ''' <summary>Formula type of a target field, named like LlFieldType.</summary>
    Public Enum ListLabelFieldType
        Text = LlFieldType.Text
        Numeric = LlFieldType.Numeric
        [Date] = LlFieldType.Date
        [Boolean] = LlFieldType.Boolean
    End Enum

    ''' <summary>Type of the target field last passed to LL_GET_Feldtyp; the formula editor opens with it.</summary>
    Public LL_Feldtyp As ListLabelFieldType = ListLabelFieldType.Text

    Public Sub LL_Initialisieren()
        LL.Core.LlSetOption(LlOption.SortVariables, 1)
        RemoveHandler LL.VariableHelpText, AddressOf LL_VariableHelpText
        AddHandler LL.VariableHelpText, AddressOf LL_VariableHelpText
    End Sub

    Public Sub LL_VariableHelpText(ByVal sender As Object, ByVal e As VariableHelpTextEventArgs)
        e.HelpText = e.Variable
    End Sub

    ''' <summary>Maps the stored FELDTYP (BOOLEAN, INTEGER, DOUBLE, DATE, DATETIME, STRING) to the formula type.</summary>
    Public Function LL_GET_Feldtyp(ByVal Feldtyp As String) As ListLabelFieldType
        Select Case StringNOTDBNull(Feldtyp, "").ToUpper
            Case "BOOLEAN" : LL_Feldtyp = ListLabelFieldType.Boolean
            Case "INTEGER", "DOUBLE" : LL_Feldtyp = ListLabelFieldType.Numeric
            Case "DATE", "DATETIME" : LL_Feldtyp = ListLabelFieldType.Date
            Case Else : LL_Feldtyp = ListLabelFieldType.Text
        End Select
        Return LL_Feldtyp
    End Function

    ''' <summary>Comma list (upper case) of the table variables ("TABELLE.FELD") the formula uses, as stored in Feldzuweisungen.UsedIdentifiers.</summary>
    Public Function LL_Get_UsedIdentifierslist(ByVal Formel As String) As String
        Return String.Join(",", LL.GetUsedIdentifiers(Formel).Where(Function(n) n.Contains(".")).Select(Function(n) n.ToUpper))
    End Function

    ''' <summary>The identifiers of the formula that start with one of the comma-separated table prefixes (upper case).</summary>
    Public Function LL_GET_UsedIdentifierslist_Eigen(ByVal Tabellen As String, ByVal Formel As String) As List(Of String)
        Dim Präfixe = Tabellen.ToUpper.Split(","c).Select(Function(t) t.Trim & ".").ToList
        Return LL.GetUsedIdentifiers(Formel).Select(Function(n) n.ToUpper).Where(Function(n) Präfixe.Any(Function(p) n.StartsWith(p))).ToList
    End Function
End Module
