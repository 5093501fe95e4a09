' Keeps one chosen selection field, shown as "SEL<n>", as the ID source for article sync and
' adjusts the image-upload options. Load fills the controls, including the hidden text box, from
' the APPPARAMETER store. Shown lists the DOUBLE and FLOAT fields from BPSelFeldArtikel in the
' combo and selects the entry matching the text box. Picking a combo entry writes its key back
' into the text box. On closing, that key goes into the OXID field-assignment rows of two target
' tables, and the form fields are saved again.
Imports System.Data.SqlDbType
Public Class FrmEinstSyncArtikAllgemein

    Private Sub FrmEinstSyncArtikelAllgemein_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim SQLQuery As String

        ' Apostrophes are doubled so the value stays inside the SQL literal. For example, the text
        ' box value "sel3" is stored as ARTIKEL.SEL3.
        SQLQuery = "Update Feldzuweisungen set " & " Feldzuweisung='ARTIKEL." & txtBPARTSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" & " where Feldzuweisungen.Quelltabelle='ARTIKEL' and zieltabelle='oxarticles' and Feldname='OXID';"
        Dim SQLError As String = ""
        FBExecuteSQLNonQuery(SQLQuery, Nothing, SQLError)

        ' Same row and same value as above, written to the UsedIdentifiers column.
        SQLQuery = "Update Feldzuweisungen set " & " UsedIdentifiers='ARTIKEL." & txtBPARTSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" & " where Feldzuweisungen.Quelltabelle='ARTIKEL' and zieltabelle='oxarticles' and Feldname='OXID';"
        SQLError = ""
        FBExecuteSQLNonQuery(SQLQuery, Nothing, SQLError)

        SQLQuery = "Update Feldzuweisungen set " & " Vorgabe='ARTIKEL." & txtBPARTSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" & " where Feldzuweisungen.Quelltabelle='ARTIKEL' and zieltabelle='oxarticles' and Feldname='OXID';"
        SQLError = ""
        FBExecuteSQLNonQuery(SQLQuery, Nothing, SQLError)

        ' These three updates repeat the oxarticles updates for the oxartextends OXID row, so both
        ' target tables get the same source field.
        SQLQuery = "Update Feldzuweisungen set " & " Feldzuweisung='ARTIKEL." & txtBPARTSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" & " where Feldzuweisungen.Quelltabelle='ARTIKEL' and zieltabelle='oxartextends' and Feldname='OXID';"
        SQLError = ""
        FBExecuteSQLNonQuery(SQLQuery, Nothing, SQLError)

        SQLQuery = "Update Feldzuweisungen set " & " UsedIdentifiers='ARTIKEL." & txtBPARTSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" & " where Feldzuweisungen.Quelltabelle='ARTIKEL' and zieltabelle='oxartextends' and Feldname='OXID';"
        SQLError = ""
        FBExecuteSQLNonQuery(SQLQuery, Nothing, SQLError)

        SQLQuery = "Update Feldzuweisungen set " & " Vorgabe='ARTIKEL." & txtBPARTSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" & " where Feldzuweisungen.Quelltabelle='ARTIKEL' and zieltabelle='oxartextends' and Feldname='OXID';"
        SQLError = ""
        FBExecuteSQLNonQuery(SQLQuery, Nothing, SQLError)
        ' Persists all form fields, including the hidden text box, so the next Load can restore
        ' the selection.
        Call Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)


    End Sub

    Private Sub FrmEinstSyncArtikelAllgemein_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs before Shown, so the text box already holds the stored key that Comboseleintragen
        ' searches for.
        Call Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Allgemein wurde aufgerufen", 999)
    End Sub


    Private Sub FrmEinstSyncArtikelAllgemein_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Outside the IDE the text box gets zero size. It still holds and saves the key but cannot
        ' be seen.
        If IsIde() = False Then
            txtBPARTSelFeld_SCSWWSHOPID.Size = New Size(0, 0)
        End If

        If FBGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing) Then
            Me.GrpBoxBilderFTP.Visible = True
            Me.GrpBoxBilderAPI.Visible = False
            ' In FTP mode the always-upload option is cleared.
            Me.ChkImageAlwaysUpload.Checked = False
        Else
            Me.GrpBoxBilderFTP.Visible = False
            Me.GrpBoxBilderAPI.Visible = True
        End If

        ComboBPARTSelFeld_SCSWWSHOPID.Items.Clear()
        Dim SelString As String
        For Each deSelFeld As DictionaryEntry In BPSelFeldArtikel
            ' This assigns the BPSelFeld variable declared outside this method, not a local one.
            BPSelFeld = deSelFeld.Value
            If BPSelFeld.Fieldtype.ToString.ToUpper = "DOUBLE" Or BPSelFeld.Fieldtype.ToString.ToUpper = "FLOAT" Then
                ' The entry has the form "SEL<number> - info - type". The text before the first
                ' hyphen serves as the key when matching and saving.
                SelString = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                ComboBPARTSelFeld_SCSWWSHOPID.Items.Add(SelString)
            End If
        Next
        ' With no matching fields, the method stops before any combo entry is selected.
        If ComboBPARTSelFeld_SCSWWSHOPID.Items.Count = 0 Then
            MessageBox.Show("Kein SCSWWSHOPID Selektionsfeld bei den Artikelkategorien gefunden - das muss im büro+ angelegt sein!")
            Exit Sub
        End If
        Call Comboseleintragen()

    End Sub

    Private Sub ComboBPARTSelFeld_SCSWWSHOPID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPARTSelFeld_SCSWWSHOPID.SelectedIndexChanged
        txtBPARTSelFeld_SCSWWSHOPID.Focus()
        ' Takes the trimmed text before the first hyphen. For example, "SEL5 - Info - Double"
        ' becomes "SEL5".
        txtBPARTSelFeld_SCSWWSHOPID.Text = Trim(Strings.Left(ComboBPARTSelFeld_SCSWWSHOPID.Text, (InStr(ComboBPARTSelFeld_SCSWWSHOPID.Text, "-") - 1)))
    End Sub

    Public Sub Comboseleintragen()
        Dim Suchstring As String = ""
        Dim I As Integer = 0
        Suchstring = Trim(txtBPARTSelFeld_SCSWWSHOPID.Text)
        For I = 0 To Me.ComboBPARTSelFeld_SCSWWSHOPID.Items.Count - 1
            ' This uses the same key extraction as the combo handler, and the first match wins.
            ' Setting SelectedIndex raises SelectedIndexChanged, which writes the same key back.
            ' If nothing matches, the selection is left as it is.
            If Trim(Strings.Left(Me.ComboBPARTSelFeld_SCSWWSHOPID.Items(I).ToString, (InStr(Me.ComboBPARTSelFeld_SCSWWSHOPID.Items(I).ToString, "-") - 1))) = Suchstring Then
                Me.ComboBPARTSelFeld_SCSWWSHOPID.SelectedIndex = I
                Exit Sub
            End If
        Next
    End Sub


End Class
