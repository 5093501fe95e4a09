' Stand-in for the List & Label formula designer: the formula is typed in a text box, the defined
' variables and fields are listed with their current values (double click inserts the name), and
' the preview shows the result or the error.
Friend Class FormelDialog
    Inherits Form
    Private ReadOnly LL As ListLabel
    Private ReadOnly txtFormel As New TextBox With {.Multiline = True, .Dock = DockStyle.Top, .Height = 110, .ScrollBars = ScrollBars.Vertical, .Font = New Font(FontFamily.GenericMonospace, 10)}
    Private ReadOnly lstNamen As New ListBox With {.Dock = DockStyle.Fill, .HorizontalScrollbar = True}
    Private ReadOnly lblErgebnis As New Label With {.Dock = DockStyle.Top, .Height = 40, .BorderStyle = BorderStyle.FixedSingle}
    Private ReadOnly lblHilfe As New Label With {.Dock = DockStyle.Bottom, .Height = 36}

    Friend ReadOnly Property Formel As String
        Get
            Return txtFormel.Text
        End Get
    End Property

    Friend Sub New(ll As ListLabel, formel As String, typ As LlFieldType, titel As String)
        Me.LL = ll
        Text = "Formel" & If(titel <> "", ": " & titel, "") & " (" & [Enum].GetName(GetType(LlFieldType), typ And 7) & ")"
        Size = New Size(760, 560)
        StartPosition = FormStartPosition.CenterParent
        Dim unten As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim abbruch As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel}
        unten.Controls.AddRange({abbruch, ok})
        AcceptButton = ok : CancelButton = abbruch
        Controls.AddRange({lstNamen, lblHilfe, lblErgebnis, txtFormel, unten})
        ' Only the defined variables and fields are listed here, with their current values. The
        ' real List & Label formula editor also offers its functions and operators for insertion.
        Dim namen As New List(Of String)
        For Each c In {ll.Variables, ll.Fields}
            For Each n In c.Namen
                namen.Add(n & " = " & If(c.Werte(n), "").ToString)
            Next
        Next
        Dim sortieren As Integer = 1
        ll.Core.Optionen.TryGetValue(LlOption.SortVariables, sortieren)
        If sortieren <> 0 Then namen.Sort(StringComparer.OrdinalIgnoreCase)
        lstNamen.Items.AddRange(namen.ToArray)
        AddHandler txtFormel.TextChanged, AddressOf Vorschau
        AddHandler lstNamen.DoubleClick, AddressOf Einfügen
        AddHandler lstNamen.SelectedIndexChanged, Sub() lblHilfe.Text = If(lstNamen.SelectedItem Is Nothing, "", LL.Hilfetext(NameAus(lstNamen.SelectedItem)))
        txtFormel.Text = If(formel, "")
        Vorschau()
    End Sub

    Private Shared Function NameAus(eintrag As Object) As String
        Dim t = CStr(eintrag)
        Return t.Substring(0, t.IndexOf(" = "))
    End Function

    Private Sub Einfügen()
        If lstNamen.SelectedItem Is Nothing Then Exit Sub
        txtFormel.SelectedText = NameAus(lstNamen.SelectedItem)
        txtFormel.Focus()
    End Sub

    Private Sub Vorschau()
        Try
            lblErgebnis.Text = "Ergebnis: " & If(LL.EvaluateExpression(txtFormel.Text), "").ToString
            lblErgebnis.ForeColor = Color.Black
        Catch ex As Exception
            lblErgebnis.Text = "Fehler: " & ex.Message
            lblErgebnis.ForeColor = Color.DarkRed
        End Try
    End Sub
End Class
