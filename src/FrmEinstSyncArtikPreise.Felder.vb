' Reads which value is assigned to each shop price field for the price group chosen in
' ComboPriceGroup and shows those assignments in the form's price edit boxes. Felderladen takes
' the group code from the combo text and reads the group's Feldzuweisungen rows into the shared
' FBDataset table "Feldzuweisungen_sarticlesprices". If that read returns nothing, it first
' inserts a default set of price rows for the group. It then checks the regulation rows one by one
' and re-reads the table if anything was inserted, so the boxes are filled from rows that include
' the new ones. The combo must hold an entry of the form "code - text" before the call.
Imports PureComponents.EntrySet.Controls

Partial Public Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns nothing; its effects are inserted Feldzuweisungen rows, the refilled dataset table
    ''' and the edit box texts. The wait cursor is set after the first read, and both exits set the
    ''' cursor back to default.
    ''' </summary>
    Public Sub Felderladen()
        Dim sqlstr$ = ""

        Dim sqlPreisgruppe$ = ""
        Dim sqlPreisgruppeSql$ = ""
        Dim feldname$ = ""
        Dim feldzuweisung$ = ""
        Dim lstfeldnamen As List(Of String) = New List(Of String)
        ' Loop counter that supplies the digit suffixes 0 to 9 for every field family below.
        Dim zaehler% = 0
        ' Set by any insert in either block, and decides whether the table is read again before
        ' the boxes are filled.
        Dim neue_anlage As Boolean = False

        ' InStr is 1-based, so for "VK1 - Verkauf" it returns 4 and Left keeps 3 characters,
        ' "VK1". Without " - " InStr gives 0, Math.Max clamps -1 to 0, and the result is empty.
        sqlPreisgruppe = Strings.Left(ComboPriceGroup.Text, Math.Max(InStr(ComboPriceGroup.Text, " - ") - 1, 0)).Trim

        Protokoll.WriteEntry("Felderladen mit Preisgruppe: '" & sqlPreisgruppe & "'", 999)

        ' An empty code stops the method before any database access or box update, so the boxes
        ' keep the values of the previously loaded group.
        If sqlPreisgruppe = "" Then
            Protokoll.WriteEntry("Es kann keine Preisgruppe aus der Combobox erkannt werden (Kein ' - ' enthalten). Inhalt der Combobox: " & ComboPriceGroup.Text, 999)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Single quotes are doubled so that a code containing an apostrophe stays inside the SQL
        ' literal. Every query and insert below uses this escaped form, and the unescaped code
        ' only goes to log messages.
        sqlPreisgruppeSql = sqlPreisgruppe.Replace("'", "''")

        ' Reads both target tables, because the live price fields are stored under
        ' s_articles_live_prices and all other price fields under s_articles_prices.
        sqlstr = "Select id,Feldname,Feldzuweisung from Feldzuweisungen where (ZielTABELLE='s_articles_prices' or Zieltabelle='s_articles_live_prices') and Preisgruppe='" & sqlPreisgruppeSql & "';"

        Protokoll.WriteEntry("Preisfelder laden: " & sqlstr, 10)

        ' Fills the named table in FBDataset. The same table name is filled again at the re-read
        ' below and is the one walked when the boxes are filled.
        FBFillDataset("Feldzuweisungen_sarticlesprices", 92, "", sqlstr, "", Nothing, Nothing)
        Me.Cursor = Cursors.WaitCursor
        ' The default set is created only when the group has no row at all in either target table.
        ' If a group has only some of its rows, the missing ones are not added here; only the
        ' regulation block below checks names one at a time.
        If FBDataset.Tables("Feldzuweisungen_sarticlesprices").Rows.Count = 0 Then
            Protokoll.WriteEntry("Es konnten keine Daten für die Verkaufspreisgruppe: " & sqlPreisgruppe.ToLower & " aus der Datenbank gelesen werden - die Felder werden neu angelegt.", 999)

            'Standard - Preisfelder anlegen 
            lstfeldnamen.Clear()

            ' Five families of a base name plus suffixes 0 to 9 give 55 names, and the three live
            ' fields make 58 rows in total.
            lstfeldnamen.Add("swpricefrom")
            For zaehler = 0 To 9
                lstfeldnamen.Add("swpricefrom" & zaehler.ToString)
            Next
            lstfeldnamen.Add("swpriceto")
            For zaehler = 0 To 9
                lstfeldnamen.Add("swpriceto" & zaehler.ToString)
            Next
            lstfeldnamen.Add("swprice")
            For zaehler = 0 To 9
                lstfeldnamen.Add("swprice" & zaehler.ToString)
            Next
            lstfeldnamen.Add("swpricepseudo")
            For zaehler = 0 To 9
                lstfeldnamen.Add("swpricepseudo" & zaehler.ToString)
            Next
            lstfeldnamen.Add("swpricepercent")
            For zaehler = 0 To 9
                lstfeldnamen.Add("swpricepercent" & zaehler.ToString)
            Next
            lstfeldnamen.Add("swpricelive")
            lstfeldnamen.Add("swpricelivevon")
            lstfeldnamen.Add("swpricelivebis")

            ' Each row is created as a DOUBLE field with source ARTIKEL and an empty
            ' Feldzuweisung, so the matching box shows empty until an assignment is entered.
            For Each feldname In lstfeldnamen
                sqlstr = "INSERT INTO Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,Quelltabelle,"
                sqlstr = sqlstr & "Zieltabelle,Feldzuweisung,Vorgabe,Vorgabebez,Feldnoupdate,HTML,HTML_Schriftart,"
                sqlstr = sqlstr & "Pflicht,UPORDOWN,INAKTIV,Feldlaenge,Gesperrt,UsedIdentifiers,"
                sqlstr = sqlstr & "Protokollstufe,History,Invisible,Preisgruppe) values ("

                sqlstr = sqlstr & "'" & feldname & "',"
                sqlstr = sqlstr & "'DOUBLE',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'ARTIKEL',"
                ' "swpricelive", "swpricelivevon" and "swpricelivebis" all contain this text and
                ' are the only names sent to the live price table.
                If InStr(feldname, "swpricelive") > 0 Then
                    sqlstr = sqlstr & "'s_articles_live_prices',"
                Else
                    sqlstr = sqlstr & "'s_articles_prices',"
                End If
                ' From here the values follow the column list above position by position.
                ' Feldzuweisung, Vorgabe and Vorgabebez start empty, so any change to the columns
                ' must be made in the same position here and in the regulation insert below.
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'UP',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "0,"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "0,"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "0,"
                sqlstr = sqlstr & "'" & sqlPreisgruppeSql & "');"

                Protokoll.WriteEntry("Felder neu anlegen: " & sqlstr, 10)

                FBExecuteSQLNonQuery(sqlstr, Nothing, "")

                ' Set once per inserted row. A single insert is enough to trigger the re-read.
                neue_anlage = True
            Next


        End If

        'Preisregulierungen gesondert prüfen auch wenn es eingetragene Felder zur Verkaufspreisgruppe gab. 
        lstfeldnamen.Clear()

        ' Eleven regulation names are checked: the base name and suffixes 0 to 9.
        lstfeldnamen.Add("swpriceregulation")
        For zaehler = 0 To 9
            lstfeldnamen.Add("swpriceregulation" & zaehler.ToString)
        Next


        For Each feldname In lstfeldnamen

            ' A result of 0 is taken to mean that no row exists for this name and group. The
            ' lookup does not filter on Zieltabelle, so a row with this name in any target table
            ' counts as present and is not inserted again.
            If FBGetLongVALUE("Select id from Feldzuweisungen where Feldzuweisungen.Feldname='" & feldname & "' and Preisgruppe = '" & sqlPreisgruppeSql & "';", Nothing) = 0 Then

                sqlstr = "INSERT INTO Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,Quelltabelle,"
                sqlstr = sqlstr & "Zieltabelle,Feldzuweisung,Vorgabe,Vorgabebez,Feldnoupdate,HTML,HTML_Schriftart,"
                sqlstr = sqlstr & "Pflicht,UPORDOWN,INAKTIV,Feldlaenge,Gesperrt,UsedIdentifiers,"
                sqlstr = sqlstr & "Protokollstufe,History,Invisible,Preisgruppe) values ("

                sqlstr = sqlstr & "'" & feldname & "',"
                sqlstr = sqlstr & "'DOUBLE',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'ARTIKEL',"
                ' Regulation rows always target s_articles_prices, which puts them inside the
                ' filter of the re-read query below.
                sqlstr = sqlstr & "'s_articles_prices',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'UP',"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "0,"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "'',"
                sqlstr = sqlstr & "0,"
                sqlstr = sqlstr & "'FALSE',"
                sqlstr = sqlstr & "0,"
                sqlstr = sqlstr & "'" & sqlPreisgruppeSql & "');"

                ' Unlike the default insert, this one writes no log entry before running.
                FBExecuteSQLNonQuery(sqlstr, Nothing, "")
                neue_anlage = True
            End If
        Next

        ' Without an insert, the table filled by the first read is still current, so it is not
        ' read again.
        If neue_anlage Then
            sqlstr = "Select id,Feldname,Feldzuweisung from Feldzuweisungen where (ZielTABELLE='s_articles_prices' or Zieltabelle='s_articles_live_prices') and Preisgruppe='" & sqlPreisgruppeSql & "';"
            FBFillDataset("Feldzuweisungen_sarticlesprices", 92, "", sqlstr, "", Nothing, Nothing)
        End If

        ' Clears every EditBox whose name starts with txtSWPRICE, in any case. A field with no row
        ' for this group then shows empty instead of keeping the previous group's value. The type
        ' check compares the exact type name, so subclasses of EditBox are skipped.
        For Each cntrl As Control In AlleControls
            If cntrl.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                If CType(cntrl, EditBox).Name.ToUpper.StartsWith("TXTSWPRICE") Then
                    CType(cntrl, EditBox).Text = ""
                End If
            End If
        Next
        ' Names are lower-cased, so the database spelling of Feldname does not matter. Rows whose
        ' names match no case are ignored. If a name appears twice, the later row's value
        ' overwrites the earlier one in the box.
        For Each sqlrow As DataRow In FBDataset.Tables("Feldzuweisungen_sarticlesprices").Rows
            feldname = StringNOTDBNull(sqlrow("FELDNAME"), "").ToLower
            ' A null Feldzuweisung becomes an empty string through the "" fallback passed to
            ' StringNOTDBNull.
            feldzuweisung = StringNOTDBNull(sqlrow("Feldzuweisung"), "")

            Select Case feldname
                Case "swpricefrom" : txtSWPRICEFROM.Text = feldzuweisung
                Case "swpricefrom0" : txtSWPRICEFROM0.Text = feldzuweisung
                Case "swpricefrom1" : txtSWPRICEFROM1.Text = feldzuweisung
                Case "swpricefrom2" : txtSWPRICEFROM2.Text = feldzuweisung
                Case "swpricefrom3" : txtSWPRICEFROM3.Text = feldzuweisung
                Case "swpricefrom4" : txtSWPRICEFROM4.Text = feldzuweisung
                Case "swpricefrom5" : txtSWPRICEFROM5.Text = feldzuweisung
                Case "swpricefrom6" : txtSWPRICEFROM6.Text = feldzuweisung
                Case "swpricefrom7" : txtSWPRICEFROM7.Text = feldzuweisung
                Case "swpricefrom8" : txtSWPRICEFROM8.Text = feldzuweisung
                Case "swpricefrom9" : txtSWPRICEFROM9.Text = feldzuweisung
                Case "swpriceto" : txtSWPRICETO.Text = feldzuweisung
                Case "swpriceto0" : txtSWPRICETO0.Text = feldzuweisung
                Case "swpriceto1" : txtSWPRICETO1.Text = feldzuweisung
                Case "swpriceto2" : txtSWPRICETO2.Text = feldzuweisung
                Case "swpriceto3" : txtSWPRICETO3.Text = feldzuweisung
                Case "swpriceto4" : txtSWPRICETO4.Text = feldzuweisung
                Case "swpriceto5" : txtSWPRICETO5.Text = feldzuweisung
                Case "swpriceto6" : txtSWPRICETO6.Text = feldzuweisung
                Case "swpriceto7" : txtSWPRICETO7.Text = feldzuweisung
                Case "swpriceto8" : txtSWPRICETO8.Text = feldzuweisung
                Case "swpriceto9" : txtSWPRICETO9.Text = feldzuweisung
                Case "swprice" : txtSWPRICE.Text = feldzuweisung
                Case "swprice0" : txtSWPRICE0.Text = feldzuweisung
                Case "swprice1" : txtSWPRICE1.Text = feldzuweisung
                Case "swprice2" : txtSWPRICE2.Text = feldzuweisung
                Case "swprice3" : txtSWPRICE3.Text = feldzuweisung
                Case "swprice4" : txtSWPRICE4.Text = feldzuweisung
                Case "swprice5" : txtSWPRICE5.Text = feldzuweisung
                Case "swprice6" : txtSWPRICE6.Text = feldzuweisung
                Case "swprice7" : txtSWPRICE7.Text = feldzuweisung
                Case "swprice8" : txtSWPRICE8.Text = feldzuweisung
                Case "swprice9" : txtSWPRICE9.Text = feldzuweisung
                Case "swpricepseudo" : txtSWPricePSEUDO.Text = feldzuweisung
                Case "swpricepseudo0" : txtSWPricePSEUDO0.Text = feldzuweisung
                Case "swpricepseudo1" : txtSWPricePSEUDO1.Text = feldzuweisung
                Case "swpricepseudo2" : txtSWPricePSEUDO2.Text = feldzuweisung
                Case "swpricepseudo3" : txtSWPricePSEUDO3.Text = feldzuweisung
                Case "swpricepseudo4" : txtSWPricePSEUDO4.Text = feldzuweisung
                Case "swpricepseudo5" : txtSWPricePSEUDO5.Text = feldzuweisung
                Case "swpricepseudo6" : txtSWPricePSEUDO6.Text = feldzuweisung
                Case "swpricepseudo7" : txtSWPricePSEUDO7.Text = feldzuweisung
                Case "swpricepseudo8" : txtSWPricePSEUDO8.Text = feldzuweisung
                Case "swpricepseudo9" : txtSWPricePSEUDO9.Text = feldzuweisung
                Case "swpricepercent" : txtSWPricePercent.Text = feldzuweisung
                Case "swpricepercent0" : txtSWPricePercent0.Text = feldzuweisung
                Case "swpricepercent1" : txtSWPricePercent1.Text = feldzuweisung
                Case "swpricepercent2" : txtSWPricePercent2.Text = feldzuweisung
                Case "swpricepercent3" : txtSWPricePercent3.Text = feldzuweisung
                Case "swpricepercent4" : txtSWPricePercent4.Text = feldzuweisung
                Case "swpricepercent5" : txtSWPricePercent5.Text = feldzuweisung
                Case "swpricepercent6" : txtSWPricePercent6.Text = feldzuweisung
                Case "swpricepercent7" : txtSWPricePercent7.Text = feldzuweisung
                Case "swpricepercent8" : txtSWPricePercent8.Text = feldzuweisung
                Case "swpricepercent9" : txtSWPricePercent9.Text = feldzuweisung
                Case "swpriceregulation" : txtSWPriceRegulation.Text = feldzuweisung
                Case "swpriceregulation0" : txtSWPriceRegulation0.Text = feldzuweisung
                Case "swpriceregulation1" : txtSWPriceRegulation1.Text = feldzuweisung
                Case "swpriceregulation2" : txtSWPriceRegulation2.Text = feldzuweisung
                Case "swpriceregulation3" : txtSWPriceRegulation3.Text = feldzuweisung
                Case "swpriceregulation4" : txtSWPriceRegulation4.Text = feldzuweisung
                Case "swpriceregulation5" : txtSWPriceRegulation5.Text = feldzuweisung
                Case "swpriceregulation6" : txtSWPriceRegulation6.Text = feldzuweisung
                Case "swpriceregulation7" : txtSWPriceRegulation7.Text = feldzuweisung
                Case "swpriceregulation8" : txtSWPriceRegulation8.Text = feldzuweisung
                Case "swpriceregulation9" : txtSWPriceRegulation9.Text = feldzuweisung
                Case "swpricelive" : txtSWPriceLive.Text = feldzuweisung
                Case "swpricelivebis" : txtSWPriceLiveBis.Text = feldzuweisung
                Case "swpricelivevon" : txtSWPriceLiveVon.Text = feldzuweisung
            End Select
        Next

        ' After loading, the base FROM box is forced to "1" and disabled for every group, whatever
        ' assignment its row holds.
        txtSWPRICEFROM.Text = "1"
        txtSWPRICEFROM.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub


End Class
