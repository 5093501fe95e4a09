' Downloads shop customer accounts into the BpNT address records on a BackgroundWorker and reports
' progress back to the form. DoWork reads its switches from program parameters and selects either
' users with unlinked orders or all users who logged in since the last successful order sync. It
' loads the field-assignment tables once, creates or updates each address through
' BPAdresse_Anlegen or BPAdresse_Anlegen52, records the link in scswflex, and for numeric address
' numbers creates a booking account stored in BKtoNr. Every step posts a BGWProgress object, which
' ProgressChanged turns into label, progress-bar or status-grid updates on the UI thread.
Imports System.ComponentModel
Imports BpNT
Imports LL19

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    'Asynchrone Funktion mit BackGroundWorker um Adressen von Bestellungen zu refreshen
    Private Sub BGWDown_Adresse_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWDown_Adresse.DoWork
        ' The sender is the worker that raised the event. It is needed for ReportProgress and for
        ' polling CancellationPending, because DoWork must not touch form controls directly.
        Dim BGWorker As BackgroundWorker = CType(sender, BackgroundWorker)
        'Hinweis: es gilt.... unten im Code "Adresse" mit "Ansprechpartner" gemeint werden, die in {-22:} liegen
        'Der Code ist "gemischt" - er ist für 5.1 (wo ich das damals noch nicht differenziert habe und für 5.2)
        'alles "unten mit RE" bezieht sich auf die SW5.2-variable "Anschrift" - Rechnungsanschrift. 
        'alles "unten ohne RE", auf die Abgleichhauptadressen. 
        'in {-22:} ist beides gespeichert
        'unter  4. Bestellungen
        'anlegen als Rechnungsanschrift, dann zwischenspeichern in '{-20:} und merken als RE_Schnittstelle und auch in {-22:}
        'auch in pers_adressen neu anschreiben als IDent_Schnittstelle.
        'anlegen als Lieferanschrift, dann zwischenspeichern in '{-20:} und merken als LI_Schnittstelle und auch in {-22:}
        'auch in pers_Adressen in Schnittstelle17 - muss dran bleiben bis ende, weil dort auch als Controlleintrag geprüft wird, ob es die Adresse schon gbit.
        'am Schluss:
        'durchlauf durch -22 aufrufen (alt genug alle löschen)
        Dim BGWP As New mdlAllgemein.BGWProgress
        Dim R_User As DataRow
        Dim Kommando As String
        Dim AdresseID As String
        Dim IstUserID As Long
        Dim UserID As Long
        Dim AnsNr As Integer
        Dim NeueBKtoNr As String
        Dim DublettenCheckAktiv As Boolean
        Dim AdrSyncAll As Boolean
        ' Lower bound for s_user.lastlogin. It is only used when AdrSyncAll is True.
        Dim CCTimestamp As Date
        Dim NameReChange As String
        ' Either the field name ADRESSEN.AdrNr or an expression that LL evaluates to build the
        ' booking account number.
        Dim BKToNrFeldzuweisung As String
        ' Comma-separated field list passed to the LL variable loader before BKToNrFeldzuweisung
        ' is evaluated.
        Dim BkToNrDataMatrix As String
        Dim IstKeinPartner As List(Of String)
        ' ID of an existing scswflex link row for this user (and order). It is 0 when no such row
        ' exists.
        Dim DGBuchID As Long
        Dim SWShopAnzahl As Integer
        Dim Counter As Integer
        Dim Gesamtanzahl As Integer

        '<shipping_address_user_id>77</shipping_address_user_id>                katzensicher mitschicken
        '<shipping_address_company/>
        '<shipping_address_first_name/>
        '<shipping_address_last_name/>        katzensicher mitschicken
        '<shipping_address_street_name/>
        '<shipping_address_street_number/>
        '<shipping_address_zip_code/>
        '<shipping_address_city/>
        '<shipping_address_county_state>197</shipping_address_county_state>     katzensicher mitschicken
        '<shipping_address_country>73</shipping_address_country>                katzensicher mitschicken
        '<shipping_address_additional_address_1/>
        '<shipping_address_additional_address_2/>
        '<shipping_address_creation_date>2013-03-27 16:23:04</shipping_address_creation_date>
        '<shipping_address_modification_date>2018-04-04 19:17:14</shipping_address_modification_date>
        '<billing_address_id>19</billing_address_id>                             katzensicher mitschicken
        '<billing_address_user_id>77</billing_address_user_id>                  katzensicher mitschicken
        '<billing_address_company/>
        '<billing_address_first_name/>
        '<billing_address_last_name/>         katzensicher mitschicken
        '<billing_address_street_name/>
        '<billing_address_street_number/>
        '<billing_address_zip_code/>
        '<billing_address_city/>
        '<billing_address_county_state>197</billing_address_county_state>       katzensicher mitschicken
        '<billing_address_country>73</billing_address_country>                  katzensicher mitschicken
        '<billing_address_additional_address_1/>
        '<billing_address_additional_address_2/>
        '<billing_address_creation_date>2013-03-27 16:23:04</billing_address_creation_date>
        '<billing_address_modification_date>2018-04-04 19:17:14</billing_address_modification_date>

        '"s_order"."userID" as s_order_userid,
        '"scswflex"."swtable" as scswflex_swtable,
        '"s_order"."id" as s_order_id,
        '"s_order"."status" as s_order_status,
        '"s_order"."ordernumber" as s_order_ordernumber,
        '"scswflex"."swid" as scswflex_swid,
        '"scswflex"."swreffieldname",
        '"scswflex"."swrefid",
        '"scswflex"."screference"

        '‘{-37:}' - IstAdresse,
        '‘{-41:}' - ZuweisMode,
        '‘{-49:}' - Shopwaresubshop

        'Die Funktion BPAdresse_Anlegen hat als Rückgabe:
        '1)die neue Adressnummer oder 
        '2)"-1" bei Programmfehler
        '3) "-2" … falls eine E-Mail Adresse schon existiert, aber verschiedene Adressnummern zugewiesen sind, die sich auf Adresse & Ansprechpartner beziehen. 
        '4) "DUBLETTE" bei Adressdublette!!!!

        DublettenCheckAktiv = CBool(FBHashGetProgrammParameter("DublettenCheckAktiv", mdlFBDatenbank.FBProgramParameterType.BOOLEAN))
        ' AdrSyncAll switches between two source queries, and it also changes how scswflex link
        ' rows are looked up and written further down.
        AdrSyncAll = CBool(FBHashGetProgrammParameter("AdrSyncAll", mdlFBDatenbank.FBProgramParameterType.BOOLEAN))
        CCTimestamp = CType(FBGetProgrammParameter("SYNCZEIT_BESTELLUNGEN_LTZERFOLG", mdlFBDatenbank.FBProgramParameterType.DATE, "APPPARAMETER", Nothing), Date)

        ' Both values are converted with ToString, so they arrive as strings. The blank checks
        ' below then give them a default.
        BKToNrFeldzuweisung = FBGetProgrammParameter("BKTONRFELDZUWEISUNG", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        BkToNrDataMatrix = FBGetProgrammParameter("BKTONRFELDZUWEISUNG_USEDIDENTIFIER", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' A blank or whitespace-only setting falls back to ADRESSEN.AdrNr. That makes the booking
        ' account number equal to the address number, as checked again when the account is built.
        If BKToNrFeldzuweisung.Trim = "" Then
            BKToNrFeldzuweisung = "ADRESSEN.AdrNr"
        End If
        If BkToNrDataMatrix.Trim = "" Then
            BkToNrDataMatrix = "ADRESSEN.AdrNr"
        End If

        IstKeinPartner = New List(Of String)

        ' Rekordanzahl is 0 here, so ProgressChanged only shows the label text and a full bar
        ' until the real row count is known.
        BGWP.Art = mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
        BGWP.Counter = 0
        BGWP.Rekordanzahl = 0
        BGWP.Labeltext = "Adressen:"
        BGWorker.ReportProgress(0, BGWP)

        If AdrSyncAll = False Then 'nur adressen mit Bestellungen checken
            Meldung = "Es werden nur Adressen geprüft, zu denen es gültige Bestellungen gibt."

            ' Order mode returns one row per shop user who has at least one order that is not yet
            ' linked. Because of the GROUP BY on userID, the order id and order number columns
            ' come from one of that user's orders.
            Kommando = "SELECT"
            Kommando = Kommando & " `scswflex`.`swtable` as scswflex_swtable,"
            Kommando = Kommando & "  `s_order`.`userID` as s_order_userid,"
            Kommando = Kommando & " `s_order`.`id` as s_order_id,"
            Kommando = Kommando & " `s_order`.`status` as s_order_status,"
            Kommando = Kommando & " `s_order`.`ordernumber` as s_order_ordernumber,"
            Kommando = Kommando & " `scswflex`.`swid` as scswflex_swid,"
            Kommando = Kommando & " `scswflex`.`swreffieldname`,"
            Kommando = Kommando & " `scswflex`.`swrefid`,"
            Kommando = Kommando & " `scswflex`.`screference`"
            Kommando = Kommando & " FROM"
            Kommando = Kommando & " `s_order`"
            ' The LEFT JOIN combined with "scswflex.swid is null" keeps only orders that have no
            ' s_order link row. Orders with ordernumber '0' or status -1 are excluded as well.
            Kommando = Kommando & " LEFT OUTER JOIN `scswflex` ON (`s_order`.`id` = `scswflex`.`swid` and `scswflex`.`swtable` = 's_order')"
            Kommando = Kommando & " WHERE"
            Kommando = Kommando & " `s_order`.`ordernumber` <> '0' and scswflex.swid is null and `s_order`.`status` <> -1 group by `s_order`.`userID`;"

        Else 'alle adressen auf einmal - auch ohne Bestellungen ab bestimmten Datum hollen - zur Aktualisierung der Daten
            Meldung = "Es werden alle Adressen ab: " & CCTimestamp.ToString & " geprüft - unabhängig davon, ob sie Bestellungen haben oder nicht."

            ' All-users mode selects only the user id, aliased as s_order_userid so the loop reads
            ' the same column. The order id and order number columns do not exist in this mode, so
            ' the loop uses them only when AdrSyncAll is False.
            Kommando = " SELECT "
            Kommando = Kommando & " `s_user`.`id` as s_order_userid" & vbNewLine
            Kommando = Kommando & " FROM"
            Kommando = Kommando & " `s_user`" & vbNewLine
            ' The join does not filter any rows here. The GROUP BY on s_user.id still yields
            ' exactly one row per user.
            Kommando = Kommando & " LEFT OUTER JOIN `scswflex` ON (`s_user`.`id` = `scswflex`.`swrefid` and `scswflex`.`swreffieldname` <> "
            Kommando = Kommando & "'userid')" & vbNewLine
            Kommando = Kommando & " WHERE"
            ' The timestamp is written in the yyyy-MM-dd HH:mm:ss form so that MySQL compares it
            ' as a datetime literal.
            Kommando = Kommando & " `s_user`.`lastlogin` >= '" & CCTimestamp.ToString("yyyy-MM-dd HH:mm:ss") & "'" & vbNewLine
            Kommando = Kommando & " GROUP BY"
            Kommando = Kommando & " `s_user`.`id`" & vbNewLine
            Kommando = Kommando & " ORDER BY"
            Kommando = Kommando & " `s_user`.`id`"
        End If
        Protokoll.WriteEntryProcedure(Meldung, 999)
        Protokoll.WriteEntry(Kommando, 10)
        ' The result lands in the shared MySQLDataset table SWNEUBESTELLUNG, which the branches
        ' below and the loop read.
        MySQLFillDataset("SWNEUBESTELLUNG", 550, "", Kommando, "")

        ' A missing table means the read failed. Only a neutral status message is posted, not a
        ' FEHLER entry, and e.Result is still set to 100 at the end.
        If IsNothing(MySQLDataset.Tables("SWNEUBESTELLUNG")) = True Then
            Meldung = "Es gab einen Fehler beim Versuch die neuen Adressen auszulesen - Bitte erneut versuchen."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            BGWP.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
            BGWP.DGVStatusmeldung = Meldung
            BGWorker.ReportProgress(0, BGWP)
        ElseIf MySQLDataset.Tables("SWNEUBESTELLUNG").Rows.Count = 0 Then
            Meldung = "Keine neuen Adressen von Bestellungen gefunden, die nicht schon zugewiesen wurden."

            Protokoll.WriteEntryProcedure(Meldung, 999)

            BGWP.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
            BGWP.DGVStatusmeldung = Meldung
            BGWorker.ReportProgress(0, BGWP)
        Else
            ' Cancellation is checked once before any per-user work and again after each user at
            ' NextAdresse.
            If BGWorker.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If

            If DublettenCheckAktiv = True Then
                Protokoll.WriteEntryProcedure("Adressen sollen auf Dubletten geprüft werden.", 999)
            Else
                Protokoll.WriteEntryProcedure("Adressen sollen NICHT auf Dubletten geprüft werden.", 999)
            End If


            ' The total is fixed before the loop, so skipped users still count toward it in the
            ' progress display.
            Gesamtanzahl = MySQLDataset.Tables("SWNEUBESTELLUNG").Rows.Count
            Counter = 0
            BGWP.Art = mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
            BGWP.Counter = Counter
            BGWP.Rekordanzahl = Gesamtanzahl
            BGWP.Labeltext = "Adressen:"
            BGWorker.ReportProgress(0, BGWP)


            ' Ensures the field-assignment tables are loaded only once per run. They are loaded
            ' lazily, inside the loop, after the first user passes the existence check.
            Dim firstRun As Boolean = False


            For Each R_User In MySQLDataset.Tables("SWNEUBESTELLUNG").Rows
                If AdrSyncAll = False Then
                    'prüfen, dass der userid, die innerhalb der Bestellungen genannt werde, auch vorhanden ist. hoffentlich gibt es das. Vermutlich ja. 
                    SWShopAnzahl = MySQLGetRecordcount("s_user", "where id=" & R_User("s_order_userid").ToString)
                    ' A missing user is logged and skipped through NextAdresse, so it still
                    ' advances the counter. Its order stays unlinked and is selected again on the
                    ' next run.
                    If SWShopAnzahl = 0 Then
                        Meldung = "In der Bestellung: " & R_User("s_order_ordernumber").ToString & " ist die ShopwareUserId: " &
                            R_User("s_order_userid").ToString & " verbunden - diese UserID gibt es aber gar nicht in der Shopware Datenbank!"
                        Protokoll.WriteErrorEntry(Meldung)
                        GoTo NextAdresse
                    End If
                End If

                If firstRun = False Then

                    'Initialisierung von Adressfeldzuweisung + zahlungsziel
                    Kommando = "Select "
                    ' Loads the active, visible, down-direction assignments with a non-empty
                    ' target for ADRESSE, ordered by field name, into the FB dataset table
                    ' FELDZUWEISUNGEN_ADRESSE.
                    Kommando = Kommando & " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME, " &
                        " FELDZUWEISUNGEN.FELDTYP, " &
                        " FELDZUWEISUNGEN.QUELLTABELLE, " &
                        " FELDZUWEISUNGEN.ZIELTABELLE, " &
                        " FELDZUWEISUNGEN.FELDZUWEISUNG, " &
                        " FELDZUWEISUNGEN.FELDNOUPDATE,"

                    Kommando = Kommando & " FELDZUWEISUNGEN.HTML, " &
                        " FELDZUWEISUNGEN.HTML_SCHRIFTART, " &
                        " FELDZUWEISUNGEN.CHANGETIME, " &
                        " FELDZUWEISUNGEN.SUBSHOP, " &
                        " FELDZUWEISUNGEN.INAKTIV, " &
                        " FELDZUWEISUNGEN.FELDLAENGE,"

                    Kommando = Kommando & " FELDZUWEISUNGEN.USEDIDENTIFIERS, " &
                        " FELDZUWEISUNGEN.PROTOKOLLSTUFE"

                    Kommando = Kommando & " from Feldzuweisungen"
                    Kommando = Kommando & " where UPPER(Feldzuweisungen.zielTabelle)='ADRESSE' and FELDZUWEISUNG<>'' and " &
                        "UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE'  and invisible=0 order by feldname;"
                    FBFillDataset("FELDZUWEISUNGEN_ADRESSE", 130, "", Kommando, "", Nothing, Nothing)

                    ' The same version threshold picks BPAdresse_Anlegen or BPAdresse_Anlegen52
                    ' further down. For example, 5100 loads four separate billing and shipping
                    ' tables, while 5200 loads the two combined ANSCHRIFT and ANSPRECHPARTNER
                    ' tables.
                    If SWVersionInteger < 5200 Then

                        ' This branch uses Select * and char_length(FELDZUWEISUNG)>0 instead of
                        ' the explicit column list with FELDZUWEISUNG<>''.
                        Kommando = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSCHRIFT_RE' and " &
                            "char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
                        FBFillDataset("Feldzuweisungen_Anschrift_RE", 140, "", Kommando, "", Nothing, Nothing)

                        Kommando = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSCHRIFT_LI' and " &
                            "char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
                        FBFillDataset("Feldzuweisungen_Anschrift_LI", 150, "", Kommando, "", Nothing, Nothing)

                        Kommando = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSPRECHPARTNER_RE'" & " and " &
                            "char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
                        FBFillDataset("Feldzuweisungen_Ansprechpartner_RE", 160, "", Kommando, "", Nothing, Nothing)

                        Kommando = "Select * from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSPRECHPARTNER_LI'" & " and " &
                            "char_length(FELDZUWEISUNG)>0 and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
                        FBFillDataset("Feldzuweisungen_Ansprechpartner_LI", 170, "", Kommando, "", Nothing, Nothing)
                    Else
                        Kommando = "Select "
                        Kommando = Kommando & " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME, " &
                            " FELDZUWEISUNGEN.FELDTYP, " &
                            " FELDZUWEISUNGEN.QUELLTABELLE, " &
                            " FELDZUWEISUNGEN.ZIELTABELLE, " &
                            " FELDZUWEISUNGEN.FELDZUWEISUNG, " &
                            " FELDZUWEISUNGEN.FELDNOUPDATE,"

                        Kommando = Kommando & " FELDZUWEISUNGEN.HTML, " &
                            " FELDZUWEISUNGEN.HTML_SCHRIFTART, " &
                            " FELDZUWEISUNGEN.CHANGETIME, " &
                            " FELDZUWEISUNGEN.SUBSHOP, " &
                            " FELDZUWEISUNGEN.INAKTIV, " &
                            " FELDZUWEISUNGEN.FELDLAENGE,"

                        Kommando = Kommando & " FELDZUWEISUNGEN.USEDIDENTIFIERS, " &
                            " FELDZUWEISUNGEN.PROTOKOLLSTUFE"

                        Kommando = Kommando & " from Feldzuweisungen"
                        Kommando = Kommando & " where UPPER(Feldzuweisungen.zielTabelle)='ANSCHRIFT' and FELDZUWEISUNG<>'' and " &
                            "UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
                        FBFillDataset("Feldzuweisungen_Anschrift", 151, "", Kommando, "", Nothing, Nothing)

                        Kommando = "Select "
                        Kommando = Kommando & " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME, " &
                            " FELDZUWEISUNGEN.FELDTYP, " &
                            " FELDZUWEISUNGEN.QUELLTABELLE, " &
                            " FELDZUWEISUNGEN.ZIELTABELLE, " &
                            " FELDZUWEISUNGEN.FELDZUWEISUNG, " &
                            " FELDZUWEISUNGEN.FELDNOUPDATE,"

                        Kommando = Kommando & " FELDZUWEISUNGEN.HTML, " &
                            " FELDZUWEISUNGEN.HTML_SCHRIFTART, " &
                            " FELDZUWEISUNGEN.CHANGETIME, " &
                            " FELDZUWEISUNGEN.SUBSHOP, " &
                            " FELDZUWEISUNGEN.INAKTIV, " &
                            " FELDZUWEISUNGEN.FELDLAENGE,"

                        Kommando = Kommando & " FELDZUWEISUNGEN.USEDIDENTIFIERS, " &
                            " FELDZUWEISUNGEN.PROTOKOLLSTUFE"

                        Kommando = Kommando & " from Feldzuweisungen"
                        Kommando = Kommando & " " &
                            " where UPPER(Feldzuweisungen.zielTabelle)='ANSPRECHPARTNER'" & " and " &
                            "FELDZUWEISUNG<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' " &
                            "and invisible=0 order by feldname;"
                        FBFillDataset("Feldzuweisungen_Ansprechpartner", 171, "", Kommando, "", Nothing, Nothing)
                    End If

                    ' Set only after the tables for the active version branch have been filled.
                    firstRun = True
                End If


                UserID = CLng(R_User("s_order_userid"))
                IstUserID = 0

                ' A row in user_dublette for this shop user id yields an id greater than 0. The
                ' user is then treated as a duplicate without calling the creation routine.
                If DublettenCheckAktiv = True Then 'Dubletten von Adressen
                    Kommando = "Select id from user_dublette where SW_S_USER_ID=" & UserID.ToString
                    IstUserID = FBGetIDVALUE(Kommando, Nothing)
                End If

                If IstUserID > 0 Then
                    AdresseID = "DUBLETTE"
#Disable Warning IDE1005
                Else
                    'hier die Shopware Daten zur Adresse aus dem Bestellungen herholen und eintragen.
                    If SWVersionInteger < 5200 Then
                        ' DublettenCheckAktiv is passed through, so the creation routine itself
                        ' can also return "DUBLETTE", which is handled below like a hit from
                        ' user_dublette.
                        AdresseID = BPAdresse_Anlegen(CLng(R_User("s_order_userid")), DublettenCheckAktiv, "", 0)
                    Else
                        AdresseID = BPAdresse_Anlegen52(CLng(R_User("s_order_userid")), DublettenCheckAktiv, "", 0)
                    End If
#Enable Warning IDE1005
                End If

                ' A duplicate skips straight to NextAdresse, which also skips writing the scswflex
                ' link. The user therefore reappears in later runs until the duplicate is
                ' assigned.
                If AdresseID = "DUBLETTE" Then
                    Meldung = "Eine Adressdublette wurde gefunden - bitte Dubletten zuweisen."
                    Protokoll.WriteEntryProcedure(Meldung, 999)

                    BGWP.Art = mdlAllgemein.BGWProgressArt.FEHLER
                    BGWP.Meldung = Meldung
                    BGWorker.ReportProgress(0, BGWP)

                    Dubletten_SendMailPlaySoundAktion()
                    GoTo NextAdresse

                ElseIf AdresseID = "-1" OrElse AdresseID = "" Then
                    Meldung = "Ein Fehler ist aufgetreten beim Versuch die Adresse: " & vbNewLine &
                        R_User("s_order_userid").ToString & " zuzuweisen. " & vbNewLine & "Bitte prüfen Sie das Protokoll."
                    Protokoll.WriteEntryProcedure(Meldung, 999)

                    BGWP.Art = mdlAllgemein.BGWProgressArt.FEHLER
                    BGWP.Meldung = Meldung
                    BGWorker.ReportProgress(0, BGWP)
                    Exit For

                ElseIf AdresseID = "-2" Then

                    Meldung = "Zur UserID: " & R_User("s_order_userid").ToString & " wurde ein Ansprechpartner im büro+ gefunden - " &
                        "der hat aber eine andere Mailadresse --> Siehe Protokoll."

                    Protokoll.WriteEntryProcedure(Meldung, 999)

                    BGWP.Art = mdlAllgemein.BGWProgressArt.FEHLER
                    BGWP.Meldung = Meldung

                    BGWorker.ReportProgress(0, BGWP)

                    GoTo NextAdresse

                Else

                    ' Building the message reads the row again. If that read fails, the message is
                    ' written without the user id.
                    Try
                        Meldung = "Adresse: " & AdresseID & " (UserID:" & R_User("s_order_userid").ToString & ") wurde angelegt / angepasst."
                    Catch ex As Exception
                        Meldung = "Adresse: " & AdresseID & " wurde angelegt / angepasst."
                    End Try

                    BGWP.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                    BGWP.DGVStatusmeldung = Meldung
                    BGWorker.ReportProgress(0, BGWP)

                End If

                ' In order mode, the lookup matches both the user and the specific order. In
                ' all-users mode, it matches any s_order link row for that user.
                If AdrSyncAll = False Then
                    Kommando = "Select ID from scswflex where swtable='s_order' and swreffieldname='userid'" &
                       " and swrefid=" & R_User("s_order_userid").ToString & " and swid=" &
                        R_User("s_order_id").ToString & ";"
                Else
                    Kommando = "Select ID from scswflex where swtable='s_order' and swreffieldname='userid'" &
                       " and swrefid=" & R_User("s_order_userid").ToString & ";"
                End If
                DGBuchID = MySQLGetIDVALUE(Kommando)

                If AdrSyncAll = False Then
                    ' The new link row stores the address number in screference. INSERT IGNORE
                    ' lets MySQL skip the insert instead of failing if the row collides with a
                    ' unique key.
                    If DGBuchID = 0 Then 'weil vorher diese Buchung verbunden war mit ner Falschen ID, nu eintragen
                        Kommando = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                        Kommando = Kommando & " ("
                        Kommando = Kommando & "'s_order',"
                        Kommando = Kommando & "'" & R_User("s_order_id").ToString & "',"
                        Kommando = Kommando & "'userid',"
                        Kommando = Kommando & "'" & R_User("s_order_userid").ToString & "',"
                        Kommando = Kommando & "'" & AdresseID & "');"
                    Else
                        Kommando = "Update scswflex set swreffieldname='userid' where id=" & DGBuchID.ToString & ";"
                    End If
                    Protokoll.WriteEntryProcedure("AdrSyncAll: " & Kommando, 10)

                Else
                    If DGBuchID = 0 Then 'weil vorher diese Buchung verbunden war mit ner Falschen ID, nu eintragen
                        Kommando = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                        Kommando = Kommando & " ("
                        Kommando = Kommando & "'s_order',"
                        ' All-users mode has no order id, so swid is written as 0.
                        Kommando = Kommando & "0,"
                        Kommando = Kommando & "'userid',"
                        Kommando = Kommando & "'" & R_User("s_order_userid").ToString & "',"
                        Kommando = Kommando & "'" & AdresseID & "');"
                    Else
                        Kommando = "Update scswflex set swreffieldname='userid' where id=" & DGBuchID.ToString & ";"
                    End If
                    Protokoll.WriteEntryProcedure("Sync mit Bestellungen: " & Kommando, 10)
                End If

                ' The statement runs for every address result that reaches this point, whether it
                ' is new or updated.
                MySQLExecuteSQLNonQuery(Kommando, False)

                'prüfen, ob neue Adresse gezogen wurde und dann Buchungskonto automatisch anlegen.
                If Val(AdresseID) > 0 Then 'wenn val(0=fehler oder darunter) --> nicht =kein Int
                    Dim Zahlenwert As String
                    Zahlenwert = ""

                    ' Positions the BPAdressen cursor on the address with this number through the
                    ' "Nr" index. If GotoKey finds nothing, no booking account is created.
                    BPAdressen.First()
                    BPAdressen.Indices("Nr").Select()
                    BPAdressen.SetKey()
                    CType(BPAdressen_AdrNr, IAutoField5).AsString = AdresseID

                    If BPAdressen.GotoKey Then
                        ' The default setting uses the address number directly. Any other setting
                        ' is treated as an LL expression.
                        If (BKToNrFeldzuweisung.ToUpper.Trim = "ADRESSEN.ADRNR") Then
                            Zahlenwert = AdresseID
                        Else
                            'fi aufbauen, Variablen laden, und BKTonNr-Feld ausrechen:

                            Dim feldhash As HashSet(Of String) = New HashSet(Of String)(BkToNrDataMatrix.Split(","))
                            'die Liste der Felder aufbauen, die für die Labelladung benötigt werden
                            Call mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, feldhash, False, False)

                            Try
                                ' A null result becomes an empty string. If evaluation throws, the
                                ' error is logged and the address number is used instead.
                                Zahlenwert = StringNOTDBNull(LL.EvaluateExpression(BKToNrFeldzuweisung, True), "")
                            Catch ex As Exception
                                Protokoll.WriteErrorEntry("Es gab einen Fehler die Fibu Buchungskontonummer zu ermitteln:" & ex.Message)
                                Zahlenwert = AdresseID
                            End Try

                        End If

                        ' The search term of the address is passed as the name for the booking
                        ' account.
                        NameReChange = StringNOTDBNull(BPAdressen_Suchbeg.Text, "")
                        Dim AnsRENa2 As String
                        Dim AnsRENa3 As String

                        AnsRENa2 = ""
                        AnsRENa3 = ""

                        ' ReAnsNr defaults to 0 when it is null. It is used with the address
                        ' number to look up the billing address and read Na2 and Na3. Any failure
                        ' is swallowed, and both values stay empty.
                        Try
                            AnsNr = IntegerNotDBNull(BPAdressen.Fields("ReAnsNr").Value, 0)

                            BPAnschriften.Indices("AdrNrAnsNr").Select()
                            BPAnschriften.SetKey()
                            CType(BPAnschriften_AdrNr, IAutoField5).AsString = AdresseID
                            CType(BPAnschriften_AnsNr, IAutoField5).AsInteger = AnsNr

                            If BPAnschriften.GotoKey Then
                                AnsRENa2 = StringNOTDBNull(BPAnschriften.Fields("Na2").Text, "")
                                AnsRENa3 = StringNOTDBNull(BPAnschriften.Fields("Na3").Text, "")
                                Protokoll.WriteEntry("Buchungskonto anlegen: gefundene ReNa2 + 3: " & AnsRENa2 & " " &
                                                     AnsRENa3, 999)
                            End If
                        Catch ex As Exception

                        End Try

                        'jetzt: Buchungskonto anlegen: Für LiFirma, ReFirma
                        NeueBKtoNr = BPBuchungskonto_Anlegen(AdresseID, NameReChange, AnsRENa2, AnsRENa3, Zahlenwert)

                        ' "FEHLER" is the only result that stops BKtoNr from being written. Errors
                        ' in Edit or Post are logged, so the next user is still processed.
                        If NeueBKtoNr <> "FEHLER" Then
                            ' The address is put into edit mode only to write the new account
                            ' number into BKtoNr and post it.
                            Try
                                BPAdressen.Edit()
                                BPAdressen.Fields("BKtoNr").Text = NeueBKtoNr
                                BPAdressen.Post()
                            Catch ex As Exception
                                Protokoll.WriteErrorEntry("Buchungskonto " & NeueBKtoNr & " konnte nicht bei Adresse " & AdresseID &
                                                          " eingetragen werden: " & ex.Message)
                                ' Cancel is attempted after a failed Edit or Post so the shared
                                ' cursor is not left in edit state for the next user. A failure of
                                ' Cancel itself is ignored.
                                Try
                                    BPAdressen.Cancel()
                                Catch
                                End Try
                            End Try
                        End If
                    End If
                End If

' Reached both by normal flow and by the GoTo skips for a missing user, a duplicate and the "-2"
' result.
NextAdresse:
                ' Checking cancellation after every user means a cancel takes effect between
                ' users, never in the middle of creating one.
                If CBool(BGWorker.CancellationPending) = True Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' The counter also advances for skipped users, so it reaches Gesamtanzahl unless
                ' the loop ended with Exit For or was cancelled.
                Counter = Counter + 1

                BGWP.Art = mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
                BGWP.Counter = Counter
                BGWP.Rekordanzahl = Gesamtanzahl
                BGWP.Labeltext = "Adressen:"
                BGWorker.ReportProgress(0, BGWP)
            Next
        End If
        ' Set on every path except the two cancellation exits, including the read-error and
        ' empty-result paths.
        e.Result = 100


    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this event on the thread that started it, so form controls can be
    ''' updated here directly.
    ''' </summary>
    Private Sub BGWDown_Adresse_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWDown_Adresse.ProgressChanged

        Dim BGWP As New mdlAllgemein.BGWProgress

        ' The freshly created object is replaced at once by the one DoWork passed as UserState.
        ' Because DoWork reuses a single BGWProgress instance, that object may already be changed
        ' by the time this runs.
        BGWP = CType(e.UserState, mdlAllgemein.BGWProgress)

        Select Case BGWP.Art
            Case mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
                ' The label is made visible on the first progress report, and Refresh forces an
                ' immediate repaint.
                If lblSyncStatusBestellungen.Visible = False Then
                    lblSyncStatusBestellungen.Visible = True
                    Me.Refresh()
                End If

                If BGWP.Rekordanzahl > 0 Then
                    ' Clamping keeps Value within Maximum, because ProgressBar throws if Value
                    ' exceeds Maximum. For example, Counter 12 with Rekordanzahl 10 displays
                    ' 10/10.
                    If BGWP.Counter > BGWP.Rekordanzahl Then
                        BGWP.Counter = BGWP.Rekordanzahl
                    End If
                    If BGWP.Labeltext <> "" Then
                        lblSyncStatusBestellungen.Text = BGWP.Labeltext & " " & BGWP.Counter & "/" & BGWP.Rekordanzahl
                    Else
                        lblSyncStatusBestellungen.Text = BGWP.Counter & "/" & BGWP.Rekordanzahl
                    End If
                    ' Maximum is set before Value so the new value always fits the range.
                    PBarBestellungen.Maximum = CInt(BGWP.Rekordanzahl)
                    PBarBestellungen.Value = CInt(BGWP.Counter)
                Else
                    lblSyncStatusBestellungen.Text = BGWP.Labeltext
                    PBarBestellungen.Maximum = 1
                    PBarBestellungen.Value = 1
                End If
            Case mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                ' Status messages go into the order status grid in the neutral colour and are also
                ' logged.
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, BGWP.DGVStatusmeldung, Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(BGWP.DGVStatusmeldung, 999)
            Case mdlAllgemein.BGWProgressArt.FEHLER
                ' Error messages are shown in red in the same grid and logged as errors with the
                ' worker name as a prefix.
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, BGWP.Meldung, Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWDown_Adresse:" & BGWP.Meldung)
        End Select

    End Sub


End Class
