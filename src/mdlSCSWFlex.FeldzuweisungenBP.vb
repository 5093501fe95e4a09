' Brings the FELDZUWEISUNGEN mapping table up to date with the fields that exist in the source
' tables for each requested target table name. It then forces a fixed set of technical fields
' hidden and a few fields visible again. With SCSWFlexLizenz.ModulGeschwindigkeit off, the field
' list is read live from the AutoDataSet objects BPAdressen, BPAnschriften, BPAnsprechpartner,
' BPVorgang and BPVorgangPosition. With it on, the list comes from the BPFelder table through
' FBFillDataset, and variant names collapse to one base target table. In both modes each field
' gets an insert or an update of its DOWN row, rows whose field no longer exists are set
' invisible, and all SQL is built as text through SqlQuoteFeldliste and run with
' FBExecuteSQLNonQuery.
Imports BpNT

Partial Module mdlSCSWFlex
    ''' <summary>
    ''' Walks Tabellennamen once to sync fields and a second time to build hide and show lists, then
    ''' applies those lists after the sync. That order matters: the sync resets invisible to 0 on
    ''' every existing row it touches, and only a later hide can undo that. The live-mode Select
    ''' Case and the hide-list Select Case compare names exactly, so callers must pass them in upper
    ''' case; only the speed-mode mapping upper-cases them first. It shows a message box at the end
    ''' and returns True, with no path returning False.
    ''' </summary>
    Public Function Feldzuweisungsliste_BP_aktualisieren(ByVal Tabellennamen As List(Of String)) As Boolean
        Dim progressBar As FrmFortschrittsanzeige
        Dim lng_ID As Long
        Dim strTmp, strTmp1, strTmp2 As String
        Dim iTmp As Integer
        Dim liste_ADDITEMUPDATE As New List(Of String)
        ' Entries are "target,field" strings; they are filled per requested name in the second
        ' pass and applied after all syncing.
        Dim liste_INVISIBLEADDITEMS As New List(Of String)
        Dim liste_VISIBLEADDITEMS As New List(Of String)
        Dim Sworte() As String

        ' Computed once from the mouse position and used to place every progress window opened
        ' below.
        Dim Position As Point = New Point()
        Dim Tabelle As AutoDataSet = Nothing
        Dim T As Stopwatch = New Stopwatch()
        Dim Feldname As String

        ' Configured field names, read once, that are added to the ANSPRECHPARTNER hide entries
        ' further down; BPVPOSelFeld_WSHOP plays the same role for VORGANGPOSITION.
        Dim BPAnsSelFeld_RE As String = FBGetProgrammParameter("BPAnspSelFeld_RE", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim BPAnsSelFeld_LI As String = FBGetProgrammParameter("BPAnspSelFeld_LI", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim BPVPOSelFeld_WSHOP As String = FBGetProgrammParameter("BPVPOSelFeld_WSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString


        T.Reset()
        T.Start()
        liste_ADDITEMUPDATE.Clear()
        liste_VISIBLEADDITEMS.Clear()
        liste_INVISIBLEADDITEMS.Clear()
        ' The wait cursor stays on through both passes and is reset to the default just before the
        ' final message.
        Cursor.Current = Cursors.WaitCursor
        Dim Tabellenname As String
        Dim Tabellenname_fuer_Feldzuweisungsliste As String

        Position.X = Control.MousePosition.X
        ' Shifts the window 100 pixels back when the cursor is within 100 pixels of the right edge
        ' of the primary screen's working area. For example, a width of 1920 and a mouse X of 1850
        ' give 1950 > 1920, so X becomes 1750. The next check does the same for the height.
        If Position.X + 100 > Screen.PrimaryScreen.WorkingArea.Width Then Position.X = Position.X - 100
        Position.Y = Control.MousePosition.Y
        If Position.Y + 100 > Screen.PrimaryScreen.WorkingArea.Height Then Position.Y = Position.Y - 100
        ' Live mode reads field metadata straight from the AutoDataSet objects and keys rows by
        ' the requested name exactly as given, so ANSCHRIFT_RE and ANSCHRIFT each get their own
        ' set of rows.
        If SCSWFlexLizenz.ModulGeschwindigkeit = False Then
            For Each Tabellenname_fuer_Feldzuweisungsliste In Tabellennamen
                Protokoll.WriteEntry("Feldliste wird eingelesen für die Zieltabelle: " + Tabellenname_fuer_Feldzuweisungsliste, 999)
                ' Variant names share one dataset. A name that matches no case leaves Tabelle as
                ' it was after the previous name, or Nothing for the first name.
                Select Case Tabellenname_fuer_Feldzuweisungsliste
                    Case "ADRESSE", "ADRESSE_OHNEKK"
                        Tabelle = BPAdressen

                    Case "ANSCHRIFT_RE", "ANSCHRIFT_LI", "ANSCHRIFT_RE_OHNEKK", "ANSCHRIFT_LI_OHNEKK", "ANSCHRIFT"
                        Tabelle = BPAnschriften

                    Case "ANSPRECHPARTNER_RE", "ANSPRECHPARTNER_LI", "ANSPRECHPARTNER_RE_OHNEKK", "ANSPRECHPARTNER_LI_OHNEKK", "ANSPRECHPARTNER"
                        Tabelle = BPAnsprechpartner

                    Case "VORGANG"
                        Tabelle = BPVorgang
                    Case "VORGANGPOSITION"
                        Tabelle = BPVorgangPosition

                End Select
                ' Positions the dataset on its first record before field values are read below to
                ' test access and existence; any failure here is ignored.
                Try
                    Tabelle.First()
                Catch ex As System.Exception
                End Try

                'Progress Dialog anzeigen!
                progressBar = New FrmFortschrittsanzeige()
                progressBar.lblFortschritt.Text = Tabellenname_fuer_Feldzuweisungsliste
                progressBar.PBarFortschritt.Minimum = 0
                ' Maximum is the field count plus one, while Value rises once per field, so it
                ' ends one short of full. For example, 40 fields give a Maximum of 41 and a final
                ' Value of 40.
                progressBar.PBarFortschritt.Maximum = Tabelle.Fields.Count + 1
                progressBar.PBarFortschritt.Value = 0
                progressBar.Visible = True
                progressBar.Left = Position.X
                progressBar.Top = Position.Y
                progressBar.BringToFront()
                Dim j As Integer = 0
                ' Every field, skipped or not, passes through the Weiter label, so the progress
                ' bar advances once per field.
                For Each Feld As IAutoField In Tabelle.Fields
                    Try
                        ' Fields whose CanAccess is False are skipped entirely and get no row in
                        ' FELDZUWEISUNGEN.
                        If Not (Tabelle.Fields(Feld.Name).CanAccess) Then
                            GoTo Weiter
                        End If
                    Catch exx As Exception
                        ' If CanAccess itself throws, the field is kept only if its Text can be
                        ' read. The marker text is preset and survives only when that read also
                        ' fails, which sends the field to Weiter.
                        strTmp1 = "(Zugriff verwährt!)"
                        Try
                            strTmp1 = StringNOTDBNull(Tabelle.Fields(Feld.Name).Text, "")
                        Catch
                        End Try

                        If strTmp1 = "(Zugriff verwährt!)" Then
                            GoTo Weiter
                        End If
                    End Try
                    ' Container, binary, image, list and auto-increment field types are never
                    ' mapped; the test compares the upper-cased name of the FieldType value.
                    If Not Feld.FieldInfo.FieldType.ToString.ToUpper = "TABLE" _
                        AndAlso Not Feld.FieldInfo.FieldType.ToString.ToUpper = "BLOBTABLE" _
                        AndAlso Not Feld.FieldInfo.FieldType.ToString.ToUpper = "BILD" _
                        AndAlso Not Feld.FieldInfo.FieldType.ToString.ToUpper = "ARRAY" _
                        AndAlso Not Feld.FieldInfo.FieldType.ToString.ToUpper = "BLOB" _
                        AndAlso Not Feld.FieldInfo.FieldType.ToString.ToUpper = "STRINGLIST" _
                        AndAlso Not Feld.FieldInfo.FieldType.ToString.ToUpper = "AUTOINC" Then
                        ' A row is identified by the upper-cased field name, the requested target
                        ' table name and the DOWN direction; rows with any other UpOrDown value
                        ' are not touched here.
                        strTmp = "Select ID from Feldzuweisungen where Feldname='" & SqlQuoteFeldliste(Feld.Name.ToUpper) & "' and "
                        strTmp = strTmp & "Zieltabelle='" & SqlQuoteFeldliste(Tabellenname_fuer_Feldzuweisungsliste) & "' and UpOrDown='DOWN';"
                        lng_ID = FBGetIDVALUE(strTmp, Nothing)
                        ' An ID of 0 is treated as no existing row and leads to an insert.
                        If lng_ID = 0 Then
                            ' The value list below must keep the order of these 14 columns. It
                            ' holds the name, the mapped type, the description, the target table
                            ' and the size, then empty Feldzuweisung and Vorgabe. After that come
                            ' 'False' for FeldNoUpdate, HTML, HTML_Schriftart and Pflicht, then
                            ' 'DOWN', 'False' for Inaktiv and 0 for Invisible, so new rows start
                            ' visible.
                            strTmp = "Insert into FELDZUWEISUNGEN "
                            strTmp = strTmp & "("
                            strTmp = strTmp & " Feldname, Feldtyp, Feldbeschreibung, Zieltabelle,Feldlaenge, Feldzuweisung, "
                            strTmp = strTmp & "Vorgabe,FeldNoUpdate,HTML,HTML_Schriftart,Pflicht,UpOrDown,Inaktiv,Invisible"
                            strTmp = strTmp & ") values ("
                            strTmp = strTmp & "'" & SqlQuoteFeldliste(Feld.Name.ToString.ToUpper) & "',"
                            ' Only newly found fields are logged; updates of existing rows write
                            ' no log entry.
                            Protokoll.WriteEntry("Das neue Feld: " + Feld.Name.ToString.ToUpper + " wurde gefunden.", 999)
                            ' Collapses the source type to one of six mapping types. DATETIME and
                            ' TIME become DATETIME; DOUBLE, FLOAT and SINGLE become DOUBLE;
                            ' INTEGER, BYTE and SMALLINT become INTEGER; BOOLEAN and DATE stay;
                            ' any other type name becomes STRING. The same mapping is repeated in
                            ' the update below and twice in the speed-mode branch, so a change
                            ' must be made in all four places.
                            Select Case Feld.FieldInfo.FieldType.ToString.ToUpper
                                Case "BOOLEAN"
                                    strTmp = strTmp & "'BOOLEAN',"
                                Case "DATE"
                                    strTmp = strTmp & "'DATE',"
                                Case "DATETIME", "TIME"
                                    strTmp = strTmp & "'DATETIME',"
                                Case "DOUBLE", "FLOAT", "SINGLE"
                                    strTmp = strTmp & "'DOUBLE',"
                                Case "INTEGER", "BYTE", "SMALLINT"
                                    strTmp = strTmp & "'INTEGER',"
                                Case Else
                                    strTmp = strTmp & "'STRING',"
                            End Select
                            ' The field's Info text is stored upper-cased as the description.
                            strTmp = strTmp & "'" & SqlQuoteFeldliste(Feld.Info.ToUpper) & "',"
                            strTmp = strTmp & "'" & SqlQuoteFeldliste(Tabellenname_fuer_Feldzuweisungsliste) & "',"
                            ' Size is written unquoted as a number.
                            strTmp = strTmp & Feld.FieldInfo.Size.ToString & ","
                            strTmp = strTmp & "'',"
                            strTmp = strTmp & "'',"
                            strTmp = strTmp & "'False',"
                            strTmp = strTmp & "'False',"
                            strTmp = strTmp & "'False',"
                            strTmp = strTmp & "'False',"
                            strTmp = strTmp & "'DOWN',"
                            strTmp = strTmp & "'False',"
                            strTmp = strTmp & "0);"
                            FBExecuteSQLNonQuery(strTmp, Nothing, "")
                        Else
                            ' Existing rows are refreshed in three separate statements:
                            ' description and length first, then type, then visibility.
                            strTmp = "Update Feldzuweisungen set "
                            strTmp = strTmp & "Feldbeschreibung='" & SqlQuoteFeldliste(Feld.Info.ToUpper) & "',"
                            strTmp = strTmp & "Feldlaenge=" & Feld.FieldInfo.Size.ToString
                            strTmp = strTmp & " where Feldzuweisungen.id=" & lng_ID & ";"
                            FBExecuteSQLNonQuery(strTmp, Nothing, "")
                            strTmp = "Update Feldzuweisungen set "
                            strTmp = strTmp & "Feldtyp="
                            Select Case Feld.FieldInfo.FieldType.ToString.ToUpper
                                Case "BOOLEAN"
                                    strTmp = strTmp & "'BOOLEAN'"
                                Case "DATE"
                                    strTmp = strTmp & "'DATE'"
                                Case "DATETIME", "TIME"
                                    strTmp = strTmp & "'DATETIME'"
                                Case "DOUBLE", "FLOAT", "SINGLE"
                                    strTmp = strTmp & "'DOUBLE'"
                                Case "INTEGER", "BYTE", "SMALLINT"
                                    strTmp = strTmp & "'INTEGER'"
                                Case Else
                                    strTmp = strTmp & "'STRING'"
                            End Select
                            strTmp = strTmp & " where Feldzuweisungen.id=" & lng_ID & ";"
                            FBExecuteSQLNonQuery(strTmp, Nothing, "")
                            ' Sets invisible back to 0, so a row hidden earlier, whether by the
                            ' missing-field check or by the hide lists, is shown again while the
                            ' field exists. The hide lists applied after the sync hide the
                            ' technical fields again.
                            strTmp = "Update Feldzuweisungen set "
                            strTmp = strTmp & "invisible=0"
                            strTmp = strTmp & " where Feldzuweisungen.id=" & lng_ID & ";"
                            FBExecuteSQLNonQuery(strTmp, Nothing, "")
                        End If
                    End If
' Reached both after a processed field and through GoTo for skipped ones.
Weiter:
                    j = j + 1
                    progressBar.PBarFortschritt.Value = j
                Next
                ' Reloads the visible rows of this target table into FBDataset's Feldzuweisungen
                ' table to find entries whose source field is gone.
                strTmp = "Select id,Feldname,ZIELTABELLE,UpOrDown from Feldzuweisungen where Feldzuweisungen.Zieltabelle='" & SqlQuoteFeldliste(Tabellenname_fuer_Feldzuweisungsliste) & "' and invisible=0;"
                FBFillDataset("Feldzuweisungen", 100, "", strTmp, "", Nothing, Nothing)
                For Each dr As DataRow In FBDataset.Tables.Item("Feldzuweisungen").Rows
                    ' Checks only rows whose Feldname is already all upper case, whose ZIELTABELLE
                    ' matches the requested name exactly, and whose direction is DOWN in any
                    ' letter case. For example, a row named "Kunde" is skipped.
                    If dr("Feldname").ToString().ToUpper = dr("Feldname").ToString And
                        dr("ZIELTABELLE").ToString() = Tabellenname_fuer_Feldzuweisungsliste And
                        dr("UpOrDown").ToString().ToUpper() = "DOWN" Then
                        Try
                            ' Reading the field's Text is the existence test. Any exception from
                            ' this read, not only a missing field, marks the row invisible.
                            StringNOTDBNull(Tabelle.Fields(dr("Feldname").ToString).Text, "")
                        Catch ex As System.Exception
                            ' The exception message is appended to the log text.
                            Meldung = "Das Feld: '" & dr("Feldname").ToString & "' aus der Tabelle: '" & Tabellenname_fuer_Feldzuweisungsliste & "' gibt es im büro+ nicht mehr - es wird unsichtbar gemacht." & ex.Message
                            Protokoll.WriteEntry(Meldung, 999)
                            ' The update matches by field name and target table only, so rows of
                            ' every UpOrDown direction with that name are hidden, not just the
                            ' DOWN row.
                            strTmp = "Update Feldzuweisungen set invisible=1 where Feldname='" & SqlQuoteFeldliste(dr("Feldname").ToString) & "' and ZielTabelle='" & SqlQuoteFeldliste(dr("ZIELTabelle").ToString) & "';"
                            FBExecuteSQLNonQuery(strTmp, Nothing, "")
                        End Try
                    End If
                Next
                ' Each table gets its own progress window, which is hidden and disposed before the
                ' next name is processed.
                progressBar.Visible = False
                progressBar.Dispose()
            Next
        Else
            ' Speed mode reads field metadata from the BPFelder table. BPTabelle is the source
            ' table name used in BPFelder, and FZuTabelle is the target name written to
            ' FELDZUWEISUNGEN. Both keep their value from the previous name when a name matches no
            ' case.
            Dim BPTabelle As String = ""
            Dim FZuTabelle As String = ""
            For Each Tabellenname_fuer_Feldzuweisungsliste In Tabellennamen
                Tabellenname = Tabellenname_fuer_Feldzuweisungsliste
                ' Upper-cases the name before matching and folds every RE, LI and OHNEKK variant
                ' into its base name. For example, ANSPRECHPARTNER_LI_OHNEKK gives BPTabelle
                ' Ansprechpartner and FZuTabelle ANSPRECHPARTNER, so several variants in one call
                ' repeat the same sync on the same rows.
                Select Case Tabellenname.ToUpper
                    Case "ADRESSE", "ADRESSE_OHNEKK"
                        BPTabelle = "Adressen"
                        FZuTabelle = "ADRESSE"
                    Case "ANSCHRIFT_RE", "ANSCHRIFT_LI", "ANSCHRIFT_RE_OHNEKK", "ANSCHRIFT_LI_OHNEKK", "ANSCHRIFT"
                        BPTabelle = "Anschriften"
                        FZuTabelle = "ANSCHRIFT"
                    Case "ANSPRECHPARTNER_RE", "ANSPRECHPARTNER_LI", "ANSPRECHPARTNER_RE_OHNEKK", "ANSPRECHPARTNER_LI_OHNEKK", "ANSPRECHPARTNER"
                        BPTabelle = "Ansprechpartner"
                        FZuTabelle = "ANSPRECHPARTNER"
                    Case "VORGANG"
                        BPTabelle = "Vorgang"
                        FZuTabelle = "VORGANG"
                    Case "VORGANGPOSITION"
                        BPTabelle = "VorgangPosition"
                        FZuTabelle = "VORGANGPOSITION"
                End Select
                ' Excludes Bytes, AutoInc and DataString fields and fields not flagged accessible,
                ' mirroring the live-mode type and CanAccess checks.
                strTmp = "Select * from BPFelder where bpfelder.Tabelle='" + BPTabelle + "'"
                strTmp = strTmp & " and Feldtyp<>'Bytes' "
                strTmp = strTmp & " and Feldtyp<>'AutoInc' "
                strTmp = strTmp & " and Feldtyp<>'DataString' "
                strTmp = strTmp & " and bpfelder.CanAccess=1;"
                ' Loads the result into FBDataset's BPFelder table, which both the progress
                ' maximum and the loop below read.
                FBFillDataset("BPFelder", 281, "", strTmp, "", Nothing, Nothing)
                'Progress Dialog anzeigen!
                progressBar = New FrmFortschrittsanzeige()
                ' In this mode the label shows the BPFelder table name rather than the requested
                ' name.
                progressBar.lblFortschritt.Text = BPTabelle
                progressBar.PBarFortschritt.Minimum = 0
                ' DataTableCollection name lookup ignores case when only one table matches, so
                ' BPFELDER reaches the table filled as BPFelder. As in live mode, the +1 leaves
                ' the final Value one below Maximum.
                progressBar.PBarFortschritt.Maximum = FBDataset.Tables("BPFELDER").Rows.Count + 1
                progressBar.PBarFortschritt.Value = 0
                progressBar.Visible = True
                progressBar.Left = Position.X
                progressBar.Top = Position.Y
                progressBar.BringToFront()
                progressBar.Refresh()
                Dim j As Integer = 0
                For Each dr As DataRow In FBDataset.Tables("BPFelder").Rows
                    ' Name and type are trimmed and upper-cased, so the field name key and the
                    ' type Select Case work on upper-case text.
                    Feldname = dr("Feldname").ToString.Trim.ToUpper
                    strTmp = dr("Feldtyp").ToString.Trim.ToUpper
                    strTmp1 = dr("Feldbeschreibung").ToString.Trim.ToUpper
                    ' CInt throws if FeldGroesse holds DBNull or a value that cannot convert to an
                    ' integer.
                    iTmp = CInt(dr.Item("FeldGroesse"))
                    strTmp2 = "Select ID from Feldzuweisungen where Feldname='" & SqlQuoteFeldliste(Feldname) & "' and "
                    ' The lookup uses the base target name, so all variants of a table share one
                    ' DOWN row per field.
                    strTmp2 = strTmp2 & "Zieltabelle='" & FZuTabelle & "' and UpOrDown='DOWN';"
                    lng_ID = FBGetIDVALUE(strTmp2, Nothing)
                    If lng_ID = 0 Then
                        strTmp2 = "Insert into FELDZUWEISUNGEN "
                        strTmp2 = strTmp2 & "("
                        strTmp2 = strTmp2 & " Feldname, Feldtyp, Feldbeschreibung, Zieltabelle,Feldlaenge, Feldzuweisung, "
                        strTmp2 = strTmp2 & "Vorgabe,FeldNoUpdate,HTML,HTML_Schriftart,Pflicht,UpOrDown,Inaktiv,Invisible"
                        strTmp2 = strTmp2 & ") values ("
                        strTmp2 = strTmp2 & "'" & SqlQuoteFeldliste(Feldname) & "',"
                        ' Same type mapping as in live mode, applied here to the BPFelder type
                        ' text.
                        Select Case strTmp
                            Case "BOOLEAN"
                                strTmp2 = strTmp2 & "'BOOLEAN',"
                            Case "DATE"
                                strTmp2 = strTmp2 & "'DATE',"
                            Case "DATETIME", "TIME"
                                strTmp2 = strTmp2 & "'DATETIME',"
                            Case "DOUBLE", "FLOAT", "SINGLE"
                                strTmp2 = strTmp2 & "'DOUBLE',"
                            Case "INTEGER", "BYTE", "SMALLINT"
                                strTmp2 = strTmp2 & "'INTEGER',"
                            Case Else
                                strTmp2 = strTmp2 & "'STRING',"
                        End Select
                        strTmp2 = strTmp2 & "'" & SqlQuoteFeldliste(strTmp1) & "',"
                        strTmp2 = strTmp2 & "'" & FZuTabelle & "',"
                        strTmp2 = strTmp2 & iTmp.ToString & ","
                        strTmp2 = strTmp2 & "'',"
                        strTmp2 = strTmp2 & "'',"
                        strTmp2 = strTmp2 & "'False',"
                        strTmp2 = strTmp2 & "'False',"
                        strTmp2 = strTmp2 & "'False',"
                        strTmp2 = strTmp2 & "'False',"
                        strTmp2 = strTmp2 & "'DOWN',"
                        strTmp2 = strTmp2 & "'False',"
                        strTmp2 = strTmp2 & "0);"
                        FBExecuteSQLNonQuery(strTmp2, Nothing, "")
                    Else
                        ' Unlike live mode, description, length, type and visibility are refreshed
                        ' in one statement.
                        strTmp2 = "Update Feldzuweisungen set "
                        strTmp2 = strTmp2 & "Feldbeschreibung='" & SqlQuoteFeldliste(strTmp1) & "',"
                        strTmp2 = strTmp2 & "Feldlaenge=" & iTmp.ToString()
                        strTmp2 = strTmp2 & ",Feldtyp="
                        Select Case strTmp
                            Case "BOOLEAN"
                                strTmp2 = strTmp2 & "'BOOLEAN'"
                            Case "DATE"
                                strTmp2 = strTmp2 & "'DATE'"
                            Case "DATETIME", "TIME"
                                strTmp2 = strTmp2 & "'DATETIME'"
                            Case "DOUBLE", "FLOAT", "SINGLE"
                                strTmp2 = strTmp2 & "'DOUBLE'"
                            Case "INTEGER", "BYTE", "SMALLINT"
                                strTmp2 = strTmp2 & "'INTEGER'"
                            Case Else
                                strTmp2 = strTmp2 & "'STRING'"
                        End Select
                        ' Reopens the row, so a field hidden earlier becomes visible again while
                        ' it is listed in BPFelder; the hide lists later hide the technical fields
                        ' again.
                        strTmp2 = strTmp2 & ",invisible=0 "
                        strTmp2 = strTmp2 & " where Feldzuweisungen.id=" & lng_ID & ";"
                        FBExecuteSQLNonQuery(strTmp2, Nothing, "")
                    End If
                    j = j + 1
                    progressBar.PBarFortschritt.Value = j
                Next
                ' Reloads the visible rows of the base target table to check each one against
                ' BPFelder.
                strTmp = "Select id,feldname,UpOrDown from Feldzuweisungen where Feldzuweisungen.Zieltabelle='" & FZuTabelle & "' and invisible=0;"
                FBFillDataset("Feldzuweisungen", 100, "", strTmp, "", Nothing, Nothing)
                For Each dr As DataRow In FBDataset.Tables("Feldzuweisungen").Rows
                    ' Same filter as in live mode, upper-case names with direction DOWN; the
                    ' target table is already fixed by the query.
                    If dr("Feldname").ToString().ToUpper = dr("Feldname").ToString And
                        dr("UpOrDown").ToString().ToUpper() = "DOWN" Then
                        ' Compares with upper(FELDNAME), so a BPFelder entry in any letter case
                        ' counts as present. This lookup does not apply the Feldtyp or CanAccess
                        ' filters of the sync query, so a field still listed there but excluded
                        ' from the sync keeps its row visible.
                        strTmp = "Select ID from BPFELDER where BPFELDER.TABELLE='" & BPTabelle & "' and upper(BPFELDER.FELDNAME)='" & SqlQuoteFeldliste(dr("Feldname").ToString().ToUpper()) & "';"
                        lng_ID = FBGetIDVALUE(strTmp, Nothing)
                        ' An ID of 0 means the source field is no longer in BPFelder.
                        If lng_ID = 0 Then
                            'im Feldzuweisungen aus Gründen der Inkompatibilität vorhandenen Feld gibt es im BPFELDER nicht mehr!
                            Meldung = "Das Feld: '" & dr("Feldname").ToString & "' aus der Tabelle: '" & BPTabelle & "' gibt es im büro+ nicht mehr - es wird unsichtbar gemacht."
                            Protokoll.WriteEntry(Meldung, 999)
                            ' As in live mode, every row of that name in the target table is
                            ' hidden, whatever its direction.
                            strTmp = "Update Feldzuweisungen set invisible=1 where Feldname='" & SqlQuoteFeldliste(dr("Feldname").ToString) & "' and ZielTabelle='" & FZuTabelle & "';"
                            FBExecuteSQLNonQuery(strTmp, Nothing, "")
                        End If
                    End If
                Next
                progressBar.Visible = False
                progressBar.Dispose()
            Next
        End If

        For Each strTmp In liste_ADDITEMUPDATE
            Sworte = strTmp.Split(","c)
            strTmp = "Update Feldzuweisungen set "
            strTmp = strTmp & "Feldbeschreibung='" & SqlQuoteFeldliste(Sworte(2)) & "', "
            strTmp = strTmp & "Vorgabe='" & SqlQuoteFeldliste(Sworte(3)) & "', "
            strTmp = strTmp & "Pflicht='" & SqlQuoteFeldliste(Sworte(4)) & "'"
            strTmp = strTmp & " where Feldname='" & SqlQuoteFeldliste(Sworte(1)) & "' AND ZielTabelle='" & SqlQuoteFeldliste(Sworte(0)) & "';"
            FBExecuteSQLNonQuery(strTmp, Nothing, "")
        Next
        ' Hide and show entries are keyed by the requested name exactly as given. Without
        ' ModulGeschwindigkeit they only reach rows whose Zieltabelle equals that name; with it the
        ' hide loop maps a variant entry such as ANSCHRIFT_RE to the base name ANSCHRIFT.
        For Each Tabellenname_fuer_Feldzuweisungsliste In Tabellennamen
            Tabellenname = Tabellenname_fuer_Feldzuweisungsliste

            ' Each entry is split on its comma later, and the field part becomes a LIKE pattern,
            ' so % acts as a wildcard. The two _OHNEKK ANSPRECHPARTNER variants omit the STDKZ
            ' entry that the other three ANSPRECHPARTNER variants include.
            Select Case Tabellenname
                Case "ADRESSE"
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,ID")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,ADRR")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,ANS")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,ASP")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,REANSNR")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE,LIANSNR")

                Case "ADRESSE_OHNEKK"
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,ID")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,ADRR")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,ANS")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,ASP")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,REANSNR")
                    liste_INVISIBLEADDITEMS.Add("ADRESSE_OHNEKK,LIANSNR")

                Case "ANSCHRIFT"
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,ART")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,ASP")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,STDLIKZ")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT,STDREKZ")

                Case "ANSCHRIFT_RE"
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,ART")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,ASP")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,STDLIKZ")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE,STDREKZ")

                Case "ANSCHRIFT_LI"
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,ART")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,ASP")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,STDLIKZ")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI,STDREKZ")

                Case "ANSCHRIFT_RE_OHNEKK"
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,ART")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,ASP")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,STDLIKZ")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_RE_OHNEKK,STDREKZ")

                Case "ANSCHRIFT_LI_OHNEKK"
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,ART")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,ASP")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,STDLIKZ")
                    liste_INVISIBLEADDITEMS.Add("ANSCHRIFT_LI_OHNEKK,STDREKZ")

                Case "ANSPRECHPARTNER"
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER,STDKZ")
                    ' The two configured fields are hidden for every ANSPRECHPARTNER variant. A
                    ' configured value that contains a comma would be cut at that comma by the
                    ' later split.
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER," + BPAnsSelFeld_RE)
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER," + BPAnsSelFeld_LI)

                Case "ANSPRECHPARTNER_RE"
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE,STDKZ")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE," + BPAnsSelFeld_RE)
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE," + BPAnsSelFeld_LI)

                Case "ANSPRECHPARTNER_LI"
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI,STDKZ")
                    ' The LI variants add the two configured fields in the opposite order; this
                    ' has no effect, since each entry becomes its own update.
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI," & BPAnsSelFeld_LI)
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI," & BPAnsSelFeld_RE)

                Case "ANSPRECHPARTNER_RE_OHNEKK"
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE_OHNEKK,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE_OHNEKK,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE_OHNEKK,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE_OHNEKK,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE_OHNEKK," + BPAnsSelFeld_RE)
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_RE_OHNEKK," + BPAnsSelFeld_LI)

                Case "ANSPRECHPARTNER_LI_OHNEKK"
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI_OHNEKK,IDSTRING")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI_OHNEKK,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI_OHNEKK,ANSNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI_OHNEKK,ASPNR")
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI_OHNEKK," & BPAnsSelFeld_LI)
                    liste_INVISIBLEADDITEMS.Add("ANSPRECHPARTNER_LI_OHNEKK," & BPAnsSelFeld_RE)

                Case "VORGANG"
                    liste_INVISIBLEADDITEMS.Add("VORGANG,ADRNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,ANSNR")
                    ' GPREIS% hides every field whose name starts with GPREIS, including GPREISNT,
                    ' GPREISST and GPREISBT; the visible list below puts those three back.
                    liste_INVISIBLEADDITEMS.Add("VORGANG,GPREIS%")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,GPR%")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,GRAB%")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,GROH%")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,GSKTO%")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,KALK%")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,LIADRNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,LIANSNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,LIASPANSP")
                    liste_INVISIBLEADDITEMS.Add("VORGANG,REASPANSP")
                    ' These are applied after the hide loop. For example, GPREISNT is first set to
                    ' invisible=1 by GPREIS% and then to invisible=0 here, so only the other
                    ' GPREIS-prefixed fields stay hidden.
                    liste_VISIBLEADDITEMS.Add("VORGANG,GPREISNT")
                    liste_VISIBLEADDITEMS.Add("VORGANG,GPREISST")
                    liste_VISIBLEADDITEMS.Add("VORGANG,GPREISBT")

                Case "VORGANGPOSITION"
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,BELEGNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,INTBELEGNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ZEILENNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,BELEGPOSNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,AUSBLENDENKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,EBENENNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,POSNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,TITELNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,EBENE")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,AORGPOSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ARTARTINFOIMG")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ARTKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,HATZUSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ISTZUSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ARTMITVARKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ARTVARIANTEKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,VARINFO")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ARTSLIKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ARTSLIPOSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,FERTARTINFOIMG")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,STGESCHKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,WANDELNKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,RADIOSELKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ABWWDLART")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,POSABWWDLVOGKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,TITELKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,TITELFUSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,FLOSKELKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ZWSUMKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,GRPSUMKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,GRPPOSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,RABSUMKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,GBSUMKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,TZPOSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,EPRISTGPRKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PATXTNR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ABWARTNR")
                    ' Prefix patterns such as this one hide every field that starts with the text
                    ' before the %.
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,BILD%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,SVTID")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ASLID")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,BSEID")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,NURBSEBUCHENKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,LAGBSTINFOIMG")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,CHARGEHINZU")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,FAKTLBE")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,OPKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,RABINRABSUMKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ZUSCHLGRP")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ZUSCHLSZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ZUSCHLFL")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ZUSCHLBET")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ZUSBETEPR")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PREV%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PREF%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PRM%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PRR%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PRV%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PREM%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PRB%")
                    ' Under LIKE the dot is a literal, so this matches names starting with "KALK."
                    ' including the dot.
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,KALK.%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,GAEBKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,GAEBID")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ABRPOSKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,NEUESEITEKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,BEZKZ")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,ABSCHLTXT")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,PRUS%")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,VOGGPREISGRABBET")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,VOGNACHLBET")
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION,EINH")
                    ' The field named by the BPVPOSelFeld_WSHOPID parameter is hidden as well.
                    liste_INVISIBLEADDITEMS.Add("VORGANGPOSITION," & BPVPOSelFeld_WSHOP)
            End Select
        Next
        ' Runs after all syncing, because the sync set invisible=0 on every existing row it
        ' touched and would otherwise undo these hides.
        For Each strTmp In liste_INVISIBLEADDITEMS
            Sworte = strTmp.Split(","c)
            ' In speed mode the variant suffixes are stripped in order, for example
            ' ANSCHRIFT_RE_OHNEKK becomes ANSCHRIFT_RE and then ANSCHRIFT, matching the FZuTabelle
            ' names written there. Live-mode rows keep their variant names, so no stripping
            ' happens in that mode.
            If SCSWFlexLizenz.ModulGeschwindigkeit Then Sworte(0) = Sworte(0).Replace("_OHNEKK", "").Replace("_RE", "").Replace("_LI", "")
            ' Only DOWN rows are hidden. The field part reaches LIKE with only its quotes doubled,
            ' so % and _ in it act as wildcards.
            strTmp = "Update Feldzuweisungen set invisible=1 where Feldzuweisungen.Zieltabelle='" & SqlQuoteFeldliste(Sworte(0).ToString) & "' AND Feldzuweisungen.Feldname like '" & SqlQuoteFeldliste(Sworte(1).ToString) & "' and UpOrDown='DOWN';"
            FBExecuteSQLNonQuery(strTmp, Nothing, "")
        Next
        ' Runs after the hide loop so that its invisible=0 wins for the listed fields. Only
        ' VORGANG entries are ever added, and their target name needs no suffix stripping.
        For Each strTmp In liste_VISIBLEADDITEMS
            Sworte = strTmp.Split(","c)
            strTmp = "Update Feldzuweisungen set invisible=0 where Feldzuweisungen.Zieltabelle='" & SqlQuoteFeldliste(Sworte(0).ToString) & "' AND Feldzuweisungen.Feldname like '" & SqlQuoteFeldliste(Sworte(1).ToString) & "' and UpOrDown='DOWN';"
            FBExecuteSQLNonQuery(strTmp, Nothing, "")
        Next
        Cursor.Current = Cursors.Default
        MessageBox.Show("Die Feldliste wurde aktualisiert.")
        ' Returns True whenever execution gets here; the function has no path that returns False.
        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal; for example,
    ''' Kunde's becomes Kunde''s, and Nothing gives an empty string. It leaves % and _ unchanged,
    ''' which the LIKE-based hide and show updates rely on for their wildcard entries.
    ''' </summary>
    Private Function SqlQuoteFeldliste(ByVal Wert As String) As String
        If Wert Is Nothing Then Return ""
        Return Wert.Replace("'", "''")
    End Function

End Module
