' Registers List & Label lookup fields that pair a readable name with a stored code, so the
' designer can offer choice lists for a target column. LL_Define_Fields uppercases the target name
' and checks it against a fixed list. If the name is accepted, it adds the matching groups to
' LL.Fields, and "ALLEFELDER" adds every group. Values come from MySQL queries loaded through
' MySQLFillDataset into MySQLDataset, from global record sets walked with First/Eof/Next, or from
' hard-coded pairs. The module-level LL_Define_Fields_LastField holds the last name handled, so a
' call for the same name straight after does nothing.
Imports combit.ListLabel19
Imports System.Xml
Imports System.Web
Imports SCShopDataMapper
Imports BPStartFunctions
Imports Scsw53DBBackup

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Leeren clears LL.Fields before adding, but only when the name is accepted and differs from
    ''' the previous call's name; otherwise existing fields stay as they are.
    ''' </summary>
    Public Sub LL_Define_Fields(ByVal ZielFeldname As String, Optional ByVal Leeren As Boolean = False)
        Dim sql As String

        Dim Tax As String
        Dim pricegroup As String
        Dim unit As String
        Dim land As String
        Dim nr, i As Integer
        Dim feld As New List(Of String)

        ' Uppercasing here makes every later comparison case-insensitive, including the ones that
        ' compare without ToUpper.
        ZielFeldname = ZielFeldname.ToUpper


        ' The wait cursor is set before the guard and reset at the end, so it is also reset when
        ' the name is empty, repeated or unknown.
        Cursor.Current = Cursors.WaitCursor

        'prüfen und merken Zielfeldname um nur einmal dies Funktion zu durchlaufen bei der Verschachtelung

        If Not StringNOTDBNull(ZielFeldname, "") = "" AndAlso
           Not ZielFeldname = LL_Define_Fields_LastField Then

            ' This code runs only when the name is non-empty and not equal to
            ' LL_Define_Fields_LastField. A name missing from this list leaves both LL.Fields and
            ' LL_Define_Fields_LastField unchanged.
            feld.Add("ALLEFELDER")
            feld.Add("ANSPAUFBAU")
            feld.Add("ART")
            feld.Add("ARTPRGRP")
            feld.Add("LAND")
            feld.Add("LILAND")
            feld.Add("LINK_TARGET")
            feld.Add("PRICEGROUPID")
            feld.Add("PRODUCT_BOX_LAYOUT")
            feld.Add("RELAND")
            feld.Add("SCSW_VARDARSTELLUNG")
            feld.Add("STATUS")
            feld.Add("TAXID")
            feld.Add("TEMPLATE")
            feld.Add("UNITID")
            feld.Add("VERTEILER")
            feld.Add("VSDART")
            feld.Add("VSDZWEISE")
            feld.Add("ZAHLART")
            feld.Add("ZAHLBED")

            If feld.Contains(ZielFeldname) Then

                Meldung = "Daten für Feld: " & ZielFeldname & " werden definiert."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                If Leeren Then LL.Fields.Clear()

                'Steuerdefinitionen
                If ZielFeldname.ToUpper = "TAXID" Or
                    ZielFeldname.ToUpper = "ALLEFELDER" Then
                    ' Each tax row becomes a field named after the rate text, with the id as its
                    ' value. For example, a row with tax "19.00" and id 1 gives "Steuersatz:19_00"
                    ' = 1, and a null id gives 0.
                    sql = "Select id,tax from s_core_tax order by id;"
                    ' If the query fails, only an error entry is written; the remaining groups are
                    ' still processed and the name is still remembered as handled.
                    If MySQLFillDataset("scoretax", 310, "", sql, "") = True Then
                        For Each r As DataRow In MySQLDataset.Tables("scoretax").Rows
                            Tax = StringNOTDBNull(r.Item("tax"), "")
                            nr = IntegerNotDBNull(r.Item("id"), 0)
                            LL.Fields.Add("Steuersatz:" & Replace(Tax, ".", "_"), nr)
                        Next
                    Else
                        Meldung = "Fehler beim setzen von TAXID"
                        Protokoll.WriteErrorEntry(Meldung)
                    End If
                End If

                'Preisgruppen
                If ZielFeldname.ToUpper = "PRICEGROUPID" Or
                ZielFeldname.ToUpper = "ALLEFELDER" Then
                    sql = "Select id,description from s_core_pricegroups order by id;"

                    If MySQLFillDataset("scorepricegroup", 320, "", sql, "") = True Then
                        For Each r As DataRow In MySQLDataset.Tables("scorepricegroup").Rows
                            pricegroup = StringNOTDBNull(r.Item("description"), "")
                            nr = IntegerNotDBNull(r.Item("id"), 0)
                            ' The "Preisgruppe:" prefix is also used by the ARTPRGRP block, so
                            ' with ALLEFELDER database descriptions and numbered price levels
                            ' appear under the same prefix.
                            LL.Fields.Add("Preisgruppe:" & Replace(pricegroup, ".", "_"), nr)
                        Next
                    Else
                        Meldung = "Fehler beim setzen von PRICEGROUPID"
                        Protokoll.WriteErrorEntry(Meldung)
                    End If
                End If

                'Einheiten
                If ZielFeldname.ToUpper = "UNITID" Or
                    ZielFeldname.ToUpper = "ALLEFELDER" Then
                    sql = "Select id,description from s_core_units order by id;"
                    If MySQLFillDataset("scoreunits", 340, "", sql, "") = True Then
                        For Each r As DataRow In MySQLDataset.Tables("scoreunits").Rows
                            unit = StringNOTDBNull(r.Item("description"), "")
                            nr = IntegerNotDBNull(r.Item("id"), 0)
                            LL.Fields.Add("Einheit:" & Replace(unit, ".", "_"), nr)
                        Next
                    Else
                        Meldung = "Fehler beim setzen von UNITID"
                        Protokoll.WriteErrorEntry(Meldung)
                    End If
                End If


                If ZielFeldname.ToUpper = "SCSW_VARDARSTELLUNG" Or
                    ZielFeldname.ToUpper = "ALLEFELDER" Then

                    LL.Fields.Add("Darstellung:Standard", 0)
                    LL.Fields.Add("Darstellung:Auswahl", 1)
                    ' Value 2 is added in either case; only its label depends on SWVersionInteger,
                    ' "icon" from 5000 upward and "Tabelle" below.
                    If SWVersionInteger >= 5000 Then
                        LL.Fields.Add("Darstellung:icon", 2)
                    Else
                        LL.Fields.Add("Darstellung:Tabelle", 2)
                    End If
                End If


                If ZielFeldname.ToUpper = "TEMPLATE" Or
                    ZielFeldname.ToUpper = "ALLEFELDER" Then
                    ' With ALLEFELDER the name "Darstellung:Liste" is also added by the
                    ' PRODUCT_BOX_LAYOUT block with the value "list". Which value the designer
                    ' then shows depends on how LL.Fields treats a repeated name.
                    LL.Fields.Add("Darstellung:Liste", "article_listing_1col.tpl")
                    LL.Fields.Add("Darstellung:Zweispaltig", "article_listing_2col.tpl")
                    LL.Fields.Add("Darstellung:Dreispaltig", "article_listing_3col.tpl")
                    LL.Fields.Add("Darstellung:Vierspaltig", "article_listing_4col.tpl")
                End If

                If ZielFeldname.ToUpper = "PRODUCT_BOX_LAYOUT" Or
                    ZielFeldname.ToUpper = "ALLEFELDER" Then
                    LL.Fields.Add("Darstellung:vererbt", "extend")
                    LL.Fields.Add("Darstellung:detailliert", "basic")
                    LL.Fields.Add("Darstellung:Wichtige", "minimal")
                    LL.Fields.Add("Darstellung:Bild", "image")
                    LL.Fields.Add("Darstellung:Liste", "list")
                End If

                If ZielFeldname.ToUpper = "LINK_TARGET" Or
                    ZielFeldname.ToUpper = "ALLEFELDER" Then
                    LL.Fields.Add("LINKTARGET:EXTERNAL", "_blank")
                    LL.Fields.Add("LINKTARGET:Shopware", "_parent")
                End If

                If ZielFeldname = "ANSPAUFBAU" Or
                    ZielFeldname = "ALLEFELDER" Then

                    ' The values here are strings "0" to "8", not integers as in most other
                    ' groups.
                    LL.Fields.Add("AnspAufbau:manuell", "0")
                    LL.Fields.Add("AnspAufbau:Nachname", "1")
                    LL.Fields.Add("AnspAufbau:Anrede_Titel_Nachname", "2")
                    LL.Fields.Add("AnspAufbau:Vorname_Nachname", "3")
                    LL.Fields.Add("AnspAufbau:Anrede_Titel_Vorname_Nachname", "4")
                    LL.Fields.Add("AnspAufbau:Vorname_Zusatz_Vorsatz_Nachname", "5")
                    LL.Fields.Add("AnspAufbau:Titel_Vorname_Zusatz_Vorsatz_Nachname", "6")
                    LL.Fields.Add("AnspAufbau:Anrede_Titel_Vorname_Zusatz_Vorsatz_Nachname", "7")
                    LL.Fields.Add("AnspAufbau:Nachname_Vorname", "8")

                End If


                If ZielFeldname = "ARTPRGRP" Or
                    ZielFeldname = "ALLEFELDER" Then


                    ' The standard price gets the fixed value 100. The loop bound is inclusive, so
                    ' a BPAnzahl_freigeschalteter_Preise of 3 adds Preisgruppe:0 through
                    ' Preisgruppe:3 with values 0 to 3.
                    LL.Fields.Add("Preisgruppe:StdPreis", 100)
                    For i = 0 To BPAnzahl_freigeschalteter_Preise
                        LL.Fields.Add("Preisgruppe:" & i.ToString, i)
                    Next
                End If

                If ZielFeldname = "LAND" Or
                    ZielFeldname = "LILAND" Or
                    ZielFeldname = "RELAND" Or
                    ZielFeldname = "ALLEFELDER" Then


                    ' LAND, LILAND and RELAND all receive the same country list. The shared record
                    ' set is rewound here and left at Eof afterwards, so any caller relying on its
                    ' position finds it moved. LandNr is passed as text.
                    BPGlobalData_Lae.First()
                    Do While Not BPGlobalData_Lae.Eof
                        land = BPGlobalData_Lae.Fields("LandBez").Text
                        land = Replacestr(land, ".", "_")
                        LL.Fields.Add("Land:" & land, BPGlobalData_Lae.Fields("LandNr").Value.ToString)
                        BPGlobalData_Lae.Next()
                    Loop

                End If

                If ZielFeldname = "STATUS" Or
                    ZielFeldname = "ALLEFELDER" Then


                    BPMandant_Sts.First()

                    Do Until BPMandant_Sts.Eof

                        ' A name that is empty after null handling is skipped. The value is the
                        ' original Bez text, so a dot stays in the value even though it is
                        ' replaced in the field name.
                        Dim Statusname As String = StringNOTDBNull(BPMandant_Sts.Fields("Bez").Text, "")
                        Statusname = Replacestr(Statusname, ".", "_")
                        If Statusname.Length > 0 Then
                            LL.Fields.Add("Status:" & Statusname, BPMandant_Sts.Fields("Bez").Text)
                        End If
                        BPMandant_Sts.Next()
                    Loop
                End If

                If ZielFeldname = "VERTEILER" Or
                    ZielFeldname = "ALLEFELDER" Then

                    BPMandant_AdrVtl.First()

                    Do Until BPMandant_AdrVtl.Eof

                        ' The value is 2 raised to the distribution list number, one bit per list,
                        ' so Nr 3 gives 8 and a null Nr gives 1. In Visual Basic the ^ operator
                        ' yields a Double.
                        LL.Fields.Add("Verteiler:" & StringNOTDBNull(BPMandant_AdrVtl.Fields("Bez").Text, ""), (2 ^ IntegerNotDBNull(BPMandant_AdrVtl.Fields("Nr").Value, 0)))
                        BPMandant_AdrVtl.Next()
                    Loop
                End If


                'Versandart
                If ZielFeldname = "VSDART" Or
                    ZielFeldname = "ALLEFELDER" Then
                    BPVersandarten.First()

                    Do Until BPVersandarten.Eof

                        ' Nr is passed through unconverted, so a null value reaches LL.Fields as
                        ' it is.
                        LL.Fields.Add("Versandart:" & StringNOTDBNull(BPVersandarten.Fields("Bez").Text, ""), BPVersandarten.Fields("Nr").Value)
                        BPVersandarten.Next()
                    Loop
                End If

                If ZielFeldname = "VSDZWEISE" Or
                    ZielFeldname = "ALLEFELDER" Then
                    'Versandzahlweise
                    LL.Fields.Add("Versandzahlweise:Auf Rechnung", 1)
                    ' Shipping payment methods are fixed codes 1 to 3, with "Auf Rechnung" as 1 on
                    ' the line above.
                    LL.Fields.Add("Versandzahlweise:Per Nachnahme", 2)
                    LL.Fields.Add("Versandzahlweise:Per Barnachnahme", 3)
                End If


                'Zahlart
                If ZielFeldname = "ZAHLART" Or
                    ZielFeldname = "ALLEFELDER" Then
                    ' Codes are neither sequential nor sorted in the order they are added, so a
                    ' new payment type must take an unused code rather than the next number.
                    LL.Fields.Add("Zahlart:" & "nicht angegeben)", 0)
                    LL.Fields.Add("Zahlart:" & "Scheck", 10)
                    LL.Fields.Add("Zahlart:" & "Überweisung [veraltet]", 9)
                    LL.Fields.Add("Zahlart:" & "Lastschrift / Überweisung [veraltet]", 7)
                    LL.Fields.Add("Zahlart:" & "Abbuchungsauftrag / Überweisung [veraltet]", 8)
                    LL.Fields.Add("Zahlart:" & "Bar", 12)
                    LL.Fields.Add("Zahlart:" & "Über DTA (Lastschrift / Überweisung) [veraltet]", 4)
                    LL.Fields.Add("Zahlart:" & "Über DTA (mit Abbuchungsvollmacht) [veraltet]", 5)
                    LL.Fields.Add("Zahlart:" & "Über Kreditkarte", 14)
                    LL.Fields.Add("Zahlart:" & "Sonstige (intern zur Verrechnung)", 20)

                    LL.Fields.Add("Zahlart:" & "Überweisung - SEPA", 22)
                    LL.Fields.Add("Zahlart:" & "Überweisung - XML (pain Format)", 23)
                    LL.Fields.Add("Zahlart:" & "Überweisung - Ausland (nicht SEPA)", 24)
                    LL.Fields.Add("Zahlart:" & "Lastschrift / Überweisung - SEPA", 26)
                    LL.Fields.Add("Zahlart:" & "Lastschrift / Überweisung - XML (pain Format)", 27)

                End If


                'Zahlungsbedingung
                If ZielFeldname = "ZAHLBED" Or
                    ZielFeldname = "ALLEFELDER" Then
                    BPMandant_Zab.First()
                    Do Until BPMandant_Zab.Eof

                        ' The payment term text serves as both field name and value, so the stored
                        ' value is the description itself, not a number.
                        LL.Fields.Add("Zahlungsbedingung:" & StringNOTDBNull(BPMandant_Zab.Fields("Bez").Text, ""), StringNOTDBNull(BPMandant_Zab.Fields("Bez").Text, ""))

                        BPMandant_Zab.Next()
                    Loop
                End If


                'Vorgangart
                If ZielFeldname = "ART" Or
                    ZielFeldname = "ALLEFELDER" Then

                    BPVorgangarten.First()
                    Do Until BPVorgangarten.Eof

                        ' A null NR maps to 0.
                        LL.Fields.Add("Vorgangart:" & StringNOTDBNull(BPVorgangarten.Fields("Bez").Text, ""), IntegerNotDBNull(BPVorgangarten.Fields("NR").Value, 0))

                        BPVorgangarten.Next()
                    Loop

                End If


                ' The name is stored only after an accepted name has been processed. A second call
                ' with the same name is then skipped even when Leeren is True, while a different
                ' name, for example TAXID after ALLEFELDER, runs again.
                LL_Define_Fields_LastField = ZielFeldname

            End If 'Feldliste enthält Feldname

        End If
        ' This runs on every normal exit from the method and restores the default cursor.
        Cursor.Current = Cursors.Default
    End Sub

End Module
