' Provides the settings form for the general manufacturer sync: Load fills its fields from the
' APPPARAMETER store, and Shown then builds the selection-field combo box, preselects the entry
' matching the hidden text box, and shows the standard manufacturer's search term. Choosing a
' combo entry copies its "SELn" part into the text box. On closing, that value, prefixed with
' "ADRESSEN.", is written into three columns of the OXID mapping row for HERSTELLER to
' oxmanufacturers, and the form fields are saved back. Shown depends on Load having filled the
' text boxes first.
Imports BpNT
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlBPDatenbank
Imports ObveZo.mdlBPKonstAdressen
Imports ObveZo.mdlBPNext
Imports ObveZo.mdlFBDatenbank
Imports ObveZo.mdlPureComponentsFB
Imports Microsoft.Win32
Public Class FrmEinstSyncHerstellerAllgemein
    Private Sub FrmEinstSyncHerstellerAllgemein_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'Einstellungen in das Feldzuweisungsformular speichern, damit die Identifier übernommen werden können
        Dim SQLCmd As String
        ' Single quotes are doubled so the value stays inside the SQL literal; for example "sel3"
        ' is stored as ADRESSEN.SEL3.
        SQLCmd = "Update Feldzuweisungen set " &
                 " Feldzuweisung='ADRESSEN." & Me.txtBPHSTADRSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" &
                     " where Feldzuweisungen.Quelltabelle='HERSTELLER' and zieltabelle='oxmanufacturers' and Feldname='OXID';"
        FBExecuteSQLNonQuery(SQLCmd, Nothing, "")
        SQLCmd = "Update Feldzuweisungen set " &
                 " Vorgabe='ADRESSEN." & Me.txtBPHSTADRSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" &
                     " where Feldzuweisungen.Quelltabelle='HERSTELLER' and zieltabelle='oxmanufacturers' and Feldname='OXID';"
        FBExecuteSQLNonQuery(SQLCmd, Nothing, "")
        SQLCmd = "Update Feldzuweisungen set " &
                 " UsedIdentifiers='ADRESSEN." & Me.txtBPHSTADRSelFeld_SCSWWSHOPID.Text.ToUpper.Replace("'", "''") & "'" &
                     " where Feldzuweisungen.Quelltabelle='HERSTELLER' and zieltabelle='oxmanufacturers' and Feldname='OXID';"
        FBExecuteSQLNonQuery(SQLCmd, Nothing, "")

        ' Form fields are saved after the mapping rows, so the text box value written to the
        ' database matches the saved setting.
        Call Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)

    End Sub
    Private Sub FrmEinstSyncHerstellerAllgemein_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Call mdlAllgemein.Protokoll.WriteEntry("Modul: Einstellungen->Hersteller Allgemein wurde aufgerufen", 999)

    End Sub

    Private Sub FrmEinstSyncHerstellerAllgemein_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim BPKey As String
        If IsIde() = False Then
            ' Outside the IDE the text box is shrunk to zero size rather than removed, so it still
            ' holds the value that is loaded, saved and written to the mappings.
            txtBPHSTADRSelFeld_SCSWWSHOPID.Size = New Size(0, 0)
        End If

        ComboBPHSTADRSelFeld_SCSWWSHOPID.Items.Clear()

        ' Wertebereich des Selektionsfeldes aus Datenbank einlesen und in Combobox übertragen
        Dim enumerator As IDictionaryEnumerator = BPSelFeldAdressen.GetEnumerator()

        While enumerator.MoveNext()

            Dim currentDE As DictionaryEntry

            currentDE = CType(enumerator.Current, DictionaryEntry)


            ' BPSelFeld is not declared in this form and is overwritten on every pass; only DOUBLE
            ' or FLOAT fields are offered.
            BPSelFeld = CType(currentDE.Value, BPSelFeldStruct)
            If BPSelFeld.Fieldtype.ToUpper = "DOUBLE" Or BPSelFeld.Fieldtype.ToUpper = "FLOAT" Then
                ' Builds entries like "SEL3 - Info - DOUBLE"; the other methods read the part
                ' before the first hyphen, so this layout must stay.
                BPKey = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                ComboBPHSTADRSelFeld_SCSWWSHOPID.Items.Add(BPKey)
            End If

        End While
        If ComboBPHSTADRSelFeld_SCSWWSHOPID.Items.Count = 0 Then
            MessageBox.Show("Kein WSHOPID Selektionsfeld bei den Artikelkategorien gefunden - das muss im büro+ angelegt sein!")
            ' Returning here skips the preselection and the manufacturer lookup, leaving the label
            ' unchanged.
            Return
        End If
        Call Comboseleintragen()
        Call Hersteller_setzen()
    End Sub


    Private Sub ComboBPHstAdrSelFeld_SCSWWSHOPID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        ComboBPHSTADRSelFeld_SCSWWSHOPID.SelectedIndexChanged
        txtBPHSTADRSelFeld_SCSWWSHOPID.Focus()


        ' Takes the text before the first hyphen and trims it, so "SEL3 - Info - DOUBLE" becomes
        ' "SEL3".
        txtBPHSTADRSelFeld_SCSWWSHOPID.Text =
            Trim(Strings.Left(ComboBPHSTADRSelFeld_SCSWWSHOPID.Text, InStr(ComboBPHSTADRSelFeld_SCSWWSHOPID.Text, "-") - 1))

    End Sub

    Public Sub Comboseleintragen()

        'Aufruf von Form-shown

        Dim Inhalt As String = ""
        Dim i As Integer = 0

        Inhalt = Trim(txtBPHSTADRSelFeld_SCSWWSHOPID.Text)
        'suchen  und anwählen in Combobox erstes Feld

        For i = 0 To ComboBPHSTADRSelFeld_SCSWWSHOPID.Items.Count - 1

            ' Uses the same parsing as the selection handler and selects the first match; if
            ' nothing matches, no entry is selected. Setting SelectedIndex fires the handler,
            ' which writes the same value back.
            If Trim(
                    Strings.Left(ComboBPHSTADRSelFeld_SCSWWSHOPID.Items(i).ToString,
                                 InStr(ComboBPHSTADRSelFeld_SCSWWSHOPID.Items(i).ToString, "-") - 1)) = Inhalt Then
                ComboBPHSTADRSelFeld_SCSWWSHOPID.SelectedIndex = i
                Exit Sub
            End If
        Next

    End Sub

    Public Sub Hersteller_setzen()

        ' Seeks the address whose number equals the text box value through the "Nr" index; the
        ' label shows its search term or a not-found message.
        BPAdressen.Indices("Nr").Select()
        BPAdressen.SetKey()
        BPAdressen_AdrNr.AsString = txtBPHstStdAdrNr.Text
        If BPAdressen.GotoKey Then

            Me.lblStandardHersteller.Text = StringNOTDBNull(BPAdressen_Suchbeg.Text, "")
        Else
            Me.lblStandardHersteller.Text = "Standard-Hersteller nicht gefunden."

        End If


    End Sub

    ''' <summary>
    ''' Repeats the lookup when the number box loses focus, so the label follows edits.
    ''' </summary>
    Private Sub TxtBPHstStdAdrNr_LostFocus(sender As Object, e As EventArgs) Handles _
        txtBPHstStdAdrNr.LostFocus

        Call Hersteller_setzen()

    End Sub

End Class
