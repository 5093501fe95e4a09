''' <summary>
''' Holds the program-wide constants and shared state that the other code reads and writes: version
''' numbers, integer codes that select Firebird (FB) and MySQL data adapters, relative media folder
''' paths on the shop side, and licence data. It also keeps status flags for the sync runs and
''' background workers, lookup hashtables, per-table field-name sets, and references to shared
''' forms. Because this is a VB Module, every member is Shared and can be reached unqualified from
''' anywhere in the project. Each mutable field is therefore one instance shared by all forms and
''' background workers, and nothing here adds locking around them. The Const values are compiled
''' into every place that uses them, so changing one takes effect only after the project is rebuilt.
''' </summary>
Module mdlGlobal
    ''' <summary>
    ''' The long number carries the short one as its leading digits: 5027001 integer-divided by 1000
    ''' gives 5027, the value of the constant below.
    ''' </summary>
    Public Const InterneProgrammVersionNummerLang As Integer = 5027001 'Lange interne Versionsnummer
    Public Const InterneProgrammVersionNummerKurz As Integer = 5027 'Kurze interne Versionsnummer
    ''' <summary>
    ''' This is kept as a String in day.month.year form rather than as a Date, so any comparison
    ''' must parse it with a day-first format. The # literal further down is always read month-first
    ''' by VB, whatever the locale.
    ''' </summary>
    Public Const MindestDatum As String = "23.10.2026"
    Public Const SWMasterVersion As Integer = 4

    ''' <summary>
    ''' Each instance pairs one BP table and field with one SW table and field. The check value is
    ''' kept as text, and nothing here parses it.
    ''' </summary>
    Public Structure BP_SW_Tabellenvergleich_sync_struct
        Public BPTabellenname As String
        Public SWTabellenname As String
        Public BPFeldname As String
        Public SWFeldname As String
        Public Prüfdatum_String As String
    End Structure

    ''' <summary>
    ''' Unlike the version constants above, this is a variable, so it can be changed at run time.
    ''' </summary>
    Public DBVersion As Integer = 26

    ''' <summary>
    ''' This is False until other code assigns it, so anything that reads it earlier sees the
    ''' program as unlicensed.
    ''' </summary>
    Public Lizenz As Boolean = False

    ''' <summary>
    ''' This is Nothing until assigned. VB's = operator treats Nothing and an empty string as equal,
    ''' but calling methods such as Length on it would throw.
    ''' </summary>
    Public ProgrammStartParameter As String

    Public Const ProgrammPräfix As String = "SCSW:" 'IMMER mit Doppelpunkt, da sonst die Parameterprüfung umgangen wird.

    Public Const Lizenzschlüssel_Individuell As String = "" 'Kann verwendet werden für Testlizenzen.

    ' Für die Verzeichnisse beim Ziel(Shopware) einfach nur den Pfad ab dem Basisshopwareverzeichnis auf dem Ziel. Also z. B. "media/image"

    Public Const SWMediaCatFolder As String = "media/image" ' Kategorienmedien 
    ''' <summary>
    ''' Every media path is relative to the shop base directory and uses forward slashes, as the
    ''' note above asks. Category, image and manufacturer media all hold the same path here, so
    ''' their files end up in one target folder.
    ''' </summary>
    Public Const SWMediaImageFolder As String = "media/image" ' Shopimagemedien 
    Public Const SWMediaPDFFolder As String = "media/pdf" ' PDF-Medien 
    ''' <summary>
    ''' This holds the same relative path as the category and image folders.
    ''' </summary>
    Public Const SWMediaHstFolder As String = "media/image"

    'Das folgende Tempverzeichnis wird für Artikelbilder und für Dokumente als temp_Verzeichnis benötigt
    Public TempOrdner_Artikel As String

    'FB-Datenadapter
    Public Const FBDataAdapter_BPParameter As Integer = 10
    ''' <summary>
    ''' The FB adapter codes are plain integers used only as selectors, grouped into bands (10, 20s,
    ''' 30s, 90s, 100s…); the highest FB code is 282.
    ''' </summary>
    Public Const FBDataAdapter_FELDZUWEISUNGEN_Einzel As Integer = 21

    ''' <summary>
    ''' These sync adapter codes run consecutively from 30 to 35.
    ''' </summary>
    Public Const FBDataadapter_sync_n_ArtikelKategorien As Integer = 30
    Public Const FBDataadapter_sync_n_Artikel As Integer = 31
    Public Const FBDataAdapter_Sync_N_Hersteller As Integer = 32
    Public Const FBDataAdapter_Sync_N_IndivPreise As Integer = 33
    Public Const FBDataAdapter_Sync_s_IndivPreise As Integer = 34
    Public Const FBDataAdapter_SYNC_S_ARTICLES As Integer = 35

    ''' <summary>
    ''' The field-assignment codes from 90 to 100 sit in a band of their own, with the combined set
    ''' at 100.
    ''' </summary>
    Public Const FBDataAdapter_FELDZUWEISUNGEN_Articles As Integer = 90
    Public Const FBDataAdapter_FELDZUWEISUNGEN_SArticlesSUPPLIER As Integer = 91
    Public Const FBDataAdapter_FELDZUWEISUNGEN_sarticlesprices As Integer = 92
    Public Const FBDataAdapter_FELDZUWEISUNGEN_ArticlesSubshop As Integer = 93
    Public Const FBDataAdapter_FELDZUWEISUNGEN_scategories As Integer = 94
    Public Const FBDataAdapter_SYNC_S_ARTIKEL As Integer = 95
    Public Const FBDataAdapter_FELDZUWEISUNGEN_ScategoriesSubshop As Integer = 96
    Public Const FBDataAdapter_FELDZUWEISUNGEN_Gesamt As Integer = 100

    Public Const FBDataAdapter_FELDZUWEISUNGEN_USer As Integer = 110
    Public Const FBDataAdapter_FELDZUWEISUNGEN_USerAddresses As Integer = 111
    Public Const FBDataAdapter_FELDZUWEISUNGEN As Integer = 120
    Public Const FBDataADapter_Feldzuweisungen_Adresse As Integer = 130
    Public Const FBDataADapter_Feldzuweisungen_Anschrift_RE As Integer = 140
    Public Const FBDataADapter_Feldzuweisungen_Anschrift_LI As Integer = 150
    Public Const FBDataADapter_Feldzuweisungen_Anschrift As Integer = 151
    Public Const FBDataADapter_Feldzuweisungen_Ansprechpartner_RE As Integer = 160
    Public Const FBDataADapter_Feldzuweisungen_Ansprechpartner_LI As Integer = 170
    Public Const FBDataADapter_Feldzuweisungen_Ansprechpartner As Integer = 171
    Public Const FBDataADapter_Feldzuweisungen_VORGANG As Integer = 180
    Public Const FBDataADapter_Feldzuweisungen_VORGANGPOSITION As Integer = 190
    Public Const FBDataADapter_Feldzuweisungen_Trans As Integer = 190

    'Kunden
    Public Const FBDataAdapter_USER_DUBLETTE As Integer = 200

    'Artikel verwalten
    'Tabelle Kategorien
    Public Const fbdataadapter_syncscategories As Integer = 210
    Public Const fbdataadapter_syncnartikelkategorien As Integer = 220
    'Sonstige Tabellen
    Public Const FBDataAdapter_ShowTables As Integer = 230
    Public Const FBDataAdapter_Preisgruppe As Integer = 240
    'Bestellverwaltung
    Public Const FBDataAdapter_AblaufBestellstatus As Integer = 260
    'Synchronisation Kategorien
    Public Const FBDataAdatper_FeldzuweisungIdent As Integer = 270
    ''' <summary>
    ''' The codes 280–282 continue one step apart after 270, rather than in steps of ten.
    ''' </summary>
    Public Const FBDataAdapter_UsedIdentifiers As Integer = 280
    Public Const FBDataAdapter_BPFelder As Integer = 281
    Public Const FBDataAdapter_MEDIAQueueanzeige As Integer = 282

    'MySQL-Datenadapter
    'Kunden
    Public Const MySQLDataAdapter_AlleFelder As Integer = 300
    Public Const mysqlDataAdapter_scoretax As Integer = 310
    Public Const mysqlDataAdapter_scorepricegroup As Integer = 320
    Public Const mysqlDataAdapter_scoreshops As Integer = 330
    Public Const mysqlDataAdapter_scoreunits As Integer = 340
    Public Const MysqldataAdapter_Relationen As Integer = 350
    Public Const mysqldataAdapter_scorecustomergroups As Integer = 360

    'Artikel
    'Tabelle Kategorien
    Public Const mysqldataadapter_scategories As Integer = 370
    Public Const MysqlDataadapter_SCOREMULTILANGUAGE As Integer = 380
    Public Const MysqlDataAdapter_ShowTables As Integer = 390
    'Tabellen sarticlesrelatedarticles, similar, img
    Public Const MYSQLDataAdapter_Zubehoer As Integer = 400
    Public Const MysqlDataadapter_SMEDIA As Integer = 410
    Public Const MYSQLDataAdapter_Similar As Integer = 420
    Public Const MySQLDataAdapter_Dubletten As Integer = 430
    Public Const MysqldataAdapter_VARIANTEN As Integer = 440
    Public Const MysqldataAdapter_sarticles As Integer = 450
    ''' <summary>
    ''' The 451 and 461 codes sit one above their base tables' 450 and 460, next to the codes they
    ''' belong with.
    ''' </summary>
    Public Const MysqlDataAdapter_SARTICLESFAIL As Integer = 451
    Public Const MysqldataAdapter_sarticlesdetails As Integer = 460
    Public Const MysqldataAdapter_sarticlesattributes As Integer = 461
    'Bestellungen
    Public Const mysqldataadapter_scorestates As Integer = 470
    Public Const mysqlDataAdapter_KORREKTUR As Integer = 480
    'Statistikdaten
    Public Const MysqlDataAdapter_Statistik As Integer = 490
    Public Const MysqlDataAdapter_Translation As Integer = 500

    'Update der Media-Dateien
    Public Const MysqlDataadapter_S_MEDIA_ALBUM_SETTING As Integer = 510
    Public Const MysqlDataadapter_S_MEDIA As Integer = 520

    Public Const MysqlDataadapter_scorecountries As Integer = 530

    Public Const mysqlDataAdapter_spremiumdispatch As Integer = 540

    ''' <summary>
    ''' The codes 541–545 fill the gap between 540 and 550 in single steps.
    ''' </summary>
    Public Const mysqldataAdapter_scorepaymentmeans As Integer = 541

    Public Const mysqldataadatper_sarticlesimg As Integer = 542

    Public Const MySQLDataAdapter_sattributeconfiguration As Integer = 543

    Public Const MysqlDataadapter_SMEDIAREST As Integer = 544

    Public Const MySQLDataAdapter_scoreauth As Integer = 545

    Public Const MysqlDataAdapter_SWNeubestellung As Integer = 550
    Public Const MysqlDataAdapter_SWNeubestellungpos As Integer = 560
    Public Const MysqlDataAdapter_SWSONDERARTNR As Integer = 570
    Public Const MysqlDataAdapter_suser As Integer = 580
    Public Const MysqlDataAdapter_swuser_limited As Integer = 590
    Public Const MysqlDataAdapter_sworder_limited As Integer = 600
    Public Const MysqlDataAdapter_sorder As Integer = 610
    Public Const MysqlDataAdapter_sorderdetails As Integer = 620
    Public Const MysqlDataAdapter_sorderdetails_limited As Integer = 630

    Public Const MysqlDataAdapter_Versandstatus As Integer = 640
    Public Const MysqlDataAdapter_Bezahlstatus As Integer = 650
    Public Const MysqlDataAdapter_Shopartikel As Integer = 660
    Public Const mysqladapter_suserdebit As Integer = 661
    Public Const mysqldataadapter_gebucht As Integer = 662
    Public Const MySQLDataAdapter_SCSWFlex As Integer = 663

    Public Const Mysqldataadapter_ARTNRLTZAEND As Integer = 664
    Public Const MysqlDataAdapter_sorderstatus As Integer = 665
    Public Const MysqlDataAdapter_sorderhistory As Integer = 666

    ''' <summary>
    ''' At 667, this is the highest adapter code in the module.
    ''' </summary>
    Public Const MySQLDataAdapter_s_user_pricegroups As Integer = 667

    ' Allgemeine Einstellungen

    Public AutomaticShutDownCounter As Integer = 0
    Public AutoCloseMessageBoxTime As Integer = 0 'wird gesetzt, wenn eine Messagebox geöffnet wird 
    ''' <summary>
    ''' This flag is shared between the background workers and the UI thread, and it starts False.
    ''' </summary>
    Public BGWMessagebox_Is_Visible As Boolean = False

    ''' <summary>
    ''' The Date fields default to Date.MinValue and the Booleans to False until the structure is
    ''' filled in.
    ''' </summary>
    Public Structure SCSWFlexLizenzInformation
        Public KDNr As String
        Public KDName As String
        Public KDOrt As String
        Public KDPLZ As String
        Public ProgrammName As String
        Public LizenzEndeDatum As Date
        Public IST_DEMOVERSION As Boolean
        Public ModulKundenspezifischePreise As Boolean
        Public ModulKundenspezifischePreiseEndeDatum As Date
        Public ModulCustomProducts As Boolean
        Public ModulCustomProductsEndeDatum As Date
        Public ModulGeschwindigkeit As Boolean
        Public ModulGeschwindigkeitEndeDatum As Date
    End Structure

    ''' <summary>
    ''' SCSWFlexLizenz is a Structure, so copying it into a local variable makes a separate copy.
    ''' Changes to that copy leave the module field untouched; only direct assignments such as
    ''' SCSWFlexLizenz.KDNr = … change the shared value.
    ''' </summary>
    Public SCSWFlexLizenz As SCSWFlexLizenzInformation
    ''' <summary>
    ''' Both intervals default to 0 until they are assigned.
    ''' </summary>
    Public IntervallBestellungAbgleich As Integer
    Public IntervallArtikelAbgleich As Integer

    ''' <summary>
    ''' Being a Structure, a LiveShoppingParameter is copied field by field when it is assigned or
    ''' passed ByVal. The date range uses DateTime, while the times of day are kept as separate
    ''' strings.
    ''' </summary>
    Public Structure LiveShoppingParameter
        Public SWArticleID As Long
        Public SWArticleDetailID As Long
        Public BPArtNr As String
        Public Groupkey As String
        Public CustomerGroupID As Long
        Public Sonderpreis As Double
        Public Standardpreis As Double
        Public Mindestpreis As Double
        Public sDateVon As DateTime
        Public sdatebis As DateTime
        Public Lagerbestand As Double
        Public ArtikelLiveMenge As Integer
        Public Uhrzeit_von As String
        Public Uhrzeit_bis As String
        Public ARTIKEL_LIVE_FRONTPAGEDISPLAY As Integer
        Public ARTIKEL_LIVE_CATEGORIESDISPLAY As Integer
        Public SWSubshopID As Integer
    End Structure
    ''' <summary>
    ''' Hashtable keys and values are Object, so readers must cast them. A key stored as Integer 5
    ''' does not match a lookup with Long 5, because the boxed values are not Equal.
    ''' </summary>
    Public HashSWCustomerGroupID As New Hashtable
    Public HashSWFilterID As New Hashtable 'Filtername zu ID in MySQL Layer
    Public HashSWFilterOptionID As New Hashtable
    Public HashSWFilterValueID As New Hashtable
    Public HashSWCustomergroup_VKPreisgruppe As New Hashtable
    ''' <summary>
    ''' A List allows duplicates and Contains searches it linearly, so adding the same number twice
    ''' keeps both entries.
    ''' </summary>
    Public Manuell_ausgebuchte_Vorgänge_Liste As New List(Of Long)

    ''' <summary>
    ''' VB always reads # date literals month-first, regardless of the system culture.
    ''' </summary>
    Public Const SCSWABLAUFDATUM As Date = #10/31/2028# 'Letztes Datum, an dem man die lange Programmversion programmieren kann. Danach entspricht die lange Version der kurzen Version.



    'Formulare
    'Im Formfeld muss der Formularname stehen (Formularname.rtf), den es
    'zu drucken gilt. Die Datei muss im Standardverzeichnis liegen:
    ', Platzhalter für Adresse kommen mit dem Präfix $ BPCRMADR: dazu!
    Public Assistentformular As String = ""

    ''' <summary>
    ''' This is Nothing until a connection is assigned. The one FbConnection object is shared by
    ''' whatever code uses this field.
    ''' </summary>
    Public FBDataBaseConnection_for_Reorg As FirebirdSql.Data.FirebirdClient.FbConnection = Nothing   'Komponente verwalten von Reorg Bestellabgleich

    'Status, Standardwert auf Initial Aus setzen
    Public Status_Artikelabgleich As Abgleich_Status = Abgleich_Status.AUS
    ''' <summary>
    ''' Both sync runs start in the AUS state.
    ''' </summary>
    Public Status_BestellungAbgleich As Abgleich_Status = Abgleich_Status.AUS


    ''' <summary>
    ''' HashSet(Of String) with the default comparer is case-sensitive, so "ID" and "id" count as
    ''' different field names. These sets start empty until they are filled.
    ''' </summary>
    Public S_user_FeldnamenListe As New HashSet(Of String)
    Public s_user_attributes_FeldnamenListe As New HashSet(Of String)
    Public S_user_debit_FeldnamenListe As New HashSet(Of String)
    Public s_user_billingaddress_FeldnamenListe As New HashSet(Of String)
    Public s_user_billingaddress_attributes_FeldnamenListe As New HashSet(Of String)
    Public s_user_shippingaddress_Feldnamenliste As New HashSet(Of String)
    Public s_user_shippingaddress_attributes_Feldnamenliste As New HashSet(Of String)

    Public s_core_countries_Feldnamenliste As New HashSet(Of String)
    Public s_core_payment_data_Feldnamenliste As New HashSet(Of String)
    Public s_user_addresses_Feldnamenliste As New HashSet(Of String)
    Public s_user_addresses_attributes_Feldnamenliste As New HashSet(Of String)


    Public s_articles_translations_Feldnamenliste As New HashSet(Of String)


    ''' <summary>
    ''' Diese Feldnamenlisten werden benötigt, um zu prüfen, ob etwas in einer Tabelle nach einem Update ist, was es nicht war.
    ''' </summary>
    Public S_order_FeldnamenListe As New HashSet(Of String)
    Public S_order_Details_FeldnamenListe As New HashSet(Of String)
    Public S_order_attributes_FeldnamenListe As New HashSet(Of String)
    Public S_order_billingaddress_FeldnamenListe As New HashSet(Of String)
    Public s_order_billingaddress_attributes_feldnamenliste As New HashSet(Of String)
    Public s_order_shippingaddress_feldnamenliste As New HashSet(Of String)
    Public s_order_shippingaddress_attributes_feldnamenliste As New HashSet(Of String)
    Public S_order_Details_attributes_FeldnamenListe As New HashSet(Of String)
    Public s_payment_paypal_plus_payment_instruction_Feldnamenliste As New HashSet(Of String)
    Public s_plugin_paypal_installments_financing_Feldnamenliste As New HashSet(Of String)
    Public s_plugin_custom_products_configuration_hash_Feldnamenliste As New HashSet(Of String)
    ''' <summary>
    ''' Each exists flag starts False and goes with a field-name set above that starts empty. A set
    ''' stays empty unless other code fills it.
    ''' </summary>
    Public s_payment_paypal_plus_payment_instruction_exists As Boolean = False
    Public s_plugin_paypal_installments_financing_exists As Boolean = False

    ''' <summary>
    ''' The same pairing of exists flag and field-name set applies to these two tables.
    ''' </summary>
    Public swag_payment_paypal_unified_payment_instruction_exists As Boolean = False
    Public swag_payment_paypal_unified_financing_information_exists As Boolean = False
    Public swag_payment_paypal_unified_payment_instruction_Feldnamenliste As New HashSet(Of String)
    Public swag_payment_paypal_unified_financing_information_Feldnamenliste As New HashSet(Of String)

    ''' <summary>
    ''' This starts False until other code sets it.
    ''' </summary>
    Public SW5_RegulationPrice_Vorhanden As Boolean = False


    ''' <summary>
    ''' Like the other hashtables, this one holds untyped keys and values, so callers must cast what
    ''' they read.
    ''' </summary>
    Public FeldzuweisungenHash As New Hashtable
    Public DGVStatusDataset As New DataSet 'Ist für die Bezeichner Eintragung im Benutzerinterface in Klasse Infobar


    'für Intervall in DBSync
    Public Abbruch_Angefordert_Counter As Integer = 0
    Public DBSync_gestartet As Boolean = False

    Public HashKategorieID As New Hashtable 'Kategoriebezeichnung Shopware zu Kategorien_Seriennummer 


    ''' <summary>
    ''' Every background worker has its own status field, and each one starts at AUS. The upload
    ''' workers are in the first two groups and the download workers in the last group.
    ''' </summary>
    Public BGWUP_Artikel_Status As BGW_Status = BGW_Status.AUS
    Public BGWUP_ArtikelKategorien_Status As BGW_Status = BGW_Status.AUS
    Public BGWUP_IndivPreise_Status As BGW_Status = BGW_Status.AUS
    Public BGWReorg_Status As BGW_Status = BGW_Status.AUS
    Public BGWUP_LagerundUmsatz_Status As BGW_Status = BGW_Status.AUS

    Public BGWUP_Adresse_Status As BGW_Status = BGW_Status.AUS
    Public BGWUP_Thumbnail_Status As BGW_Status = BGW_Status.AUS
    Public BGWUP_Mediafolder_Status As BGW_Status = BGW_Status.AUS

    Public BGWDown_Adresse_Status As BGW_Status = BGW_Status.AUS
    Public BGWDown_Order_Status As BGW_Status = BGW_Status.AUS
    Public BGWDown_Versandstatus_Status As BGW_Status = BGW_Status.AUS
    Public BGWDown_Bestellungstatus_Status As BGW_Status = BGW_Status.AUS
    Public BGWDown_Bezahlstatus_Status As BGW_Status = BGW_Status.AUS

    ''' <summary>
    ''' This is Nothing until a form is assigned to it.
    ''' </summary>
    Public frmWinscpftp As System.Windows.Forms.Form

    Public BPParameter_ID As Long 'Verwaltet den BPParameter Datensatz
    Public BPParameter2_ID As Long 'Verwaltet den BPParameter Datensatz

    ''' <summary>
    ''' It starts at -1 rather than Long's default of 0.
    ''' </summary>
    Public s_categories_root_id As Long = -1 'WurzelID
    ''' <summary>
    ''' It starts empty and, like the other hashtables, holds untyped keys and values.
    ''' </summary>
    Public s_categories_id_description_hash As New Hashtable

    ''' <summary>
    ''' This is Nothing until a form is assigned to it.
    ''' </summary>
    Public MediaQueueFormular As System.Windows.Forms.Form

#Region "Allgemeine Module für alle Anwendungen"
    ''' <summary>
    ''' Because it is typed as Object, member calls on it are bound late and resolved at run time. A
    ''' misspelled member therefore fails only when the call runs.
    ''' </summary>
    Public AnzeigeFormular As Object    ' Formular für Messagebox-Eintragungen.
    Public Einstform As Form
    ''' <summary>
    ''' The field only holds a reference and is Nothing until an instance is assigned.
    ''' </summary>
    Public frmFeldlupe As FrmFeldlupe

    ''' <summary>
    ''' This reference is also Nothing until an instance is assigned.
    ''' </summary>
    Public frmPasswordInputBox As FrmPasswordInputBox 'Wird verwendet, um Passworteingabe zu verlangen

#End Region

End Module
