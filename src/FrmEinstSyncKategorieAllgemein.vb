''' <summary>
''' Lets the user choose which numeric selection field of the article categories holds the shop ID,
''' and stores that choice. On load the form fields come from APPPARAMETER. On show the combo is
''' filled from BPSelFeldArtikelKategorien and the entry matching the text box is preselected.
''' Picking a combo entry copies its SEL prefix into the text box, and on closing that text is
''' written into the ID row of Feldzuweisungen before the form fields are saved back.
''' </summary>
Public Class FrmEinstSyncKategorieAllgemein
    Private Sub FrmEinstSyncKategorieAllgemein_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Example: text "sel3" is stored as ARTIKELKATEGORIEN.SEL3; apostrophes are doubled so the
        ' value stays inside the SQL string literal.
        Dim SQL As String

        'Selektionsfeld mit SCSWWSHOPID
        SQL = "Update Feldzuweisungen set " &
            " Feldzuweisung='ARTIKELKATEGORIEN." & txtBPARTKATSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" &
            " where Feldzuweisungen.Quelltabelle='ARTIKELKATEGORIEN' and zieltabelle='s_categories' and Feldname='ID';"
        ' Each update has its own error text and message, and a failed update does not stop the
        ' later updates or the final save.
        Dim Fehler As String = ""
        FBExecuteSQLNonQuery(SQL, Nothing, Fehler)
        If Fehler <> "" Then MessageBox.Show("Fehler beim Speichern der Feldzuweisung: " & Fehler)

        ' The same value also goes into Vorgabe and then UsedIdentifiers of that row.
        SQL = "Update Feldzuweisungen set " &
            " Vorgabe='ARTIKELKATEGORIEN." & txtBPARTKATSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" &
            " where Feldzuweisungen.Quelltabelle='ARTIKELKATEGORIEN' and zieltabelle='s_categories' and Feldname='ID';"
        Fehler = ""
        FBExecuteSQLNonQuery(SQL, Nothing, Fehler)
        If Fehler <> "" Then MessageBox.Show("Fehler beim Speichern der Feldzuweisung: " & Fehler)

        SQL = "Update Feldzuweisungen set " &
            " UsedIdentifiers='ARTIKELKATEGORIEN." & txtBPARTKATSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" &
            " where Feldzuweisungen.Quelltabelle='ARTIKELKATEGORIEN' and zieltabelle='s_categories' and Feldname='ID';"
        Fehler = ""
        FBExecuteSQLNonQuery(SQL, Nothing, Fehler)
        If Fehler <> "" Then MessageBox.Show("Fehler beim Speichern der Feldzuweisung: " & Fehler)

        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstSyncKategorieAllgemein_Load(sender As Object, e As EventArgs) Handles Me.Load
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)

        Protokoll.WriteEntry("Modul: Einstellungen->Kategorie Allgemein wurde aufgerufen", 999)
    End Sub

    Private Sub FrmEinstSyncKategorieAllgemein_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If IsIde() = False Then
            ' Outside the IDE the text box is shrunk to nothing but still carries the value that
            ' is loaded and saved.
            txtBPARTKATSelFeld_SCSWWSHOPID.Size = New Size(0, 0)
        End If


        'Füllung Combo Selektionsfeld Shopware ID
        ComboBPARTKATSelFeld_SCSWWSHOPID.Items.Clear()
        Dim Ausgabe As String

        Dim Enumerator As IDictionaryEnumerator = BPSelFeldArtikelKategorien.GetEnumerator()
        While Enumerator.MoveNext()
            Dim item As DictionaryEntry = CType(Enumerator.Current, DictionaryEntry)
            ' BPSelFeld is overwritten on every pass.
            BPSelFeld = CType(item.Value, BPSelFeldStruct)

            ' Only DOUBLE or FLOAT fields are offered, e.g. "SEL3 - info - Double".
            If BPSelFeld.Fieldtype.ToUpper = "DOUBLE" Or
                  BPSelFeld.Fieldtype.ToUpper = "FLOAT" Then
                Ausgabe = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString()
                ComboBPARTKATSelFeld_SCSWWSHOPID.Items.Add(Ausgabe)
            End If
        End While

        ' With no entries the preselection is skipped.
        If ComboBPARTKATSelFeld_SCSWWSHOPID.Items.Count = 0 Then
            MessageBox.Show("Kein SCSWWSHOPID Selektionsfeld bei den Artikelkategorien gefunden - das muss im büro+ angelegt sein!")
            Exit Sub
        End If

        Comboseleintragen()

    End Sub

    Private Sub ComboBPARTSelFeld_SCSWWSHOPID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPARTKATSelFeld_SCSWWSHOPID.SelectedIndexChanged
        txtBPARTKATSelFeld_SCSWWSHOPID.Focus()
        ' For "SEL3 - info - Double" the first "-" is at position 6, so Left takes "SEL3 " and
        ' Trim gives "SEL3".
        txtBPARTKATSelFeld_SCSWWSHOPID.Text = Trim(Strings.Left(ComboBPARTKATSelFeld_SCSWWSHOPID.Text, InStr(ComboBPARTKATSelFeld_SCSWWSHOPID.Text, "-") - 1))
    End Sub


    Public Sub Comboseleintragen()
        Dim Inhalt As String = ""
        Dim i As Integer = 0

        Inhalt = Trim(txtBPARTKATSelFeld_SCSWWSHOPID.Text)
        For i = 0 To ComboBPARTKATSelFeld_SCSWWSHOPID.Items.Count - 1 Step 1
            ' Uses the same prefix parsing. The first exact, case-sensitive match is selected;
            ' with no match the selection stays unchanged.
            If Trim(Strings.Left(ComboBPARTKATSelFeld_SCSWWSHOPID.Items(i).ToString, InStr(ComboBPARTKATSelFeld_SCSWWSHOPID.Items(i).ToString, "-") - 1)) = Inhalt Then
                ComboBPARTKATSelFeld_SCSWWSHOPID.SelectedIndex = i
                Exit For
            End If
        Next i
    End Sub

End Class
