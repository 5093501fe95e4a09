Imports combit.ListLabel19

''' <summary>
''' Shared routines of the field assignment pages (grid DGVFelder with the rows of Feldzuweisungen,
''' txtFeldzuweisung, lblID/lblFeldname/lblFeldTyp/..., the Vorgabe popup, cmdLL_FX). They work on
''' the controls that GetAlleFormularControls collected last (AlleFormularControls).
''' </summary>
Public Module mdlFormular
    ''' <summary>Target field whose list fields (LL_Define_Fields) are currently defined.</summary>
    Public Formular_FX_LetztesZielFeld As String = ""
    ''' <summary>The page whose controls GetAlleFormularControls collected last.</summary>
    Private Function Formular() As Form
        Return If(AlleFormularControls.Count = 0, Nothing, CType(AlleFormularControls(0), Control).FindForm)
    End Function

    ''' <summary>The control of the current page (Nothing when the page has none of that name).</summary>
    Private Function Ctl(ByVal Name As String) As Control
        For Each c As Control In AlleFormularControls
            If String.Equals(c.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Return Nothing
    End Function

    Private Sub Seite(ByVal sender As Object)
        Dim f As Form = TryCast(sender, Form)
        If f Is Nothing AndAlso TypeOf sender Is Control Then f = CType(sender, Control).FindForm
        If f IsNot Nothing AndAlso f IsNot Formular() Then GetAlleFormularControls(f)
    End Sub

    ''' <summary>Outside the IDE the technical labels (ID, type, target table, possible values) are hidden.</summary>
    Public Sub Formular_DontShowIDEInformation(ByVal f As Form)
        Seite(f)
        If IsIde() Then Exit Sub
        For Each n In {"lblID", "lblFeldTyp", "lblZieltabelle", "lblPossibleValues"}
            If Ctl(n) IsNot Nothing Then Ctl(n).Visible = False
        Next
    End Sub

    ''' <summary>Column name (upper case) to index of the filled table (FBDataset "FELDZUWEISUNGEN" by
    ''' default); ID becomes the primary key so that the pages can find the row with Rows.Find.</summary>
    Public Function Formular_DGVFuellen(ByVal Tabelle As DataTable, ByVal Tabellenname As String) As Hashtable
        Dim Spalten As New Hashtable
        ' Without a name, the table that the page has just filled (FBFillDataset adds it last).
        If Tabelle Is Nothing Then Tabelle = If(Tabellenname = "", FBDataset.Tables(FBDataset.Tables.Count - 1), FBDataset.Tables(Tabellenname))
        If Tabelle Is Nothing Then Return Spalten
        For Each c As DataColumn In Tabelle.Columns
            Spalten(c.ColumnName.ToUpper) = c.Ordinal
        Next
        Try
            If Tabelle.Columns.Contains("ID") AndAlso Tabelle.PrimaryKey.Length = 0 Then Tabelle.PrimaryKey = {Tabelle.Columns("ID")}
        Catch ex As Exception
        End Try
        Return Spalten
    End Function

    ''' <summary>Selects the first row and loads it like a click; False when the grid is empty.</summary>
    Public Function Formular_DGVShowFirstRow(ByVal HashSpaltenindex As Hashtable) As Boolean
        Dim Grid = TryCast(Ctl("DGVFelder"), PureComponents.EntrySet.Lists.LightGrid)
        If Grid Is Nothing OrElse Grid.Rows.Count = 0 Then Return False
        Try
            Dim Zelle = Grid.Rows(0).Cells(If(HashSpaltenindex.ContainsKey("FELDNAME"), CInt(HashSpaltenindex("FELDNAME")), 1))
            Zelle.Selected = True
            CallByName(Formular(), "DGVTabellenfelderClick", CallType.Method, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(Zelle))
            Return True
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Formular_DGVShowFirstRow: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>F2 in the assignment box opens the formula editor.</summary>
    Public Sub Formular_Lupe(ByVal sender As Object, ByVal e As KeyEventArgs)
        Seite(sender)
        If e.KeyCode = Keys.F2 AndAlso Ctl("cmdLL_FX") IsNot Nothing AndAlso Ctl("cmdLL_FX").Enabled Then
            e.Handled = True
            CObj(Ctl("cmdLL_FX")).PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Opens the formula editor for the selected target field with the defined variables and the
    ''' field's list fields. A confirmed formula goes into txtFeldzuweisung (which refreshes the
    ''' preview) and is saved into Feldzuweisungen. Titel "" shows field name and description.
    ''' </summary>
    Public Sub Formular_LL_FX_Click(ByVal f As Form, ByVal Titel As String)
        Seite(f)
        If Ctl("chkGesperrt") IsNot Nothing AndAlso CObj(Ctl("chkGesperrt")).Checked Then
            MessageBox.Show("Gesperrt!")
            Exit Sub
        End If
        Dim Feldname As String = Ctl("lblFeldname").Text
        Dim Formel As String = Ctl("txtFeldzuweisung").Text
        Dim Typ As LlFieldType = CType(LL_GET_Feldtyp(Ctl("lblFeldTyp").Text), LlFieldType)
        If Titel = "" Then Titel = Feldname & If(Ctl("lblFeldbeschreibung") Is Nothing, "", " - " & Ctl("lblFeldbeschreibung").Text)
        If Formular_FX_LetztesZielFeld <> Feldname Then
            Formular_FX_LetztesZielFeld = Feldname
            LL_Define_Fields(Feldname, True)
        End If
        If LL.Core.LlDlgEditLine(f.Handle, Formel, Typ, Titel, False) <> 0 OrElse Formel = Ctl("txtFeldzuweisung").Text Then Exit Sub
        Ctl("txtFeldzuweisung").Text = Formel
        If Not IsNumeric(Ctl("lblID").Text) Then Exit Sub
        Dim Cmd As New FirebirdSql.Data.FirebirdClient.FbCommand("Update Feldzuweisungen set Feldzuweisung=@Feldzuweisung where ID=@ID;")
        Cmd.Parameters.AddWithValue("@Feldzuweisung", Formel)
        Cmd.Parameters.AddWithValue("@ID", CInt(Ctl("lblID").Text))
        FBExecuteQueryWithParameter(Cmd)
        Cmd.Dispose()
        Try
            Dim Zeile As DataRow = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(Ctl("lblID").Text))
            If Zeile IsNot Nothing Then Zeile("FELDZUWEISUNG") = Formel
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>A locked row (chkGesperrt) cannot be edited, nor take its default.</summary>
    Public Sub Formular_CheckGesperrt()
        Dim Gesperrt As Boolean = Ctl("chkGesperrt") IsNot Nothing AndAlso CBool(CObj(Ctl("chkGesperrt")).Checked)
        If Ctl("txtFeldzuweisung") IsNot Nothing Then CObj(Ctl("txtFeldzuweisung")).ReadOnly = Gesperrt
        For Each n In {"cmdLL_FX", "cmdVorgabe", "cmdVorgabeUebernehmen"}
            If Ctl(n) IsNot Nothing Then Ctl(n).Enabled = Not Gesperrt
        Next
    End Sub

    ''' <summary>Shows the default formula (txtVorgabe) with its apply and close buttons.</summary>
    Public Sub Formular_VorgabeClick(ByVal f As Form)
        Seite(f)
        For Each n In {"txtVorgabe", "cmdVorgabeClose", "cmdVorgabeUebernehmen"}
            If Ctl(n) IsNot Nothing Then
                Ctl(n).Visible = True
                Ctl(n).BringToFront()
            End If
        Next
        Formular_CheckGesperrt()
    End Sub

    Public Sub Formular_CMDVorgabeUebernehmen_click(ByVal sender As Object, ByVal e As EventArgs)
        Seite(sender)
        Ctl("txtFeldzuweisung").Text = Ctl("txtVorgabe").Text
        Formular_cmdVorgabeClose_Click(sender, e)
    End Sub

    Public Sub Formular_cmdVorgabeClose_Click(ByVal sender As Object, ByVal e As EventArgs)
        Seite(sender)
        For Each n In {"txtVorgabe", "cmdVorgabeClose", "cmdVorgabeUebernehmen"}
            If Ctl(n) IsNot Nothing Then Ctl(n).Visible = False
        Next
    End Sub

    ''' <summary>False while the variables of a sample record are loaded (page disabled, wait cursor), True when done.</summary>
    Public Sub Formular_Felddarstellung(ByVal Fertig As Boolean)
        For Each n In {"DGVFelder", "txtFeldzuweisung", "cmdLL_FX"}
            If Ctl(n) IsNot Nothing Then Ctl(n).Enabled = Fertig
        Next
        Cursor.Current = If(Fertig, Cursors.Default, Cursors.WaitCursor)
        If Fertig Then Formular_CheckGesperrt()
    End Sub
End Module
