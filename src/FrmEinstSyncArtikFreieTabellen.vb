' Settings dialog that links up to three free tables to article numbers by choosing, per table, a
' text field that holds the article number and a single-field unique index on it. On load it
' restores saved values, fills each table's field and index combo boxes from the table's fields
' and its dataset's indices, and then selects the stored choices, which live in hidden text boxes
' that the combo handlers keep in step. A check button per table tests the setup: it deletes any
' leftover test record, appends the same number twice and expects the second post to fail with a
' key violation. Only after that does the table's use checkbox become enabled, and CheckUse, run
' on Shown and on every checkbox change, locks the combos while a table is in use. The values are
' handed back to Pure_Formularfelder_Schreiben when the form closes.
Imports BpNT

Public Class FrmEinstSyncArtikFreieTabellen

    ''' <summary>
    ''' Runs after the form has closed, so a False result from Pure_Formularfelder_Schreiben only
    ''' ends the handler and cannot keep the form open; by then the hidden text boxes hold the last
    ''' combo selections.
    ''' </summary>
    Private Sub FrmEinstSyncArtikFreieTabellen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'alle Werte ins Flex eintragen
        If Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing) = False Then Exit Sub
    End Sub

    ''' <summary>
    ''' Loading has to come first, because ComboEintragen at the end matches combo items against the
    ''' text box values restored here; a False result leaves every control in its designer state
    ''' without any of the per-table setup below.
    ''' </summary>
    Private Sub FrmEinstSyncArtikFreieTabellen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Alle Werte aus dem Flex auslesen
        If Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing) = False Then Exit Sub

        ' Starts as the three-digit table suffix for messages and the dataset name, and is
        ' overwritten with an index name inside the index loop, which is harmless because the next
        ' pass formats it again.
        Dim strFreieTabellenIndex As String
        Dim oIndex As AutoIndexInfo
        Dim oDataSet As AutoDataSetInfo = Nothing

        Meldung = "Hier können Sie den Zugriff auf die freien Tabellen einstellen" & vbCrLf
        Meldung = Meldung & "in jeder freien Tabelle muss es ein Feld für die Artikelnummer geben." & vbCrLf
        Meldung = Meldung & "zusätzlich muss ein Index (Sortierung) auf dieses Feld sein - und es muss eine EINDEUTIGE Sortierung sein" & vbCrLf
        Meldung = Meldung & "wenn Sie das hier einstellen, dann stehen in der Feldzuweisung zum Artikel die jeweiligen freien Tabellen als Variablen zur Verfügung."
        Me.lblHeadline.Text = Meldung

        'freie Tabelle 001
        Me.chkFT001Use.Enabled = False
        ' All three tables start locked; the loop below enables only combos that receive items,
        ' and a use checkbox becomes enabled only through a passed check or through CheckUse when
        ' it is already ticked.
        Me.ComboFT001RefField.Enabled = False
        Me.ComboFT001RefIndex.Enabled = False
        Me.cmdFT001prüfen.Enabled = False
        Me.ComboFT001RefField.Items.Clear()
        Me.ComboFT001RefIndex.Items.Clear()
        ' Outside the IDE the text boxes shrink to zero size, so they stay on the form as carriers
        ' of the stored choice without being visible.
        If IsIde() = False Then
            Me.txtFT001RefField.Size = New Size(0, 0)
            Me.txtFT001RefIndex.Size = New Size(0, 0)
        End If

        'freie Tabelle 002
        Me.chkFT002Use.Enabled = False
        Me.ComboFT002RefField.Enabled = False
        Me.ComboFT002RefIndex.Enabled = False
        Me.cmdFT002prüfen.Enabled = False
        Me.ComboFT002RefField.Items.Clear()
        Me.ComboFT002RefIndex.Items.Clear()
        If IsIde() = False Then
            Me.txtFT002RefField.Size = New Size(0, 0)
            Me.txtFT002RefIndex.Size = New Size(0, 0)
        End If

        'freie Tabelle 003
        Me.chkFT003Use.Enabled = False
        Me.ComboFT003RefField.Enabled = False
        Me.ComboFT003RefIndex.Enabled = False
        Me.cmdFT003prüfen.Enabled = False
        Me.ComboFT003RefField.Items.Clear()
        Me.ComboFT003RefIndex.Items.Clear()
        If IsIde() = False Then
            Me.txtFT003RefField.Size = New Size(0, 0)
            Me.txtFT003RefIndex.Size = New Size(0, 0)
        End If

        'Schleife über alle 3 freien Tabellen
        For bytCounter As Integer = 1 To 3
            ' Example: bytCounter 2 gives "002", which appears in the notice and forms the dataset
            ' name "FreieTabelle002".
            strFreieTabellenIndex = Format(bytCounter, "000")
            ' A table that is not unlocked only gets a notice; its combos stay empty and disabled,
            ' so CheckUse can never enable its check button.
            If BPFreieTabelle_freigeschaltet(bytCounter) = False Then
                Meldung = "Die freie Tabelle " & strFreieTabellenIndex & " ist nicht freigeschaltet."
                Select Case bytCounter
                    Case 1
                        Me.lblHinweisFT001.Text = Meldung
                    Case 2
                        Me.lblHinweisFT002.Text = Meldung
                    Case 3
                        Me.lblHinweisFT003.Text = Meldung
                End Select
            Else
                ' Errors while reading the table's name or info are ignored, leaving the label
                ' with its designer text.
                Try
                    Select Case bytCounter
                        Case 1
                            Me.lblHinweisFT001.Text = BPFreieTabelle(1).Name.ToString & ": " & BPFreieTabelle(1).Info
                        Case 2
                            Me.lblHinweisFT002.Text = BPFreieTabelle(2).Name.ToString & ": " & BPFreieTabelle(2).Info
                        Case 3
                            Me.lblHinweisFT003.Text = BPFreieTabelle(3).Name.ToString & ": " & BPFreieTabelle(3).Info
                    End Select
                Catch ex As Exception

                End Try
                ' An exception anywhere in the field loop stops it silently, keeping whatever
                ' items were added before it.
                Try
                    'Schleife über alle Felder
                    For Each oField As AutoField In BPFreieTabelle(bytCounter).Fields
                        ' Fields whose type reads as the access-denied marker are skipped; of the
                        ' rest, all three conditions must hold: type UnicodeString or WideString,
                        ' and a name other than BEZ or NR in any case.
                        If oField.FieldType.ToLower <> "(zugriff verwährt!)" Then
                            If (oField.FieldType = "UnicodeString" Or oField.FieldType = "WideString") AndAlso oField.Name.ToUpper <> "BEZ" And oField.Name.ToUpper <> "NR" Then
                                Select Case bytCounter
                                    Case 1
                                        ' A field combo is enabled as soon as it receives its
                                        ' first item, which the check-button decision further down
                                        ' relies on.
                                        Me.ComboFT001RefField.Items.Add(oField.Name.ToString)
                                        Me.ComboFT001RefField.Enabled = True
                                    Case 2
                                        Me.ComboFT002RefField.Items.Add(oField.Name.ToString)
                                        Me.ComboFT002RefField.Enabled = True
                                    Case 3
                                        Me.ComboFT003RefField.Items.Add(oField.Name.ToString)
                                        Me.ComboFT003RefField.Enabled = True
                                End Select
                            End If
                        End If
                    Next
                Catch ex As Exception

                End Try
                ' Reset for each table so a failed lookup below cannot reuse the previous table's
                ' dataset info.
                oDataSet = Nothing
                Try
                    ' A missing dataset name throws here; the empty Catch leaves oDataSet at
                    ' Nothing, so no index is offered and the table's check button stays disabled.
                    oDataSet = BPapp.DataSetInfos.Item("FreieTabelle" & strFreieTabellenIndex)
                Catch

                End Try

                If IsNothing(oDataSet) = False Then
                    Try
                        For Each oIndex In oDataSet.Indices
                            ' Only unique indices with exactly one field, named id, nr, nrnum or
                            ' bez in any case, qualify, because the check relies on the index
                            ' refusing a second record with the same value in one field.
                            If (oIndex.Name.ToLower = "id" Or oIndex.Name.ToLower = "nr" Or oIndex.Name.ToLower = "nrnum" Or oIndex.Name.ToLower = "bez") _
                            AndAlso oIndex.IndexFields.Count = 1 _
                            AndAlso BooleanNotDBnull(oIndex.Flags.ixUnique, False) Then
                                strFreieTabellenIndex = oIndex.Name
                                Select Case bytCounter
                                    Case 1
                                        ' Every qualifying index is added, so a table can offer
                                        ' several, for example both nr and bez.
                                        Me.ComboFT001RefIndex.Items.Add(strFreieTabellenIndex)
                                        Me.ComboFT001RefIndex.Enabled = True
                                    Case 2
                                        Me.ComboFT002RefIndex.Items.Add(strFreieTabellenIndex)
                                        Me.ComboFT002RefIndex.Enabled = True
                                    Case 3
                                        Me.ComboFT003RefIndex.Items.Add(strFreieTabellenIndex)
                                        Me.ComboFT003RefIndex.Enabled = True
                                End Select
                            End If
                        Next
                    Catch
                        ' An error while walking the indices ends the whole Load, so later tables
                        ' are left unfilled and ComboEintragen does not run.
                        Exit Sub
                    End Try
                End If
                ' The check button is enabled only when both combos of the table received at least
                ' one item.
                Select Case bytCounter
                    Case 1
                        If Me.ComboFT001RefField.Enabled = True And Me.ComboFT001RefIndex.Enabled = True Then
                            Me.cmdFT001prüfen.Enabled = True
                        End If
                    Case 2
                        If Me.ComboFT002RefField.Enabled = True And Me.ComboFT002RefIndex.Enabled = True Then
                            Me.cmdFT002prüfen.Enabled = True
                        End If
                    Case 3
                        If Me.ComboFT003RefField.Enabled = True And Me.ComboFT003RefIndex.Enabled = True Then
                            Me.cmdFT003prüfen.Enabled = True
                        End If
                End Select
            End If
        Next
        ' Runs only after all combos are filled, because a stored choice can only be selected once
        ' its item exists.
        ComboEintragen()
    End Sub
    ''' <summary>
    ''' A ticked table gets its combos and check button locked but its checkbox kept enabled so it
    ''' can be unticked; an unticked table gets each combo enabled if it has items, the check button
    ''' if both do, and its checkbox disabled, so ticking it again needs a passed check.
    ''' </summary>
    Public Sub CheckUse()
        'FT001
        If Me.chkFT001Use.Checked = True Then
            Me.ComboFT001RefField.Enabled = False
            Me.ComboFT001RefIndex.Enabled = False
            Me.chkFT001Use.Enabled = True
            Me.cmdFT001prüfen.Enabled = False
        Else
            ' Example: three field items and no index items enable only the field combo, and the
            ' check button stays disabled.
            Me.ComboFT001RefField.Enabled = (Me.ComboFT001RefField.Items.Count > 0)
            Me.ComboFT001RefIndex.Enabled = (Me.ComboFT001RefIndex.Items.Count > 0)
            Me.cmdFT001prüfen.Enabled = Me.ComboFT001RefField.Enabled And Me.ComboFT001RefIndex.Enabled
            Me.chkFT001Use.Enabled = False
        End If
        'FT002
        If Me.chkFT002Use.Checked = True Then
            Me.ComboFT002RefField.Enabled = False
            Me.ComboFT002RefIndex.Enabled = False
            Me.chkFT002Use.Enabled = True
            Me.cmdFT002prüfen.Enabled = False
        Else
            Me.ComboFT002RefField.Enabled = (Me.ComboFT002RefField.Items.Count > 0)
            Me.ComboFT002RefIndex.Enabled = (Me.ComboFT002RefIndex.Items.Count > 0)
            Me.cmdFT002prüfen.Enabled = Me.ComboFT002RefField.Enabled And Me.ComboFT002RefIndex.Enabled
            Me.chkFT002Use.Enabled = False
        End If
        'FT003
        If Me.chkFT003Use.Checked = True Then
            Me.ComboFT003RefField.Enabled = False
            Me.ComboFT003RefIndex.Enabled = False
            Me.chkFT003Use.Enabled = True
            Me.cmdFT003prüfen.Enabled = False
        Else
            Me.ComboFT003RefField.Enabled = (Me.ComboFT003RefField.Items.Count > 0)
            Me.ComboFT003RefIndex.Enabled = (Me.ComboFT003RefIndex.Items.Count > 0)
            Me.cmdFT003prüfen.Enabled = Me.ComboFT003RefField.Enabled And Me.ComboFT003RefIndex.Enabled
            Me.chkFT003Use.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' For each of the six combos, selects the first item whose trimmed text equals the trimmed
    ''' value of the matching hidden text box; without a match the selection stays as it is. Setting
    ''' SelectedIndex fires the SelectedIndexChanged handler, which writes the same text back into
    ''' the text box.
    ''' </summary>
    Public Sub ComboEintragen()
        Dim Wert As String
        Dim i As Integer
        ' Example: a stored value " nr " is trimmed to "nr" and matches an item "nr".
        Wert = Trim(txtFT001RefField.Text)
        For i = 0 To (ComboFT001RefField.Items.Count - 1)
            ' An exception on one item is ignored and the search goes on with the next item.
            Try
                If (Trim(ComboFT001RefField.Items.Item(i).ToString) = Wert) Then
                    ComboFT001RefField.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
        Wert = Trim(txtFT001RefIndex.Text)
        For i = 0 To (ComboFT001RefIndex.Items.Count - 1)
            Try
                If (Trim(ComboFT001RefIndex.Items.Item(i).ToString) = Wert) Then
                    ComboFT001RefIndex.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
        Wert = Trim(txtFT002RefField.Text)
        For i = 0 To (ComboFT002RefField.Items.Count - 1)
            Try
                If (Trim(ComboFT002RefField.Items.Item(i).ToString) = Wert) Then
                    ComboFT002RefField.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
        Wert = Trim(txtFT002RefIndex.Text)
        For i = 0 To (ComboFT002RefIndex.Items.Count - 1)
            Try
                If (Trim(ComboFT002RefIndex.Items.Item(i).ToString) = Wert) Then
                    ComboFT002RefIndex.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
        Wert = Trim(txtFT003RefField.Text)
        For i = 0 To (ComboFT003RefField.Items.Count - 1)
            Try
                If (Trim(ComboFT003RefField.Items.Item(i).ToString) = Wert) Then
                    ComboFT003RefField.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
        Wert = Trim(txtFT003RefIndex.Text)
        For i = 0 To (ComboFT003RefIndex.Items.Count - 1)
            Try
                If (Trim(ComboFT003RefIndex.Items.Item(i).ToString) = Wert) Then
                    ComboFT003RefIndex.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Mirrors the chosen field into the hidden text box, which ComboEintragen reads after the next
    ''' load.
    ''' </summary>
    Private Sub ComboFT001RefField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFT001RefField.SelectedIndexChanged
        Me.txtFT001RefField.Text = Me.ComboFT001RefField.Text
    End Sub
    Private Sub ComboFT002RefField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFT002RefField.SelectedIndexChanged
        Me.txtFT002RefField.Text = Me.ComboFT002RefField.Text
    End Sub
    Private Sub ComboFT003RefField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFT003RefField.SelectedIndexChanged
        Me.txtFT003RefField.Text = Me.ComboFT003RefField.Text
    End Sub

    ''' <summary>
    ''' Same mirroring for the index choice, so field and index are kept as a pair of text box
    ''' values.
    ''' </summary>
    Private Sub ComboFT001RefIndex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFT001RefIndex.SelectedIndexChanged
        Me.txtFT001RefIndex.Text = Me.ComboFT001RefIndex.Text
    End Sub
    Private Sub ComboFT002RefIndex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFT002RefIndex.SelectedIndexChanged
        Me.txtFT002RefIndex.Text = Me.ComboFT002RefIndex.Text
    End Sub
    Private Sub ComboFT003RefIndex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFT003RefIndex.SelectedIndexChanged
        Me.txtFT003RefIndex.Text = Me.ComboFT003RefIndex.Text
    End Sub

    ''' <summary>
    ''' Validates that both choices are set, then runs the test: DeleteTestartikel clears a leftover
    ''' test record and AppendTestartikelTwice expects a key violation on the second post; only if
    ''' both return True does the table's checkbox become enabled.
    ''' </summary>
    Private Sub CmdFT001prüfen_Click(sender As Object, e As EventArgs) Handles cmdFT001prüfen.Click
        Dim blnFT001_OK As Boolean
        Dim blnNoRollback As Boolean
        Dim blnTimeIsOut As Boolean

        blnFT001_OK = False
        blnTimeIsOut = False
        blnNoRollback = True

        'es kann unterschiedliche gründe nur warum wir hier rein springen können
        If ComboFT001RefField.Text.Trim = "" Then
            ' The combo text is checked, not the hidden text box, so the choice currently on
            ' screen is what gets tested.
            System.Windows.Forms.MessageBox.Show("Kein Referenzfeld hinterlegt.")
            Exit Sub
        ElseIf ComboFT001RefIndex.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show("Kein Indexfeld hinterlegt.")
            Exit Sub
        End If

        'jetzt erst wird schnell die DB durchsucht etc
        If DeleteTestartikel(1) = True AndAlso AppendTestartikelTwice(1) = True AndAlso blnNoRollback = True Then
            ' Only this path enables the checkbox; ticking it afterwards makes CheckUse lock the
            ' combos for this table.
            Me.chkFT001Use.Enabled = True
        Else
            'Rollback ausprobieren
            If blnFT001_OK = False Then
                ' Tries the delete and, if that attempt returned True, once more, to remove a test
                ' record the failed run may have left; each failing attempt shows its own message
                ' box from DeleteTestartikel.
                If DeleteTestartikel(1) = True Then DeleteTestartikel(1)
            End If
            'Datensatz löschen
            Me.chkFT001Use.Enabled = False
            Exit Sub
        End If

        'Rollback
        If blnFT001_OK = False Then
            'Datensatz wieder löschen
            BPFreieTabelle(1).Cancel()
            ' After a passed test the first test record is still stored and the second append was
            ' refused; Cancel comes before the delete so the refused append is dropped and the
            ' seek can find the stored record.
            DeleteTestartikel(1)

            'wenn er aufgrund Timeout oder ähnlichem schon wieder weg ist, dann nichts ausführen, damit wir nicht in eine Endlosschleife schmieren
            'kommt es noch vor, daß es nur mit Cancel und danach erst Löschen klappt, deshalb nochmal versuchen wenn es oben nicht raus gelöscht wurde.
            Try
                ' The repeat runs inside Try, so an exception from Cancel here is swallowed; if
                ' the record is already gone, DeleteTestartikel finds no key and still returns
                ' True.
                BPFreieTabelle(1).Cancel()
                DeleteTestartikel(1)
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the handler for table 1, using table 2 and its combos.
    ''' </summary>
    Private Sub CmdFT002prüfen_Click(sender As Object, e As EventArgs) Handles cmdFT002prüfen.Click
        Dim blnFT002_OK As Boolean
        Dim blnNoRollback As Boolean
        Dim blnTimeIsOut As Boolean

        blnFT002_OK = False
        blnTimeIsOut = False
        blnNoRollback = True

        'es kann unterschiedliche gründe nur warum wir hier rein springen können
        If ComboFT002RefField.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show("Kein Referenzfeld hinterlegt.")
            Exit Sub
        ElseIf ComboFT002RefIndex.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show("Kein Indexfeld hinterlegt.")
            Exit Sub
        End If

        'jetzt erst wird schnell die DB durchsucht etc
        If DeleteTestartikel(2) = True AndAlso AppendTestartikelTwice(2) = True AndAlso blnNoRollback = True Then
            Me.chkFT002Use.Enabled = True
        Else
            'Rollback ausprobieren
            If blnFT002_OK = False Then
                If DeleteTestartikel(2) = True Then DeleteTestartikel(2)
            End If
            Me.chkFT002Use.Enabled = False
            Exit Sub
        End If

        'Rollback
        If blnFT002_OK = False Then
            'Datensatz wieder löschen
            BPFreieTabelle(2).Cancel()
            DeleteTestartikel(2)

            'wenn er aufgrund Timeout oder ähnlichem schon wieder weg ist, dann nichts ausführen, damit wir nicht in eine Endlosschleife schmieren
            'kommt es noch vor, daß es nur mit Cancel und danach erst Löschen klappt, deshalb nochmal versuchen wenn es oben nicht raus gelöscht wurde.
            Try
                BPFreieTabelle(2).Cancel()
                DeleteTestartikel(2)
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the handler for table 1, using table 3 and its combos.
    ''' </summary>
    Private Sub CmdFT003prüfen_Click(sender As Object, e As EventArgs) Handles cmdFT003prüfen.Click
        Dim blnFT003_OK As Boolean
        Dim blnNoRollback As Boolean
        Dim blnTimeIsOut As Boolean

        blnFT003_OK = False
        blnTimeIsOut = False
        blnNoRollback = True

        'es kann unterschiedliche gründe nur warum wir hier rein springen können
        If ComboFT003RefField.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show("Kein Referenzfeld hinterlegt.")
            Exit Sub
        ElseIf ComboFT003RefIndex.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show("Kein Indexfeld hinterlegt.")
            Exit Sub
        End If

        'jetzt erst wird schnell die DB durchsucht etc
        If DeleteTestartikel(3) = True AndAlso AppendTestartikelTwice(3) = True AndAlso blnNoRollback = True Then
            Me.chkFT003Use.Enabled = True
        Else
            'Rollback ausprobieren
            If blnFT003_OK = False Then
                If DeleteTestartikel(3) = True Then DeleteTestartikel(3)
            End If
            Me.chkFT003Use.Enabled = False
            Exit Sub
        End If

        'Rollback
        If blnFT003_OK = False Then
            'Datensatz wieder löschen
            BPFreieTabelle(3).Cancel()
            DeleteTestartikel(3)

            'wenn er aufgrund Timeout oder ähnlichem schon wieder weg ist, dann nichts ausführen, damit wir nicht in eine Endlosschleife schmieren
            'kommt es noch vor, daß es nur mit Cancel und danach erst Löschen klappt, deshalb nochmal versuchen wenn es oben nicht raus gelöscht wurde.
            Try
                BPFreieTabelle(3).Cancel()
                DeleteTestartikel(3)
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Each checkbox change re-evaluates all three tables, not only the one that changed.
    ''' </summary>
    Private Sub ChkFT001Use_CheckedChanged(sender As Object, e As EventArgs) Handles chkFT001Use.CheckedChanged
        CheckUse()
    End Sub

    Private Sub ChkFT002Use_CheckedChanged(sender As Object, e As EventArgs) Handles chkFT002Use.CheckedChanged
        CheckUse()
    End Sub

    Private Sub ChkFT003Use_CheckedChanged(sender As Object, e As EventArgs) Handles chkFT003Use.CheckedChanged
        CheckUse()
    End Sub

    ''' <summary>
    ''' Applies the lock state once the form is visible, after Load has filled the combos and
    ''' ComboEintragen has selected the stored choices.
    ''' </summary>
    Private Sub FrmEinstSyncArtikFreieTabellen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CheckUse()
    End Sub

    ''' <summary>
    ''' Seeks the test record through the chosen index and reference field and deletes it if found.
    ''' Returns True both when a record was deleted and when none was found, and False only on an
    ''' exception, for example a missing index or field, after logging it and showing a message box.
    ''' </summary>
    Public Function DeleteTestartikel(ByVal FTNummer As Integer) As Boolean
        Dim Artikelnummer As String
        Artikelnummer = "SCSWFlexTestartikel"

        Try
            'da die Anzahl der freien Tabellen fix ist, mach ich sie Abfrage per Select Case
            Select Case FTNummer
                Case 1 'freie Tabelle 1
                    'Index aktivieren
                    BPFreieTabelle(FTNummer).Indices.Item(ComboFT001RefIndex.Text).Select()
                    'gehe zu jetzt aktivierten Index
                    BPFreieTabelle(FTNummer).SetKey()
                    'suche nach dem Feld
                    BPFreieTabelle(FTNummer).Fields.Item(ComboFT001RefField.Text).AsString = Artikelnummer
                Case 2 'freie Tabelle 2
                    'Index aktivieren
                    BPFreieTabelle(FTNummer).Indices.Item(ComboFT002RefIndex.Text).Select()
                    'gehe zu jetzt aktivierten Index
                    BPFreieTabelle(FTNummer).SetKey()
                    'suche nach dem Feld
                    BPFreieTabelle(FTNummer).Fields.Item(ComboFT002RefField.Text).AsString = Artikelnummer
                Case 3 'freie Tabelle 3
                    'Index aktivieren
                    BPFreieTabelle(FTNummer).Indices.Item(ComboFT003RefIndex.Text).Select()
                    'gehe zu jetzt aktivierten Index
                    BPFreieTabelle(FTNummer).SetKey()
                    'suche nach dem Feld
                    BPFreieTabelle(FTNummer).Fields.Item(ComboFT003RefField.Text).AsString = Artikelnummer
            End Select

            'jetzt aktivieren wenn es die gleiche artikelnummer ist
            If BPFreieTabelle(FTNummer).GotoKey = True Then
                'Änderungsmodus aktivieren
                BPFreieTabelle(FTNummer).Edit()
                'Datensatz löschen
                BPFreieTabelle(FTNummer).Delete()
            End If
            ' Reached whether or not GotoKey found a record; for a table number outside 1 to 3 no
            ' key was set before GotoKey.
            Return True

        Catch ex As Exception   'Die freie Tabelle hat den gewählten Index oder das gewählte Feld nicht
            Meldung = "Ein Fehler ist aufgetreten beim Versuch den Artikeldatensatz: '" & Artikelnummer & "' aus der freien Tabelle " & FTNummer.ToString & " zu löschen: " & vbCrLf
            Meldung &= ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Return (False)

        End Try
    End Function

    ''' <summary>
    ''' Checks that the chosen index refuses duplicates in the chosen reference field. Returns True
    ''' only when the second post fails with a message containing "Key violation"; a failed first
    ''' post, any other error, or a second post that succeeds gives False, the last because the
    ''' function then ends without Return and yields the Boolean default.
    ''' </summary>
    Public Function AppendTestartikelTwice(ByVal FTNummer As Integer) As Boolean
        Dim Artikelnummer As String
        ' For a number outside 1 to 3, NrFeld stays this new combo box with empty text, so the
        ' field lookup by name below uses an empty name.
        Dim NrFeld As New ComboBox
        Artikelnummer = "SCSWFlexTestartikel"

        'choose reference field by freie tabelle number
        Select Case FTNummer
            Case 1 'freie Tabelle 1
                NrFeld = ComboFT001RefField
            Case 2 'freie Tabelle 2
                NrFeld = ComboFT002RefField
            Case 3 'freie Tabelle 3
                NrFeld = ComboFT003RefField
        End Select

        'Artikeldatensatz anhängen - wiederholt - muss einen Keyverstoß auslösen
        Try
            'als erstes noch ohne fehler abfangen, weil die vorhergehende Transaktion als Erfolgsnachricht in KStransaktion
            'abgewickelt wird und damit evt. als Exception ankommt

            BPFreieTabelle(FTNummer).Append()
            ' Both "Nr" and the chosen field get the test number; an exception from this first
            ' post means the record could not be created at all, so the test fails.
            BPFreieTabelle(FTNummer).Fields("Nr").Text = Artikelnummer
            BPFreieTabelle(FTNummer).Fields(NrFeld.Text).Text = Artikelnummer
            BPFreieTabelle(FTNummer).Post()

        Catch ex As Exception

            Meldung = "Es gab einen Fehler den Artikel: " & Artikelnummer & " der freien Tabelle " & FTNummer.ToString & " hinzuzubuchen: " & vbCrLf & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Return (False)

        End Try

        'ab hier kommt ein Keyverstoss und alle Werte müssen wieder auf den Ausgangsstand sein
        Try
            ' The same number is appended again in the chosen field. "Nr" gets another value, so
            ' only a unique index on the chosen field can reject this Post.
            BPFreieTabelle(FTNummer).Append()
            BPFreieTabelle(FTNummer).Fields("Nr").Text = Artikelnummer & "2"
            BPFreieTabelle(FTNummer).Fields(NrFeld.Text).Text = Artikelnummer
            BPFreieTabelle(FTNummer).Post()
        Catch ex As Exception
            ' Matched by substring, so any message containing "Key violation" counts as the
            ' expected refusal and every other message as a failure.
            If InStr(ex.Message, "Key violation") > 0 Then   'Das muss passieren und hier liegt eigentlich der eigentliche Test des Programms
                'der Eintrag ist zweimal nicht hinzugefügt worden, das ist alles so gewollt - also alles in Ordnung.
                Protokoll.WriteEntryProcedure("Der Wert konnte nicht doppelt hinzugefügt werden - alles in Ordnung.", 999)
                Return (True)
            Else
                Meldung = "Es gab einen Fehler den Artikel: " & Artikelnummer & " der freien Tabelle " & FTNummer.ToString & " hinzuzubuchen: " & vbCrLf & ex.Message
                Protokoll.WriteEntryProcedure(Meldung, 999)
                MessageBox.Show(Meldung)
                Return (False)
            End If
        End Try
    End Function

End Class
