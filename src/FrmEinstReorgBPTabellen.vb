Imports BpNT
''' <summary>Lists the ERP tables of the client with their fields and indices.</summary>
Public Class FrmEinstReorgBPTabellen

    Private Sub FrmEinstReorgBPTabellen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Protokoll.WriteEntry("Modul: Einstellungen->büro+ Tabellen wurde aufgerufen", 999)
        Try
            ' Table names come from the ERP's DataSetInfos. A failure is only logged, and the list
            ' keeps the names added so far.
            For Each Info As AutoDataSetInfo In BPapp.DataSetInfos
                lstTabellen.Items.Add(Info.Name)
            Next
        Catch ex As Exception
            Protokoll.WriteErrorEntry("büro+ Tabellen: " & ex.Message)
        End Try
    End Sub

    Private Sub LstTabellen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTabellen.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected.
        If lstTabellen.SelectedIndex < 0 Then Exit Sub
        Dim Info As AutoDataSetInfo = BPapp.DataSetInfos.Item(lstTabellen.Text)
        lblInfo.Text = Info.Name & ": " & Info.Info & " (" & Info.Fields.Count.ToString & " Felder, " & Info.Indices.Count.ToString & " Indizes)"
        ' DataGridView cannot bind a bare enumerable, so the projections are turned into lists.
        ' The anonymous properties become the column names.
        DGVFelder.DataSource = Info.Fields.Select(Function(f) New With {.Feldname = f.Name, .Typ = f.FieldType.ToString, .Groesse = f.Size, .Beschreibung = f.Info}).ToList
        ' The index fields are joined in order, so an index on Nr and Name shows "Nr + Name".
        DGVIndizes.DataSource = Info.Indices.Select(Function(i) New With {.Index = i.Name, .Felder = String.Join(" + ", i.IndexFields), .Eindeutig = i.Flags.ixUnique}).ToList
    End Sub

End Class
