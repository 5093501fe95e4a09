' Pushes per-article stock and delivery-time values into the shop's s_articles_details table, and
' keeps the Ablaufbestellstatus control table in step with the shop's order states.
' Shipping_Instock_setzen walks the given article numbers and moves the module-level BP cursors
' (article, supplier, warehouse, bill of materials) onto each one. It loads the needed variables
' from them, evaluates the configured instock and shippingtime expressions and collects the
' results in two hashtables keyed by article number. Set articles that contain the current article
' as a component are evaluated the same way. Only after the loop are the collected values written
' to MySQL in batched CASE updates. AblaufBestellStatusCheck reads the shop's states and runs a
' mark, upsert and sweep sequence on Ablaufbestellstatus.
Imports System.Text.RegularExpressions
Imports LL19

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Always returns True. Missing articles, articles not flagged for the shop and expression
    ''' errors are logged and then skipped or defaulted, not reported to the caller. Blank entries
    ''' in BPArtNrliste are ignored.
    ''' </summary>
    Function Shipping_Instock_setzen(ByVal BPArtNrliste As List(Of String)) As Boolean
        Dim BPArtNr As String
        Dim ShopArtNr As String
        Dim sqlbefehl As String
        ' These are the configured expressions for the instock and shippingtime columns. If one
        ' comes back empty, that column is switched off: its evaluation blocks are skipped, its
        ' hashtable stays empty, and so its UPDATE is never sent.
        Dim InStockFeld As String = GetFeldzuweisung("s_articles_details", "instock", -100, Nothing)
        Dim ShippingTimeFeld As String = GetFeldzuweisung("s_articles_details", "shippingtime", -100, Nothing)
        ' These two sets go to GetBenötigteZuweisungsVariablen to get the variable names the two
        ' assignments depend on. That result is then passed to every LL_GetVariables_From_BP call
        ' below.
        Dim BenötigteFelder As New HashSet(Of String)
        Dim SelFelderListe As New HashSet(Of String)
        Dim BenötigteVariablen As HashSet(Of String)
        Dim BmBenötigteVariablen As String
        Dim BeiVerkaufgeprüft As Boolean
        Dim StandardLiefAktuell As Boolean
        ' Both hashtables are keyed by article number. Every Add is guarded by ContainsKey, so an
        ' article is evaluated at most once per call, even if it appears twice in the input or is
        ' reached both directly and as a set parent.
        Dim Listeninstock As Hashtable = New Hashtable
        Dim ListeneShipping As Hashtable = New Hashtable
        Dim SelFeldShopID As String = CStr(FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        Dim InstockWert As Integer
        Dim shippingtimeWert As String
        Dim sqlbefehlanfang As String
        Dim AnzahlImArray As Integer
        Dim Zeitmessung As Stopwatch = New Stopwatch()

        Listeninstock.Clear()
        ListeneShipping.Clear()

        SelFelderListe.Clear()
        SelFelderListe.Add("instock")
        SelFelderListe.Add("shippingtime")

        BenötigteFelder.Clear()
        BenötigteFelder.Add("s_articles_details")

        BenötigteVariablen = GetBenötigteZuweisungsVariablen(BenötigteFelder, SelFelderListe, "", "", False, Nothing)
        ' The list is joined into one comma-separated string, so the checks below are plain
        ' substring tests. For example, "ARTIKEL_LAGER" is found as soon as any needed name
        ' contains it, such as a per-warehouse name ARTIKEL_LAGER_01.
        BmBenötigteVariablen = String.Join(",", BenötigteVariablen)
        Protokoll.WriteEntryProcedure("Lager und Umsatz wird bei den Artikeln im Shop hinterlegt.", 999)
        LL_Define_Fields("ALLEFELDER", True)

        ' The stopwatch times the whole loop plus the database writes. Its reading is only logged
        ' when IsIde() is true.
        Zeitmessung.Reset()
        Zeitmessung.Start()
        For Each BPArtNr In BPArtNrliste
            If BPArtNr.Trim = "" Then Continue For

            'Artikel  mit BpnKonst zuweisen
            BPARTIKEL.Indices("Nr").Select()
            BPARTIKEL.First()

            ' The key on the "Nr" index is set to the article number. If GotoKey fails, the
            ' article does not exist: this is logged and the entry is skipped.
            BPARTIKEL.SetKey()
            BPARTIKEL_ARTNR.AsString = BPArtNr
            If Not BPARTIKEL.GotoKey Then
                Meldung = "! Shipping_Instock: Der Artikel mit der ArtNr: " & BPArtNr & " kann nicht gefunden werden."
                Protokoll.WriteEntry(Meldung, 999)
                Continue For 'Artikel nicht gefunden
            End If

            ' Only articles whose WSHOPKZ flag is set are processed. A null flag counts as False
            ' through BooleanNotDBnull.
            If Not BooleanNotDBnull(BPARTIKEL.Fields("WSHOPKZ").Value, False) Then
                Meldung = "Der Artikel mit der ArtNr: " & BPArtNr & " ist nicht im Shop - er braucht hier nicht bzgl. Bestandsänderung geprüft werden."
                Protokoll.WriteEntryProcedure(Meldung, 10)
                Continue For
            End If

            ' Loads the article variables from the record the cursor now points at, so this call
            ' must come after the successful GotoKey above.
            LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, BenötigteVariablen, False, False)

            'Variablen für Lieferantendaten besorgen
            If BmBenötigteVariablen.Contains("ARTIKELLIEFERANTEN") Then
                ' BeiVerkaufgeprüft starts as True and is cleared only when a supplier row with
                ' StdKz set is found. It is then passed to LL_GetVariables_From_BP, and the log
                ' message below ties it to dummy data being used when no standard supplier exists.
                BeiVerkaufgeprüft = True
                StandardLiefAktuell = False
                BPARTIKELLIEFERANTEN.First()
                BPARTIKELLIEFERANTEN.Indices("ArtNrAdrNr").Select()
                BPARTIKELLIEFERANTEN.SetKey()
                BPARTIKELLIEFERANTEN.Fields("ArtNr").AsString = BPArtNr.ToUpper
                ' With KeyFieldCount 1, GotoKey matches on ArtNr alone within the ArtNrAdrNr index
                ' and lands on the article's first supplier row. The loop then steps through rows
                ' until ArtNr changes or Eof is reached, comparing against the upper-cased number
                ' just as the key was set.
                BPARTIKELLIEFERANTEN.KeyFieldCount = 1
                If BPARTIKELLIEFERANTEN.GotoKey Then
                    While BPARTIKELLIEFERANTEN.Eof = False And StringNOTDBNull(BPARTIKELLIEFERANTEN.Fields("ArtNr").Text, "") = BPArtNr.ToUpper
                        If BooleanNotDBnull(BPARTIKELLIEFERANTEN.Fields("StdKz").Value, False) Then
                            StandardLiefAktuell = True
                            BeiVerkaufgeprüft = False
                            Exit While
                        End If
                        BPARTIKELLIEFERANTEN.Next()
                    End While
                End If
                If Not StandardLiefAktuell Then
                    Meldung = "!! Shipping_Instock_Setzen: Kein Standard-Lieferant bei diesem Artikel " & BPArtNr & " hinterlegt - Dummy-Daten werden verwendet."
                    Protokoll.WriteEntry(Meldung, 999)
                End If
                ' This call runs whether or not a standard supplier was found. The outcome of the
                ' search reaches it only through BeiVerkaufgeprüft.
                LL_GetVariables_From_BP("ARTIKELLIEFERANTEN", "ARTIKELLIEFERANTEN", False, BenötigteVariablen, BeiVerkaufgeprüft, False)
            End If
            'Verfügungen prüfen
            If BmBenötigteVariablen.Contains("ARTIKEL_LAGER") Then
                'Verfügbarkeit der Stammlager besorgen. Es wird die Verfügbarkeit aus ARTIKEL_LAGER_xx in die WWS-Abgleich Variablen in der Artikeltabelle geschrieben
                For Each Stammlager In BPLager_Stammlagerliste
                    ' A master warehouse is visited only if a variable for it is needed. Its stock
                    ' record is looked up by warehouse number and article number together.
                    If BmBenötigteVariablen.Contains("ARTIKEL_LAGER_" & Stammlager) Then
                        BPLAGER.First()
                        BPLAGER.Indices("LagNr").Select()
                        BPLAGER.SetKey()
                        BPLAGER_LagNR.AsString = Stammlager
                        BPLAGER_ArtNR.AsString = BPArtNr
                        ' A missing stock record is logged and flagged through BeiVerkaufgeprüft
                        ' rather than skipped, so the LAGER variables for that warehouse are still
                        ' loaded.
                        If BPLAGER.GotoKey Then
                            BeiVerkaufgeprüft = False
                        Else
                            BeiVerkaufgeprüft = True
                            Meldung = "Shipping_Instock_setzen: Bei dem Artikel " & BPArtNr & " gibt es kein Stammlager: " & Stammlager
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                        End If

                        LL_GetVariables_From_BP("LAGER" & Stammlager, "ARTIKEL_LAGER_" & Stammlager, False, BenötigteVariablen, BeiVerkaufgeprüft, False)
                    End If
                Next
            End If
            If InStockFeld <> "" Then
                'Bestand Marketing ArtNr erfassen
                Try
                    ' The expression is evaluated only after all of the article's variables have
                    ' been loaded. CInt converts the result, so a non-numeric result throws and
                    ' ends up in the catch below. For example, a result of "12" is stored as 12
                    ' under the article number.
                    If Listeninstock.ContainsKey(BPArtNr) = False Then
                        InstockWert = CInt(LL19.LL.EvaluateExpression(InStockFeld, True))
                        Listeninstock.Add(BPArtNr, InstockWert)
                        Meldung = BPArtNr & " (Standardartikel) instock: " & InstockWert.ToString
                        Protokoll.WriteEntry(Meldung, 10)
                    End If
                Catch ex As Exception
                    Meldung = "Ein Fehler ist aufgetreten beim Versuch den (instock) für Artikel: " & BPArtNr & " zu besorgen. Er wird auf 0 gesetzt: " & ex.Message & vbCrLf & InStockFeld
                    Protokoll.WriteErrorEntry("Shipping_Instock_Setzen:" & Meldung)
                    ' If evaluation fails, 0 is recorded so the article still takes part in the
                    ' instock UPDATE. The error and the expression text go to the error log.
                    Listeninstock.Add(BPArtNr, 0)
                End Try
            End If

            If ShippingTimeFeld <> "" Then
                'Lieferzeit
                Try
                    If Listeneshipping.ContainsKey(BPArtNr) = False Then
                        shippingtimeWert = CStr(LL19.LL.EvaluateExpression(ShippingTimeFeld, True))
                        Listeneshipping.Add(BPArtNr, shippingtimeWert)
                        Meldung = BPArtNr & " (Standardartikel) shippingtime: " & shippingtimeWert
                        Protokoll.WriteEntry(Meldung, 10)
                    End If
                Catch ex As Exception
                    Meldung = "Ein Fehler ist aufgetreten beim Versuch die Lieferzeit (shippingtime) für Artikel: " & BPArtNr & " zu besorgen. Wird auf 0 gesetzt " & ex.Message & vbCrLf & ShippingTimeFeld
                    Protokoll.WriteErrorEntry("Shipping_Instock_Setzen:" & Meldung)
                    ' As with instock, a failed shippingtime evaluation stores the string "0" for
                    ' the article.
                    Listeneshipping.Add(BPArtNr, "0")
                End Try
            End If

            'prüfung ob BPartNr an einen StücklistenArtikel weitergegeben werden muss.
            BPArtikelStueckliste.Indices("ArtNr").Select()
            ' Bill-of-materials rows are looked up by component number (key ArtNr, KeyFieldCount
            ' 1). Each matching row names, in SlArtNr, a set article that contains this component,
            ' and that set article is evaluated as well.
            BPArtikelStueckliste.SetKey()
            BPArtikelStueckliste.Fields("Artnr").AsString = BPArtNr
            BPArtikelStueckliste.KeyFieldCount = 1
            If BPArtikelStueckliste.GotoKey Then
                ' This loop moves BPARTIKEL onto each parent, so afterwards the article cursor no
                ' longer points at BPArtNr. The next outer iteration seeks its own article again
                ' from the start.
                While (BPArtikelStueckliste.Fields("ArtNr").Text = BPArtNr) And (BPArtikelStueckliste.Eof = False)
                    Meldung = "Der Artikel " & BPArtNr & " ist Bestandteil des Stücklistenartikels: " & StringNOTDBNull(BPArtikelStueckliste.Fields("SlArtNr").Text, "") & " - auch bei diesem Artikel wird die Verfügbarkeit geprüft."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    BPARTIKEL.Indices("Nr").Select()
                    BPARTIKEL.First()
                    BPARTIKEL.SetKey()
                    BPARTIKEL_ARTNR.AsString = BPArtikelStueckliste.Fields("SlArtNr").Text
                    If BPARTIKEL.GotoKey Then
                        'Verfügbarkeit Stücklistenartikel
                        ShopArtNr = BPARTIKEL_ARTNR.Text
                        If Not BooleanNotDBnull(BPARTIKEL.Fields("WSHOPKZ").Value, False) Then
                            Meldung = "Der Stücklistenartikel mit der ArtNr: " & ShopArtNr & " ist nicht im Shop - er braucht hier nicht bzgl. Bestandsänderung geprüft werden."
                            Protokoll.WriteEntryProcedure(Meldung, 10)
                        ElseIf Not (Listeneshipping.ContainsKey(ShopArtNr) = True Or Listeninstock.ContainsKey(ShopArtNr) = True) Then
                            LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, BenötigteVariablen, False, False)
                            If BmBenötigteVariablen.Contains("ARTIKELLIEFERANTEN") Then
                                BeiVerkaufgeprüft = True
                                StandardLiefAktuell = False
                                BPARTIKELLIEFERANTEN.First()
                                BPARTIKELLIEFERANTEN.Indices("ArtNrAdrNr").Select()
                                BPARTIKELLIEFERANTEN.SetKey()
                                BPARTIKELLIEFERANTEN.Fields("ArtNr").AsString = ShopArtNr.ToUpper
                                BPARTIKELLIEFERANTEN.KeyFieldCount = 1
                                If BPARTIKELLIEFERANTEN.GotoKey Then
                                    While BPARTIKELLIEFERANTEN.Eof = False And StringNOTDBNull(BPARTIKELLIEFERANTEN.Fields("ArtNr").Text, "") = ShopArtNr.ToUpper()
                                        If BooleanNotDBnull(BPARTIKELLIEFERANTEN.Fields("StdKz").Value, False) Then
                                            StandardLiefAktuell = True
                                            BeiVerkaufgeprüft = False
                                            Exit While
                                        End If
                                        BPARTIKELLIEFERANTEN.Next()
                                    End While
                                End If
                                If Not StandardLiefAktuell Then
                                    Meldung = "Kein Standard-Lieferant bei diesem Stücklistenartikel (" & ShopArtNr & ") hinterlegt - Dummy-Daten werden verwendet."
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                End If
                                LL_GetVariables_From_BP("ARTIKELLIEFERANTEN", "ARTIKELLIEFERANTEN", False, BenötigteVariablen, BeiVerkaufgeprüft, False)
                            End If
                            'Verfügungen prüfen
                            If BmBenötigteVariablen.Contains("ARTIKEL_LAGER") Then
                                'Verfügbarkeit der Stammlager besorgen. Es wird die Verfügbarkeit aus ARTIKEL_LAGER_xx in die WWS-Abgleich Variablen in der Artikeltabelle geschrieben
                                For Each Stammlager In BPLager_Stammlagerliste
                                    If BmBenötigteVariablen.Contains("ARTIKEL_LAGER_" & Stammlager) Then
                                        BPLAGER.First()
                                        BPLAGER.Indices("LagNr").Select()
                                        BPLAGER.SetKey()
                                        BPLAGER_LagNR.AsString = Stammlager
                                        BPLAGER_ArtNR.AsString = ShopArtNr
                                        If BPLAGER.GotoKey Then
                                            BeiVerkaufgeprüft = False
                                        Else
                                            BeiVerkaufgeprüft = True
                                            Meldung = "Bei diesem Artikel gibt es kein Stammlager: " & Stammlager
                                            Protokoll.WriteEntryProcedure(Meldung, 999)
                                        End If

                                        LL_GetVariables_From_BP("LAGER" & Stammlager, "ARTIKEL_LAGER_" & Stammlager, False, BenötigteVariablen, BeiVerkaufgeprüft, False)
                                    End If
                                Next
                            End If


                            If InStockFeld <> "" Then
                                'Bestand Marketing ArtNr erfassen
                                Try
                                    If Listeninstock.ContainsKey(ShopArtNr) = False Then
                                        InstockWert = CInt(LL19.LL.EvaluateExpression(InStockFeld, True))
                                        Listeninstock.Add(ShopArtNr, InstockWert)
                                        Meldung = ShopArtNr & " (Stückliste) instock: " & InstockWert.ToString
                                        Protokoll.WriteEntry(Meldung, 10)
                                    End If
                                Catch ex As Exception
                                    Meldung = "!! Ein Fehler ist aufgetreten beim Versuch den (instock Stückliste) zu besorgen für ArtNr: " & ShopArtNr & "  Er wird auf 0 gesetzt: " & ex.Message & vbCrLf & InStockFeld
                                    ' For a parent, failures are written with WriteEntry at level
                                    ' 999 rather than WriteErrorEntry, unlike for the direct
                                    ' article.
                                    Protokoll.WriteEntry("Shipping_Instock_Setzen:" & Meldung, 999)
                                    Listeninstock.Add(ShopArtNr, 0)
                                End Try
                            End If

                            If ShippingTimeFeld <> "" Then
                                'Lieferzeit
                                Try
                                    If Listeneshipping.ContainsKey(ShopArtNr) = False Then
                                        shippingtimeWert = CStr(LL19.LL.EvaluateExpression(ShippingTimeFeld, True))
                                        Listeneshipping.Add(ShopArtNr, shippingtimeWert)
                                        Meldung = ShopArtNr & " (Stückliste) shippingtime: " & shippingtimeWert.ToString
                                        Protokoll.WriteEntry(Meldung, 10)
                                    End If
                                Catch ex As Exception
                                    Meldung = "!! Ein Fehler ist aufgetreten beim Versuch die Lieferzeit (shippingtime Stückliste) zu besorgen für ArtNr: " & ShopArtNr & " Wird auf 0 gesetzt " & ex.Message & vbCrLf & ShippingTimeFeld
                                    Protokoll.WriteEntry("Shipping_Instock_Setzen:" & Meldung, 999)
                                    Listeneshipping.Add(ShopArtNr, "0")
                                End Try
                            End If
                        End If
                    End If
                    ' Advances to the next bill-of-materials row. The While condition stops once
                    ' the row's ArtNr no longer equals BPArtNr.
                    BPArtikelStueckliste.Next()
                End While
            Else
                Meldung = "Der Artikel " & BPArtNr & " ist nicht Bestandteil einer Stückliste."
                Protokoll.WriteEntryProcedure(Meldung, 10)
            End If
        Next

        ' The collected instock values are written with one UPDATE per batch of up to 250
        ' articles. The statement has no WHERE clause, so rows whose ordernumber is not listed
        ' keep their value through the ELSE branch.
        sqlbefehl = "Update s_articles_details set instock = case s_articles_details.ordernumber "
        sqlbefehlanfang = sqlbefehl
        AnzahlImArray = 0
        For Each item As DictionaryEntry In Listeninstock
            AnzahlImArray += 1
            ' Quotes in the article number are doubled for the SQL literal. The value is written
            ' as a bare integer.
            sqlbefehl = sqlbefehl & " when '" & Replacestr(item.Key.ToString, "'", "''") & "' then " & Int(item.Value).ToString
            ' For example, 600 entries send one statement after the 250th entry and one after the
            ' 500th, and the remaining 100 go out after the loop. After each send the statement is
            ' reset to its starting text.
            If AnzahlImArray Mod 250 = 0 Then
                sqlbefehl = sqlbefehl & " else s_articles_details.instock end;"
                MySQLExecuteSQLNonQuery(sqlbefehl, False)
                Protokoll.WriteEntry(sqlbefehl, 10)
                sqlbefehl = sqlbefehlanfang
            End If
        Next
        ' Comparing with the starting text avoids sending a CASE with no WHEN branch. That
        ' situation arises when the hashtable is empty or its count is an exact multiple of 250.
        If sqlbefehl <> sqlbefehlanfang Then
            sqlbefehl = sqlbefehl & " else s_articles_details.instock end;"
            MySQLExecuteSQLNonQuery(sqlbefehl, False)
            Protokoll.WriteEntry(sqlbefehl, 10)
        End If

        ' The same batching is used for shippingtime, but here both key and value are quoted
        ' strings with doubled quotes. Hashtable enumeration order is unspecified, so which
        ' articles share a batch is not predictable.
        sqlbefehl = "Update s_articles_details set shippingtime = case s_articles_details.ordernumber  "
        sqlbefehlanfang = sqlbefehl
        AnzahlImArray = 0
        For Each item As DictionaryEntry In Listeneshipping
            AnzahlImArray += 1
            sqlbefehl = sqlbefehl & " when '" & Replacestr(item.Key.ToString, "'", "''") & "' then '" & Replacestr(item.Value.ToString, "'", "''") & "' "
            If AnzahlImArray Mod 250 = 0 Then
                sqlbefehl = sqlbefehl & " else s_articles_details.shippingtime end"
                MySQLExecuteSQLNonQuery(sqlbefehl, False)
                Protokoll.WriteEntry(sqlbefehl, 10)
                sqlbefehl = sqlbefehlanfang
            End If
        Next
        If sqlbefehl <> sqlbefehlanfang Then
            sqlbefehl = sqlbefehl & " else s_articles_details.shippingtime end"
            MySQLExecuteSQLNonQuery(sqlbefehl, False)
            Protokoll.WriteEntry(sqlbefehl, 10)
        End If

        If IsIde() Then Protokoll.WriteEntry("Shipping_Instock_Setzen: ---------------------------------------------------------- " & Zeitmessung.ElapsedMilliseconds.ToString & " ms", 999)
        Return True
    End Function


    ''' <summary>
    ''' Returns False without changing anything if no shop states could be read; otherwise it
    ''' updates Ablaufbestellstatus and returns True.
    ''' </summary>
    Function AblaufBestellStatusCheck() As Boolean
        Dim sqlbefehl As String
        Dim ShopStati As DataRow

        ' Only rows of s_core_states whose group is 'state' count as order states. They are loaded
        ' into the shared MySQLDataset under the table name s_core_states.
        sqlbefehl = "Select * from s_core_states where s_core_states.group='state';"
        MySQLFillDataset("s_core_states", 470, "", sqlbefehl, "")
        Dim AnzahlStati As Integer
        Try
            ' If the fill did not produce the table, accessing Rows throws and the count is
            ' treated as 0. The function then stops below, before any row is marked.
            AnzahlStati = MySQLDataset.Tables("s_core_states").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei AblaufbestellstatusCheck: " & ex.Message & vbCrLf & sqlbefehl)
            AnzahlStati = 0
        End Try
        Dim BetroffeneID As Long
        If AnzahlStati = 0 Then
            Meldung = "Fehler beim Versuch die möglichen Bestellstatus auszulesen."
            Protokoll.WriteErrorEntry(Meldung)
            Return False
        End If
        ' Mark step: every existing row gets a '*' put in front of its shopstatus. Rows that still
        ' match a shop state have their shopstatus overwritten below, which removes the mark, so
        ' only rows of vanished states keep it.
        sqlbefehl = "Update Ablaufbestellstatus set Shopstatus = '*' || shopstatus;"
        Dim sErrorpara As String = ""
        FBExecuteSQLNonQuery(sqlbefehl, Nothing, sErrorpara)

        For Each ShopStati In MySQLDataset.Tables("s_core_states").Rows
            'Gibt es einen Datensatz in der Ablaufsteuerung ---> anlegen oder aktualisieren
            BetroffeneID = FBGetIDVALUE("Select id from Ablaufbestellstatus where shopstatusid=" & ShopStati("id").ToString & ";", Nothing)
            If BetroffeneID = 0 Then 'neuanlage


                ' A new control row takes the shop state's id and description, position 100,
                ' '-----' for the Vart fields, 'egal' for the ErledigtKz and GebuchtKZ conditions,
                ' and 0 for all flag columns.
                sqlbefehl = "insert into Ablaufbestellstatus (" &
                            "shopstatusid," &
                            "shopstatus," &
                            "checkneveragain," &
                            "inaktiv," &
                            "Pos," &
                            "VVart," &
                            "VErledigtKz," &
                            "VGebuchtKZ," &
                            "VVartOR," &
                            "VErledigtKzOR," &
                            "VGebuchtKZOR," &
                            "VAVart," &
                            "VAErledigtKz," &
                            "VAGebuchtKZ," &
                            "VANichtVorhanden," &
                            "VAVartOR," &
                            "VAErledigtKzOR," &
                            "VAGebuchtKZOR," &
                            "VsdPRUEFEN," &
                            "VsdNichtVorhanden," &
                            "VsdARCHIVPRUEFEN," &
                            "VsdANichtVorhanden" &
                            " ) values (" & ShopStati("ID").ToString & "," &
                            "'" & Replacestr(ShopStati("description").ToString, "'", "''") & "'," &
                            "0," & ' checkneveragain
                            "0," & ' inaktiv
                            "100," & ' Pos
                            "'-----'," & ' VVart
                            "'egal'," & ' VErledigtKz
                            "'egal'," & ' VGebuchtKZ
                            "'-----'," & ' VVartOR
                            "'egal'," & ' VErledigtKzOR
                            "'egal'," & ' VGebuchtKZOR
                            "'-----'," & ' VAVart
                            "'egal'," & ' VAErledigtKz
                            "'egal'," & ' VAGebuchtKZ
                            "0," & ' VANichtVorhanden
                            "'-----'," & ' VAVartOR
                            "'egal'," & ' VAErledigtKzOR
                            "'egal'," & ' VAGebuchtKZOR
                            "0," & ' VsdPRUEFEN
                            "0," & ' VsdNichtVorhanden
                            "0," & ' VsdARCHIVPRUEFEN
                            "0" & ' VsdANichtVorhanden
                            ");"
                sErrorpara = ""
                FBExecuteSQLNonQuery(sqlbefehl, Nothing, sErrorpara)

            Else
                ' Overwriting shopstatus with the current description picks up renamed states and
                ' also clears the '*' mark set above.
                sqlbefehl = "Update Ablaufbestellstatus set Shopstatus = '" & Replacestr(StringNOTDBNull(ShopStati("description"), ""), "'", "''") & "' where id = " & BetroffeneID.ToString
                sErrorpara = ""
                FBExecuteSQLNonQuery(sqlbefehl, Nothing, sErrorpara)
            End If
        Next
        ' Sweep step: rows still starting with '*' belong to states the shop no longer returned,
        ' and they are deleted.
        sqlbefehl = "delete from Ablaufbestellstatus where left(ablaufbestellstatus.SHOPSTATUS,1)='*';"
        sErrorpara = ""
        FBExecuteSQLNonQuery(sqlbefehl, Nothing, sErrorpara)

        ' Fills missing positions with the shop state id. Rows inserted above already have Pos
        ' 100, so this only affects older rows whose pos is null.
        sqlbefehl = "Update Ablaufbestellstatus set pos=ablaufbestellstatus.shopstatusid where ablaufbestellstatus.pos is null;"
        sErrorpara = ""
        FBExecuteSQLNonQuery(sqlbefehl, Nothing, sErrorpara)
        Return True
    End Function

End Module
