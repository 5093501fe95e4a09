' Finds the articles whose stock may have changed since the last successful run and sends their
' stock levels to the web shop in batches, running on a BackgroundWorker thread. The handler reads
' three stored last-success times and widens each one by an overlap. It then gathers article
' numbers from four sources in turn: stock movements, articles with a recent last-sale date,
' changed documents with their positions, and changed archived documents with their positions. All
' four feed one shared, deduplicated list. Each source is read either record by record or, when
' the licence flag ModulGeschwindigkeit is set, in chunks of field values. Progress and status
' texts reach the UI through ReportProgress using one reused BGWProgress object, and the new
' timestamps are stored only when the handler reaches its end without returning early.
Imports System.Management
Imports System.ComponentModel
Imports combit.ListLabel19
Imports MySql.Data.MySqlClient
Imports BpNT
Imports FirebirdSql.Data.FirebirdClient
Imports BpNT.BpConsts_Artikel
Imports BpNT.BpConsts_Vorgang
Imports ChilkatDotNet47
Imports PureComponents.EntrySet
Imports System.Security.Cryptography
Imports System.Web
Imports System.CodeDom
Imports SautinSoft
Imports System.Text.Encoding

Imports ObveZo.Globals


Partial Public Class FrmAbgleich
	Inherits System.Windows.Forms.Form


#Region "Lager und Umsatz abgleichen"

	''' <summary>
	''' Runs on the worker thread, so all UI output goes through BW.ReportProgress. When
	''' cancellation is requested inside any loop, it sets e.Cancel and returns at once. That skips
	''' the timestamp update at the end, so the next run scans the same window again.
	''' </summary>
	Private Sub BGWUP_LagerUndUmsatz_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWUP_LagerUndUmsatz.DoWork
		Dim BW As BackgroundWorker = CType(sender, BackgroundWorker)

		Dim iRecCount, I As Integer
		' Fallback base date: a per-source timestamp that was never stored comes back as
		' 01.01.1900, and that source's window then starts 20 days before this general sync date.
		Dim LtzErfolg As DateTime = FBGetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, "APPPARAMETER")
		Dim D As New BGWProgress
		Dim StrArtikelnummer As String
		Dim ArtikelnummerList As New List(Of String)
		Dim SyncTimeArtikelLTZErfolg As DateTime
		Dim SyncTimeVorgangLTZErfolg As DateTime
		Dim SyncTimeArtikelLagerLTZErfolg As DateTime
		' Captured before any reading starts and written back as the new last-success time at the
		' end, so changes made while this run is working fall into the next run's window.
		Dim MyNow As DateTime = Now
		Dim StrVorgangsnummer As String

		Dim StrArtNr As String

		Dim ChunkCounter As Integer
		Dim ChunkStart As Integer = 0
		' Rows requested per chunk read in the fast path; 10000 still fits the Int16 type.
		Dim ChunkSize As Int16 = 10000

		' ChunkStart is passed to ReadFieldListValuesChunk and afterwards treated as the number of
		' rows that call returned; zero ends a read loop.
		Dim ChunkData As Object, ChunkFields As Array
		Dim FieldListHandle As Integer
		Dim Row As Object(), ChunkResult As Array


		Dim VorgangsnummerList As New List(Of String)


		SyncTimeArtikelLagerLTZErfolg = FBGetProgrammParameter("SYNCZEIT_ARTIKLAGER_LTZERFOLG", FBProgramParameterType.DATE, "APPPARAMETER")
		SyncTimeArtikelLTZErfolg = FBGetProgrammParameter("SYNCZEIT_ARTIKUMSATZ_LTZERFOLG", FBProgramParameterType.DATE, "APPPARAMETER")
		SyncTimeVorgangLTZErfolg = FBGetProgrammParameter("SYNCZEIT_ARTIKVORGANG_LTZERFOLG", FBProgramParameterType.DATE, "APPPARAMETER")

		' Each source reaches back a different overlap past its last success: 2 hours for stock, 2
		' days for sales, 10 minutes for documents. Example: stock last synced at 12:00 is
		' rechecked from 10:00, while a source never synced, with DBSYNCDATUM on the 21st, starts
		' on the 1st.
		If SyncTimeArtikelLagerLTZErfolg = CDate("01.01.1900") Then
			SyncTimeArtikelLagerLTZErfolg = DateAdd(DateInterval.Day, -20, LtzErfolg)
		Else
			SyncTimeArtikelLagerLTZErfolg = DateAdd(DateInterval.Hour, -2, SyncTimeArtikelLagerLTZErfolg)
		End If
		Protokoll.WriteEntry("Lager wird geprüft ab: " & SyncTimeArtikelLagerLTZErfolg.ToString, 999)

		If SyncTimeArtikelLTZErfolg = CDate("01.01.1900") Then
			SyncTimeArtikelLTZErfolg = DateAdd(DateInterval.Day, -20, LtzErfolg)
		Else
			SyncTimeArtikelLTZErfolg = DateAdd(DateInterval.Day, -2, SyncTimeArtikelLTZErfolg)
		End If
		Protokoll.WriteEntry("Umsatz wird geprüft ab: " & SyncTimeArtikelLTZErfolg.ToString, 999)

		If SyncTimeVorgangLTZErfolg = CDate("01.01.1900") Then
			SyncTimeVorgangLTZErfolg = DateAdd(DateInterval.Day, -20, LtzErfolg)
		Else
			SyncTimeVorgangLTZErfolg = DateAdd(DateInterval.Minute, -10, SyncTimeVorgangLTZErfolg)
		End If
		Protokoll.WriteEntry("Vorgänge werden geprüft ab: " & SyncTimeVorgangLTZErfolg.ToString, 999)

		ArtikelnummerList.Clear()

		'Lagerveränderungen an den WShop melden mit einer BpConst_Lager 
		D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
		D.Counter = 0
		D.Rekordanzahl = 1
		D.Labeltext = "Lager:"
		BW.ReportProgress(0, D)

		Meldung = "Lagerveränderung ab " & SyncTimeArtikelLagerLTZErfolg.ToString & " wird geprüft."
		D.Art = BGWProgressArt.DGVSTATUSMELDUNG
		D.DGVStatusmeldung = Meldung
		BW.ReportProgress(0, D)

		I = 0
		' Restricts the stock table to records whose LtzAend lies between the window start and
		' now; any existing range is cancelled first so the new one starts clean.
		With BPLager
			If .IsRanged() Then
				.CancelRange()
			End If
			.First()
			.Indices.Item("LtzAend").Select()
			.SetRangeStart()
			.Fields.Item("LtzAend").AsDateTime = SyncTimeArtikelLagerLTZErfolg
			.SetRangeEnd()
			.Fields.Item("LtzAend").AsDateTime = Now
			.ApplyRange()
			iRecCount = .RecordCount
		End With
		' Chooses the singular or plural text; when the count is zero, the text is replaced just
		' below.
		If iRecCount = 1 Then
			Meldung = iRecCount & " Lageränderung wird geprüft"
		Else
			Meldung = iRecCount & " Lageränderungen werden geprüft"
		End If

		If iRecCount = 0 Then
			Meldung = "Keine Lagerveränderung gefunden."
			Protokoll.WriteEntryProcedure(Meldung, 999)
			D.Art = BGWProgressArt.DGVSTATUSMELDUNG
			D.DGVStatusmeldung = Meldung
			BW.ReportProgress(0, D)
		Else
			Meldung = iRecCount & " Lagerbewegungen werden geprüft."
			Protokoll.WriteEntryProcedure("Lagerbewegung vergleichen: " & Meldung, 999)
			' Slow path walks the ranged records one by one; each non-empty article number is
			' added only once, so a product with many movements costs a single shop update.
			If Not SCSWFlexLizenz.ModulGeschwindigkeit Then
				I = 0
				Do Until BPLager.Eof
					' Trimmed before the duplicate check, so numbers differing only by surrounding
					' spaces are collected once.
					StrArtikelnummer = StringNOTDBNull(BPLager_ArtNr.Text).Trim
					If Not ArtikelnummerList.Contains(StrArtikelnummer) And StrArtikelnummer <> "" Then
						ArtikelnummerList.Add(StrArtikelnummer)
					End If

					I += 1
					If I Mod 100 = 0 Then
						D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
						D.Counter = I
						D.Rekordanzahl = iRecCount
						D.Labeltext = "Lager:"
						BW.ReportProgress(0, D)
					End If
					If BW.CancellationPending Then
						e.Cancel = True
						Exit Sub
					End If
					BPLager.Next()
				Loop
			Else
				' Fast path: both list entries are ArtNr, and only the first column of each row is
				' used.
				FieldListHandle = BPLager.AcquireFieldList("ArtNr:String" & ",ArtNr:String")

				ChunkStart = 0
				ChunkCounter = 0
				Dim LagerZeilen As Integer = 0

				' Loops until a read returns no rows. The progress counter adds the rows of
				' earlier chunks: in the second chunk (ChunkCounter 1), row 300 reports 10300.
				Do
					ChunkData = BPLager.ReadFieldListValuesChunk(FieldListHandle, ChunkSize, ChunkStart)
					If ChunkStart = 0 Then Exit Do
					ChunkFields = CType(ChunkData, Array)

					For I = 0 To ChunkStart - 1
						Row = ChunkFields.GetValue(I)
						StrArtNr = StringNOTDBNull(Row(0).ToString())
						If Not ArtikelnummerList.Contains(StrArtNr) And StrArtNr <> "" Then
							ArtikelnummerList.Add(StrArtNr)
						End If

						If I Mod 100 = 0 And I > 0 Then
							D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
							D.Counter = I + (ChunkCounter * ChunkSize)
							D.Rekordanzahl = iRecCount
							D.Labeltext = "Lager:"
							BW.ReportProgress(0, D)
						End If
					Next
					LagerZeilen += ChunkStart
					ChunkCounter += 1
					If BW.CancellationPending Then
						e.Cancel = True
						Exit Sub
					End If
				Loop
				I = LagerZeilen
			End If

			Meldung = I.ToString & " Lagerveränderungen gefunden."
			D.Art = BGWProgressArt.DGVSTATUSMELDUNG
			D.DGVStatusmeldung = Meldung
			BW.ReportProgress(0, D)

			Protokoll.WriteEntryProcedure(Meldung, 999)
		End If

		Meldung = "-------- Ende Lagerbewegungprüfung. --------"
		Protokoll.WriteEntry("Lagerbewegung vergleichen: " & Meldung, 999)

		'Artikel, deren Letzte Umsatz Dateum über den Letzten erfolg hinaus geht
		I = 0
		' Selects articles whose last-sale date lies from the window start up to one day past now;
		' KeyFieldCount 1 limits the range to the first key field of the LtzUmsatz index.
		With BPArtikel
			If .IsRanged() Then
				.CancelRange()
			End If
			.First()
			.Indices.Item("LtzUmsatz").Select()
			.SetKey()
			.KeyFieldCount = 1
			.SetRangeStart()
			.Fields.Item("LtzUmsDat").AsDateTime = SyncTimeArtikelLTZErfolg
			.SetRangeEnd()
			.Fields.Item("LtzUmsDat").AsDateTime = DateAdd(DateInterval.Day, 1, Now)
			.ApplyRange()
			iRecCount = .RecordCount
		End With
		If iRecCount = 0 Then
			Meldung = "Keine Artikelumsätze seit " & SyncTimeArtikelLTZErfolg.Day & "." & SyncTimeArtikelLTZErfolg.Month & "." & SyncTimeArtikelLTZErfolg.Year & " gefunden."

			D.Art = BGWProgressArt.DGVSTATUSMELDUNG
			D.DGVStatusmeldung = Meldung
			BW.ReportProgress(0, D)
		Else
			If iRecCount = 1 Then
				Meldung = "1 Artikel ab " & SyncTimeArtikelLTZErfolg & " wird bzgl. letztem Umsatz geprüft"
			Else
				Meldung = iRecCount.ToString & " Artikel ab " & SyncTimeArtikelLTZErfolg & " werden bzgl. letztem Umsatz geprüft"
			End If
			Protokoll.WriteEntryProcedure(Meldung, 999)
			D.Art = BGWProgressArt.DGVSTATUSMELDUNG
			D.DGVStatusmeldung = Meldung
			BW.ReportProgress(0, D)

			I = 0

			If Not SCSWFlexLizenz.ModulGeschwindigkeit Then
				With BPArtikel
					Do Until .Eof
						' Records with an empty last-sale date come back as the 1900 sentinel and
						' are skipped.
						If DateNOTDBNull(.Fields.Item("LtzUmsDat").Value, #1/1/1900#) <> CDate("01.01.1900") Then
							StrArtikelnummer = StringNOTDBNull(BPARTIKEL_ARTNR.Text).Trim

							If Not ArtikelnummerList.Contains(StrArtikelnummer) And StrArtikelnummer <> "" Then
								ArtikelnummerList.Add(StrArtikelnummer)
							End If
						End If
						.Next()

						If I Mod 100 = 0 Then
							D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
							D.Counter = I
							D.Rekordanzahl = iRecCount
							D.Labeltext = "ArtikelUmsatz Check:"
							BW.ReportProgress(0, D)
						End If
						I += 1
						If BW.CancellationPending Then
							e.Cancel = True
							Exit Sub
						End If
					Loop
				End With
			Else
				' Reads ArtNr, LtzUmsDat and WShopKZ. In this path a row counts only when WShopKZ
				' is true and the sale date is set, and progress is reported only for such rows.
				FieldListHandle = BPArtikel.AcquireFieldList("ArtNr:String" & ",LtzUmsDat:DateTime" & ",WShopKZ:Boolean")

				ChunkStart = 0
				ChunkCounter = 0

				Do
					ChunkData = BPArtikel.ReadFieldListValuesChunk(FieldListHandle, ChunkSize, ChunkStart)
					If ChunkStart = 0 Then Exit Do
					ChunkFields = CType(ChunkData, Array)

					For I = 0 To ChunkStart - 1
						Row = ChunkFields.GetValue(I)
						If BooleanNotDBnull(Row(2), False) Then
							If DateNOTDBNull(Row(1), #1/1/1900#) <> CDate("01.01.1900") Then
								StrArtNr = StringNOTDBNull(Row(0).ToString())
								If Not ArtikelnummerList.Contains(StrArtNr) And StrArtNr <> "" Then
									ArtikelnummerList.Add(StrArtNr)
								End If
								If I Mod 100 = 0 And I > 0 Then
									D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
									D.Counter = I + (ChunkCounter * ChunkSize)
									D.Rekordanzahl = iRecCount
									D.Labeltext = "Artikelumsatz Check:"
									BW.ReportProgress(0, D)
								End If
							End If
						End If

					Next
					ChunkCounter += 1
					If BW.CancellationPending Then
						e.Cancel = True
						Exit Sub
					End If
				Loop
			End If
		End If

		Meldung = "Vorgänge ab: " & SyncTimeVorgangLTZErfolg & " werden geprüft."
		Protokoll.WriteEntryProcedure(Meldung, 999)

		D.Art = BGWProgressArt.DGVSTATUSMELDUNG
		D.DGVStatusmeldung = Meldung
		BW.ReportProgress(0, D)

		'Alle Vorgänge nach Veränderung prüfen
		I = 0
		' Selects documents changed within the document window; their positions are then read per
		' document number to reach the articles on them.
		With BPVorgang
			If .IsRanged Then
				.CancelRange()
			End If

			VorgangsnummerList.Clear()
			.Indices.Item("LtzAend").Select()
			.First()
			.SetRangeStart()
			.Fields.Item("LtzAend").AsDateTime = SyncTimeVorgangLTZErfolg
			.SetRangeEnd()
			.Fields.Item("LtzAend").AsDateTime = Now
			.ApplyRange()
			iRecCount = .RecordCount
		End With

		If Not SCSWFlexLizenz.ModulGeschwindigkeit Then
			'VorgangspositionListe durchlaufen 
			With BPVorgang
				Do Until BPVorgang.Eof
					StrVorgangsnummer = StringNOTDBNull(BPVorgang_BelegNr.Text)
					' Ranges the positions on index Nr with only the document number as key, which
					' selects every position of this document; the loop condition also stops once
					' the number no longer matches.
					With BPVorgangposition
						If .IsRanged Then
							.CancelRange()
						End If
						.Indices.Item("Nr").Select()
						.SetRangeStart()
						BPVorgangposition_Belegnr.AsString = StrVorgangsnummer
						.KeyFieldCount = 1
						.SetRangeEnd()
						BPVorgangposition_Belegnr.AsString = StrVorgangsnummer
						.KeyFieldCount = 1
						.ApplyRange()

						Do While (Not BPVorgangposition.Eof And StringNOTDBNull(BPVorgangposition_Belegnr.Text) = StrVorgangsnummer)
							StrArtikelnummer = StringNOTDBNull(BPVorgangposition_ArtNr.Text).Trim
							If Not ArtikelnummerList.Contains(StrArtikelnummer) And StrArtikelnummer <> "" Then
								ArtikelnummerList.Add(StrArtikelnummer)
							End If

							BPVorgangposition.Next()
							If BW.CancellationPending Then
								e.Cancel = True
								Exit Sub
							End If
						Loop

					End With
					' Progress every 10 documents, since each one may carry many positions.
					If I Mod 10 = 0 And I > 0 Then
						D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
						D.Counter = I
						D.Rekordanzahl = iRecCount
						D.Labeltext = "Vorgänge:"
						BW.ReportProgress(0, D)
					End If
					If BW.CancellationPending Then
						e.Cancel = True
						Exit Sub
					End If
					I += 1
					.Next()
				Loop
			End With
		Else
			' Fast path works in two stages: first it collects the distinct document numbers in
			' chunks, then it reads the positions of each one.
			FieldListHandle = BPVorgang.AcquireFieldList("BelegNr:String" & ",Art:Integer")

			ChunkStart = 0
			ChunkCounter = 0

			Do
				ChunkData = BPVorgang.ReadFieldListValuesChunk(FieldListHandle, ChunkSize, ChunkStart)
				If ChunkStart = 0 Then Exit Do
				ChunkFields = CType(ChunkData, Array)

				For I = 0 To ChunkStart - 1
					Row = ChunkFields.GetValue(I)
					StrVorgangsnummer = StringNOTDBNull(Row(0).ToString())
					If Not VorgangsnummerList.Contains(StrVorgangsnummer) And StrVorgangsnummer <> "" Then
						VorgangsnummerList.Add(StrVorgangsnummer)
					End If

					If I Mod 100 = 0 And I > 0 Then
						D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
						D.Counter = I + (ChunkCounter * ChunkSize)
						D.Rekordanzahl = iRecCount
						D.Labeltext = "Vorgänge:"
						BW.ReportProgress(0, D)
					End If
				Next
				ChunkCounter += 1
				If BW.CancellationPending Then
					e.Cancel = True
					Exit Sub
				End If
			Loop

			' Positions come back as BelegNr and ArtNr, so the article number is column 1. A chunk
			' shorter than ChunkSize is the last one, which saves a further empty read.
			For Each StrVorgangsnummer In VorgangsnummerList
				With BPVorgangposition
					.Indices.Item("Nr").Select()
					.SetRangeStart()
					BPVorgangposition_Belegnr.AsString = StrVorgangsnummer
					.KeyFieldCount = 1
					.SetRangeEnd()
					BPVorgangposition_Belegnr.AsString = StrVorgangsnummer
					.KeyFieldCount = 1
					.ApplyRange()
				End With

				FieldListHandle = BPVorgangposition.AcquireFieldList("BelegNr:String" & ",ArtNr:String")

				ChunkStart = 0
				ChunkCounter = 0

				Do
					ChunkData = BPVorgangposition.ReadFieldListValuesChunk(FieldListHandle, ChunkSize, ChunkStart)
					If ChunkStart = 0 Then Exit Do
					ChunkFields = CType(ChunkData, Array)

					For I = 0 To ChunkStart - 1
						Row = ChunkFields.GetValue(I)
						StrArtNr = StringNOTDBNull(Row(1).ToString())
						If Not ArtikelnummerList.Contains(StrArtNr) And StrArtNr <> "" Then
							ArtikelnummerList.Add(StrArtNr)
						End If
					Next

					ChunkCounter += 1
					If ChunkStart < ChunkSize Then
						Exit Do
					Else
						If BW.CancellationPending Then
							e.Cancel = True
							Exit Sub
						End If
					End If
				Loop

			Next
		End If

		' Sets the bar to full once all documents are done, because the loops report only every
		' 10th or 100th record.
		If BPVorgang.RecordCount > 0 Then
			D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
			D.Counter = BPVorgang.RecordCount
			D.Rekordanzahl = BPVorgang.RecordCount
			D.Labeltext = "Vorgänge:"
			BW.ReportProgress(0, D)
		End If

		I = 0
		'Archiv Vorgänge prüfen
		VorgangsnummerList.Clear()
		' Archived documents get the same treatment and the same window as live documents; the
		' document list was cleared above, so numbers from the live pass are not looked up again
		' among the archived positions.
		With BPVorgangArchiv
			If .IsRanged Then
				.CancelRange()
			End If
			.Indices.Item("LtzAend").Select()
			.First()
			.SetRangeStart()
			.Fields.Item("LtzAend").AsDateTime = SyncTimeVorgangLTZErfolg
			.SetRangeEnd()
			.Fields.Item("LtzAend").AsDateTime = Now
			.ApplyRange()
			iRecCount = .RecordCount
		End With
		If iRecCount = 1 Then
			Meldung = "1 Archivvorgang ab: " & SyncTimeVorgangLTZErfolg & " wird geprüft."
		Else
			Meldung = iRecCount & " Archivvorgänge ab: " & SyncTimeVorgangLTZErfolg & " werden geprüft."
		End If

		Protokoll.WriteEntryProcedure(Meldung, 999)

		D.Art = BGWProgressArt.DGVSTATUSMELDUNG
		D.DGVStatusmeldung = Meldung
		BW.ReportProgress(0, D)

		If Not SCSWFlexLizenz.ModulGeschwindigkeit Then
			'VorgangspositionListe durchlaufen 
			Do Until BPVorgangArchiv.Eof
				StrVorgangsnummer = StringNOTDBNull(BPVorgangarchiv_Belegnr.Text)
				With BPVorgangpositionArchiv
					If .IsRanged Then
						.CancelRange()
					End If
					.Indices.Item("Nr").Select()
					.SetRangeStart()
					BPVorgangpositionarchiv_Belegnr.AsString = StrVorgangsnummer
					.KeyFieldCount = 1
					.SetRangeEnd()
					BPVorgangpositionarchiv_Belegnr.AsString = StrVorgangsnummer
					.KeyFieldCount = 1
					.ApplyRange()

					Do While (Not BPVorgangpositionArchiv.Eof And StringNOTDBNull(BPVorgangpositionArchiv_Belegnr.Text) = StrVorgangsnummer)
						StrArtikelnummer = StringNOTDBNull(BPVorgangpositionArchiv_ArtNr.Text).Trim
						If Not ArtikelnummerList.Contains(StrArtikelnummer) And StrArtikelnummer <> "" Then
							ArtikelnummerList.Add(StrArtikelnummer)
						End If

						.Next()
						If BW.CancellationPending Then
							e.Cancel = True
							Exit Sub
						End If

					Loop

					If I Mod 10 = 0 Then

						D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
						D.Counter = I
						D.Rekordanzahl = iRecCount
						D.Labeltext = "Vorgangarchiv:"
						BW.ReportProgress(0, D)
					End If
					If BW.CancellationPending Then
						e.Cancel = True
						Exit Sub
					End If
					BPVorgangArchiv.Next()
					I += 1

				End With
			Loop
		Else
			FieldListHandle = BPVorgangArchiv.AcquireFieldList("BelegNr:String" & ",Art:Integer")

			ChunkStart = 0
			ChunkCounter = 0

			Do
				ChunkData = BPVorgangArchiv.ReadFieldListValuesChunk(FieldListHandle, ChunkSize, ChunkStart)
				If ChunkStart = 0 Then Exit Do
				ChunkFields = CType(ChunkData, Array)

				For I = 0 To ChunkStart - 1
					Row = ChunkFields.GetValue(I)
					StrVorgangsnummer = StringNOTDBNull(Row(0).ToString())
					If Not VorgangsnummerList.Contains(StrVorgangsnummer) And StrVorgangsnummer <> "" Then
						VorgangsnummerList.Add(StrVorgangsnummer)
					End If

					If I Mod 100 = 0 And I > 0 Then
						D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
						D.Counter = I + (ChunkCounter * ChunkSize)
						D.Rekordanzahl = iRecCount
						D.Labeltext = "Vorgangarchiv:"
						BW.ReportProgress(0, D)
					End If
				Next

				' Here a short chunk already ends header reading, and ChunkCounter is raised only
				' for full chunks.
				If ChunkStart < ChunkSize Then Exit Do

				ChunkCounter += 1
				If BW.CancellationPending Then
					e.Cancel = True
					Exit Sub
				End If
			Loop

			For Each StrVorgangsnummer In VorgangsnummerList
				With BPVorgangpositionArchiv
					.Indices.Item("Nr").Select()
					.SetRangeStart()
					BPVorgangpositionarchiv_Belegnr.AsString = StrVorgangsnummer
					.KeyFieldCount = 1
					.SetRangeEnd()
					BPVorgangpositionarchiv_Belegnr.AsString = StrVorgangsnummer
					.KeyFieldCount = 1
					.ApplyRange()
				End With

				FieldListHandle = BPVorgangpositionArchiv.AcquireFieldList("BelegNr:String" & ",ArtNr:String")

				ChunkStart = 0
				ChunkCounter = 0

				Do
					ChunkData = BPVorgangpositionArchiv.ReadFieldListValuesChunk(FieldListHandle, ChunkSize, ChunkStart)
					If ChunkStart = 0 Then Exit Do
					ChunkFields = CType(ChunkData, Array)

					For I = 0 To ChunkStart - 1
						Row = ChunkFields.GetValue(I)
						StrArtNr = StringNOTDBNull(Row(1).ToString())
						If Not ArtikelnummerList.Contains(StrArtNr) And StrArtNr <> "" Then
							ArtikelnummerList.Add(StrArtNr)
						End If
					Next

					ChunkCounter += 1
					If ChunkStart < ChunkSize Then
						Exit Do
					Else
						If BW.CancellationPending Then
							e.Cancel = True
							Exit Sub
						End If
					End If
				Loop
			Next
		End If

		If BPVorgangArchiv.RecordCount > 0 Then
			D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
			D.Counter = BPVorgangarchiv.RecordCount
			D.Rekordanzahl = BPVorgangArchiv.RecordCount
			D.Labeltext = "Vorgangarchiv:"
			BW.ReportProgress(0, D)
		End If

		' Nothing is sent to the shop when no article was collected, but the timestamps below are
		' still advanced.
		If ArtikelnummerList.Count > 0 Then
			If ArtikelnummerList.Count = 1 Then
				Meldung = "1 Lageränderung wird in den Shop übertragen."
			Else
				Meldung = ArtikelnummerList.Count.ToString & " Lageränderungen werden in den Shop übertragen."
			End If

			Protokoll.WriteEntryProcedure(Meldung, 999)
			D.Art = BGWProgressArt.DGVSTATUSMELDUNG
			D.DGVStatusmeldung = Meldung
			BW.ReportProgress(0, D)

			'https://stackoverflow.com/questions/2872731/get-a-list-of-lists-by-splitting-a-large-list
			Dim ArtikelnummerTeillisten As List(Of String)() = SplitList(Of String)(ArtikelnummerList, 250)

			I = 0
			D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
			D.Counter = 0
			D.Rekordanzahl = ArtikelnummerList.Count
			D.Labeltext = "Lagerbestand setzen:"
			BW.ReportProgress(0, D)

			' Each batch of at most 250 article numbers goes to Shipping_Instock_setzen in one
			' call. The counter shows the articles in batches before the current one: with 600
			' articles the batches hold 250, 250 and 100, and the counter shows 0, 250, 500.
			For Each l In ArtikelnummerTeillisten

				Shipping_Instock_setzen(l)

				D.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
				D.Counter = I * 250
				D.Rekordanzahl = ArtikelnummerList.Count
				D.Labeltext = "Lagerbestand setzen:"
				BW.ReportProgress(0, D)

				I += 1

			Next


		End If

		' All three timestamps receive the same start time MyNow, whatever window each source
		' used.
		FBSetProgrammParameter("SYNCZEIT_ARTIKUMSATZ_LTZERFOLG", FBProgramParameterType.DATE, MyNow, "APPPARAMETER")
		FBSetProgrammParameter("SYNCZEIT_ARTIKVORGANG_LTZERFOLG", FBProgramParameterType.DATE, MyNow, "APPPARAMETER")
		FBSetProgrammParameter("SYNCZEIT_ARTIKLAGER_LTZERFOLG", FBProgramParameterType.DATE, MyNow, "APPPARAMETER")

		' A cancel requested after the last loop still marks the run as cancelled, although the
		' timestamps are already stored; on success the result is 100.
		If BW.CancellationPending Then
			e.Cancel = True
		Else
			e.Result = 100
		End If

	End Sub


#End Region


End Class
