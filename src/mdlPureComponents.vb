Imports PureComponents.EntrySet.Lists

''' <summary>
''' Helpers around the PureComponents controls: grid layouts, difference colouring, mouse-wheel
''' selection, and loading/saving a settings form's fields as program parameters.
''' </summary>
Module mdlPureComponents

    ''' <summary>
    ''' Separates the key:value parts within one column's line. Lines themselves are ended by
    ''' vbCrLf, so a layout string holds one line per column.
    ''' </summary>
    Private Const LayoutTrenner As String = "@@@"

    ''' <summary>
    ''' Returns one line per column, e.g.
    ''' "Text:ID@@@Width:60@@@BandVerticalIndex:0@@@BandHorizontalIndex:0@@@Expanded:True@@@IsSorted:False@@@LastSortState:Ascending@@@BandName:@@@Visible:True".
    ''' </summary>
    Public Function LightGrid_SaveColumnLayoutOrder(ByVal Grid As LightGrid) As String
        Dim Layout As New System.Text.StringBuilder
        For Each Spalte As LightGridColumn In Grid.Columns
            ' Expanded is always written as True and BandName always empty, so loading only reads
            ' back Text, Width, BandVerticalIndex, BandHorizontalIndex, IsSorted, LastSortState
            ' and Visible.
            Layout.Append("Text:" & Spalte.Text & LayoutTrenner & "Width:" & Spalte.Width & LayoutTrenner & "BandVerticalIndex:" & Spalte.BandVerticalIndex &
                          LayoutTrenner & "BandHorizontalIndex:" & Spalte.BandHorizontalIndex & LayoutTrenner & "Expanded:True" & LayoutTrenner &
                          "IsSorted:" & Spalte.IsSorted & LayoutTrenner & "LastSortState:" & Spalte.LastSortState.ToString & LayoutTrenner &
                          "BandName:" & LayoutTrenner & "Visible:" & Spalte.Visible & vbCrLf)
        Next
        Return Layout.ToString
    End Function

    ''' <summary>
    ''' Applies a layout from LightGrid_SaveColumnLayoutOrder. Columns are found by their text (or
    ''' bound name); unknown columns and an empty layout are ignored.
    ''' </summary>
    Public Sub LightGrid_LoadColumnLayoutOrder(ByVal Grid As LightGrid, ByVal Layout As String)
        ' Collects the matched columns keyed by their saved vertical position, so the SortedList
        ' orders them by that key whatever order the lines come in.
        Dim Reihenfolge As New SortedList(Of Integer, LightGridColumn)
        If String.IsNullOrEmpty(Layout) Then Exit Sub
        ' Accepts both CrLf and bare LF line ends, and blank lines are dropped.
        For Each Zeile As String In Layout.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim Werte As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each Teil As String In Zeile.Split({LayoutTrenner}, StringSplitOptions.None)
                Dim pos As Integer = Teil.IndexOf(":"c)
                ' The key is everything before the first colon and must not be empty, and the
                ' value keeps any later colons. If a key appears twice in one line, the last value
                ' wins.
                If pos > 0 Then Werte(Teil.Substring(0, pos)) = Teil.Substring(pos + 1)
            Next
            If Not Werte.ContainsKey("Text") Then Continue For
            Dim Spalte As LightGridColumn = Grid.Columns.Cast(Of LightGridColumn).FirstOrDefault(Function(c) String.Equals(c.Text, Werte("Text"), StringComparison.OrdinalIgnoreCase))
            ' When no column's text matches case-insensitively, the grid's own string lookup on
            ' Columns is tried before the line is skipped.
            If Spalte Is Nothing Then Spalte = Grid.Columns(Werte("Text"))
            If Spalte Is Nothing Then Continue For
            If Werte.ContainsKey("Width") AndAlso IsNumeric(Werte("Width")) Then Spalte.Width = CInt(Werte("Width"))
            ' Anything other than FALSE counts as visible, so an empty or unexpected value shows
            ' the column. IsSorted below works the other way and needs exactly TRUE.
            If Werte.ContainsKey("Visible") Then Spalte.Visible = (Werte("Visible").ToUpper <> "FALSE")
            If Werte.ContainsKey("BandHorizontalIndex") AndAlso IsNumeric(Werte("BandHorizontalIndex")) Then Spalte.BandHorizontalIndex = CInt(Werte("BandHorizontalIndex"))
            If Werte.ContainsKey("IsSorted") Then Spalte.IsSorted = (Werte("IsSorted").ToUpper = "TRUE")
            If Werte.ContainsKey("LastSortState") Then Spalte.LastSortState = If(Werte("LastSortState").ToUpper = "DESCENDING", SortDirection.Descending, SortDirection.Ascending)
            Dim Index As Integer = Reihenfolge.Count
            ' Key is BandVerticalIndex times 1000 plus the number of columns collected so far, so
            ' file order breaks ties. For example, a third collected column with saved index 2
            ' gets key 2002, and without a numeric index it gets key 2.
            If Werte.ContainsKey("BandVerticalIndex") AndAlso IsNumeric(Werte("BandVerticalIndex")) Then Index = CInt(Werte("BandVerticalIndex")) * 1000 + Reihenfolge.Count
            ' On a key collision the first column keeps the slot and the later one is left out of
            ' the ordering, though its width and other settings are already applied.
            If Not Reihenfolge.ContainsKey(Index) Then Reihenfolge.Add(Index, Spalte)
        Next
        ' Visits the collected columns from the highest key down and sets each one's
        ' BandVerticalIndex to 0.
        For Each Spalte As LightGridColumn In Reihenfolge.Values.Reverse
            Spalte.BandVerticalIndex = 0
        Next
    End Sub

    ''' <summary>
    ''' Marks the assignment cells that differ from the default (Vorgabe) in light yellow. With
    ''' AlleZeilen every row is checked, otherwise only the selected row.
    ''' </summary>
    Public Sub LightGrid_Unterschiede_einfaerben(ByVal Grid As LightGrid, ByVal SpalteFeldzuweisung As Integer, ByVal SpalteVorgabe As Integer, ByVal AlleZeilen As Boolean)
        Dim Zeilen As IEnumerable(Of LightGridRow) = Grid.Rows
        If Not AlleZeilen Then
            If Grid.SelectedRow Is Nothing Then Exit Sub
            Zeilen = {Grid.SelectedRow}
        End If
        For Each Zeile As LightGridRow In Zeilen
            ' The first row with fewer cells than either column index ends the whole pass,
            ' including the Invalidate call.
            If SpalteFeldzuweisung >= Zeile.Cells.Count OrElse SpalteVorgabe >= Zeile.Cells.Count Then Exit Sub
            Dim Zelle As LightGridCell = Zeile.Cells(SpalteFeldzuweisung)
            Dim Vorgabe As String = Zeile.Cells(SpalteVorgabe).Text.Trim
            Zelle.UseLocalStyle = True
            ' An empty default never colours. For example, default "Preis1" and cell " Preis2 "
            ' gives light yellow, while "Preis1 " matches after trimming and resets to
            ' Color.Empty.
            Zelle.Style.BackColor = If(Vorgabe <> "" AndAlso Zelle.Text.Trim <> Vorgabe, Color.LightYellow, Color.Empty)
        Next
        Grid.Invalidate(True)
    End Sub

    ''' <summary>
    ''' Moves the selection one row per wheel step and shows it. Returns the new row index, or -1
    ''' when the grid has no rows.
    ''' </summary>
    Public Function PureLightGridMouseScroll(ByVal e As MouseEventArgs, ByVal Grid As LightGrid) As Integer
        If Grid.Rows.Count = 0 OrElse e.Delta = 0 Then Return -1
        ' Moves one row per event whatever the wheel amount: with row 5 selected, Delta +120 gives
        ' 4 and Delta -240 gives 6. With no selection the target is row 0.
        Dim Zeile As Integer = If(Grid.SelectedRow Is Nothing, 0, Grid.SelectedRow.Index - Math.Sign(e.Delta))
        Zeile = Math.Max(0, Math.Min(Zeile, Grid.Rows.Count - 1))
        Grid.ScrollToRow(Zeile)
        ' Selects the second cell, or the first when the row has only one cell.
        Grid.Rows(Zeile).Cells(Math.Min(1, Grid.Rows(Zeile).Cells.Count - 1)).Selected = True
        Return Zeile
    End Function

    ''' <summary>
    ''' Fills the form's entry fields from the program parameters. The parameter name is the control
    ''' name without its type prefix (chkAutoLogon: AUTOLOGON); fields tagged "INDIREKT" are left out.
    ''' Returns False if a value could not be loaded.
    ''' </summary>
    Public Function Pure_Formularfelder_Laden(ByVal Formular As Control, ByVal Tabelle As String, ByVal Verbindung As Object, ByVal Container As Control) As Boolean
        Try
            ' Without a Container the whole form is searched.
            For Each Feld As Control In Formularfelder(If(Container, Formular))
                Dim Wert As Object = FBGetProgrammParameter(Parametername(Feld), Parametertyp(Feld), Tabelle, Verbindung)
                ' A missing or NULL parameter leaves the field's current value untouched.
                If Wert Is Nothing OrElse IsDBNull(Wert) Then Continue For
                If TypeOf Feld Is CheckBox Then
                    CType(Feld, CheckBox).Checked = CBool(Wert)
                ElseIf TypeOf Feld Is NumericUpDown Then
                    Dim Zahl As NumericUpDown = CType(Feld, NumericUpDown)
                    ' Clamped into the control's range. For example, 250 with Maximum 100 loads as
                    ' 100.
                    Zahl.Value = Math.Max(Zahl.Minimum, Math.Min(Zahl.Maximum, CDec(Wert)))
                ElseIf TypeOf Feld Is DateTimePicker Then
                    Dim Datum As DateTimePicker = CType(Feld, DateTimePicker)
                    If CDate(Wert) >= Datum.MinDate AndAlso CDate(Wert) <= Datum.MaxDate Then Datum.Value = CDate(Wert)
                Else
                    Feld.Text = CStr(Wert)
                End If
            Next
            Return True
        Catch ex As Exception
            ' Any failed conversion or lookup stops the loop. Fields handled before it keep their
            ' new values.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the form's entry fields as program parameters, see Pure_Formularfelder_Laden.
    ''' </summary>
    Public Function Pure_Formularfelder_Schreiben(ByVal Formular As Control, ByVal Tabelle As String, ByVal Verbindung As Object, ByVal Container As Control) As Boolean
        Try
            For Each Feld As Control In Formularfelder(If(Container, Formular))
                Dim Wert As Object = Feld.Text
                If TypeOf Feld Is CheckBox Then
                    Wert = CType(Feld, CheckBox).Checked
                ElseIf TypeOf Feld Is NumericUpDown Then
                    ' Converted to Double to match the DOUBLE parameter type chosen in
                    ' Parametertyp.
                    Wert = CDbl(CType(Feld, NumericUpDown).Value)
                ElseIf TypeOf Feld Is DateTimePicker Then
                    Wert = CType(Feld, DateTimePicker).Value
                End If
                FBSetProgrammParameter(Parametername(Feld), Parametertyp(Feld), Wert, Tabelle, Verbindung)
            Next
            Return True
        Catch ex As Exception
            ' Parameters written before the failing field stay saved.
            Return False
        End Try
    End Function

    ''' <summary>All entry fields below Eltern, without those tagged "INDIREKT".</summary>
    Private Iterator Function Formularfelder(ByVal Eltern As Control) As IEnumerable(Of Control)
        For Each Feld As Control In Eltern.Controls
            ' The INDIREKT tag, compared case-insensitively, excludes only the entry field itself.
            ' A container tagged INDIREKT is not an entry field, so its children are still
            ' searched through the ElseIf branch.
            If UCase(CStr(If(Feld.Tag, ""))) <> "INDIREKT" AndAlso Feld.Name <> "" AndAlso
               (TypeOf Feld Is TextBoxBase OrElse TypeOf Feld Is CheckBox OrElse TypeOf Feld Is NumericUpDown OrElse TypeOf Feld Is ComboBox OrElse TypeOf Feld Is DateTimePicker) Then
                Yield Feld
            ElseIf Feld.HasChildren AndAlso Not TypeOf Feld Is NumericUpDown Then
                For Each Kind As Control In Formularfelder(Feld)
                    Yield Kind
                Next
            End If
        Next
    End Function

    Private Function Parametername(ByVal Feld As Control) As String
        ' Only a leading prefix with an optional underscore is removed and the rest keeps its
        ' case. For example, "chkAutoLogon" gives "AutoLogon", "txt_Server" gives "Server", and a
        ' name without a prefix is unchanged.
        Return Text.RegularExpressions.Regex.Replace(Feld.Name, "^(txt|chk|nud|combo|cbo|dtp)_?", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    Private Function Parametertyp(ByVal Feld As Control) As FBProgramParameterType
        If TypeOf Feld Is CheckBox Then Return FBProgramParameterType.BOOLEAN
        If TypeOf Feld Is NumericUpDown Then Return FBProgramParameterType.DOUBLE
        If TypeOf Feld Is DateTimePicker Then Return FBProgramParameterType.DATE
        ' Only a TextBox with a password character or the system password character is stored as
        ' PASSWORD. Every other text control and any ComboBox falls through to STRING.
        If TypeOf Feld Is TextBox AndAlso (CType(Feld, TextBox).PasswordChar <> vbNullChar OrElse CType(Feld, TextBox).UseSystemPasswordChar) Then Return FBProgramParameterType.PASSWORD
        Return FBProgramParameterType.STRING
    End Function

End Module
