Imports BpNT
Imports FirebirdSql.Data.FirebirdClient
''' <summary>
''' Reads the field list of the ERP tables that the field pages need into BPFelder, the table
''' that BPFelder_Plausibelprüfung checks and that the field lists are built from when the
''' ModulGeschwindigkeit licence is active.
''' </summary>
Public Class FrmEinstAllgBPFelder

    Private Sub FrmEinstAllgBPFelder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Protokoll.WriteEntry("Modul: Einstellungen->büro+ Felder wurde aufgerufen", 999)
        Anzeigen()
    End Sub

    ''' <summary>
    ''' Reloads BPFelder sorted by table and field name and binds the grid to it. The shared Meldung
    ''' is then overwritten by BPFelder_Plausibelprüfung: an empty result counts as complete
    ''' (green), and any text is shown as the problem (pink).
    ''' </summary>
    Private Sub Anzeigen()
        FBFillDataset("BPFelder", FBDataAdapter_BPFelder, "", "Select * from BPFelder order by Tabelle, Feldname;", "", Nothing, Nothing)
        DGVBPFelder.DataSource = FBDataset.Tables("BPFelder")
        Meldung = BPFelder_Plausibelprüfung()
        lblStatus.Text = If(Meldung = "", "Die interne Feldliste der büro+ Felder ist vollständig.", Meldung)
        lblStatus.BackColor = If(Meldung = "", Color.LightGreen, Color.LightPink)
    End Sub

    ''' <summary>Replaces the rows of each table with its current fields (type, description, size, access).</summary>
    Private Sub CmdEinlesen_Click(sender As Object, e As EventArgs) Handles cmdEinlesen.Click
        Cursor.Current = Cursors.WaitCursor
        ' Only these five tables are read. Rows of any other table in BPFelder are left as they
        ' are.
        For Each Tabelle As String In {"Adressen", "Anschriften", "Ansprechpartner", "Vorgang", "VorgangPosition"}
            Try
                ' Opening the table comes before the delete, so a table that cannot be opened
                ' keeps its old rows and the loop goes on with the next one. An error during the
                ' inserts, however, leaves that table with only the fields written so far.
                Dim Daten As AutoDataSet = BPapp.DataSetInfos.Item(Tabelle).CreateDataSet
                ' The table's rows are removed first, so reading it again replaces them rather
                ' than duplicating them.
                Using cmd As New FbCommand("delete from BPFelder where Tabelle=@Tabelle;")
                    cmd.Parameters.AddWithValue("@Tabelle", Tabelle)
                    FBExecuteQueryWithParameter(cmd)
                End Using
                For Each Feld As AutoField In Daten.Fields
                    Dim Zugriff As Boolean
                    ' Reading CanAccess can throw for a field. Such a field is still stored, with
                    ' access 0.
                    Try
                        Zugriff = Feld.CanAccess
                    Catch
                        Zugriff = False
                    End Try
                    Using cmd As New FbCommand("insert into BPFelder (Tabelle, Feldname, Feldtyp, Feldbeschreibung, FeldGroesse, CanAccess) values (@Tabelle, @Feldname, @Feldtyp, @Feldbeschreibung, @FeldGroesse, @CanAccess);")
                        cmd.Parameters.AddWithValue("@Tabelle", Tabelle)
                        cmd.Parameters.AddWithValue("@Feldname", Feld.Name)
                        cmd.Parameters.AddWithValue("@Feldtyp", Feld.FieldInfo.FieldType.ToString)
                        cmd.Parameters.AddWithValue("@Feldbeschreibung", Feld.Info)
                        cmd.Parameters.AddWithValue("@FeldGroesse", Feld.FieldInfo.Size)
                        ' The flag is stored as 1 or 0.
                        cmd.Parameters.AddWithValue("@CanAccess", If(Zugriff, 1, 0))
                        FBExecuteQueryWithParameter(cmd)
                    End Using
                Next
                Protokoll.WriteEntry("büro+ Felder der Tabelle " & Tabelle & " wurden eingelesen.", 999)
            Catch ex As Exception
                Protokoll.WriteErrorEntry("büro+ Felder der Tabelle " & Tabelle & ": " & ex.Message)
            End Try
        Next
        ' The grid and the status are refreshed afterwards, so the check runs against the newly
        ' written rows.
        Anzeigen()
        Cursor.Current = Cursors.Default
    End Sub

End Class
