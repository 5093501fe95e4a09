Imports FirebirdSql.Data.FirebirdClient
Imports Xunit
Imports ObveZo.My.MyProject

Partial Public Class AbgleichTests

    ''' <summary>Both play buttons with an interval of one minute: the window's timer starts both syncs by itself at the next full minute.</summary>
    <Fact>
    Public Sub Abgleiche_nach_Zeitplan_starten()
        ' The category exists only in the ERP, so the scheduled article sync has something to
        ' upload; the check after the Finally block expects it in the shop exactly once.
        Dim f = Oeffnen()
        Dim KatNr = Zufall.Next(10000, 99999)
        Erp("Artikelkategorien", New Dictionary(Of String, Object) From {{"Nr", KatNr}, {"ParentNr", 1}, {"Bez", "Plan " & KatNr}, {"BazPath", "Shop\Plan " & KatNr}, {"NRPath", "1\" & KatNr}})
        ' Reads the last-success times of the article sync and the order sync, in that order, so
        ' index 0 is the article sync and index 1 the order sync throughout the test.
        Dim Letzte As Func(Of Date()) = Function() {"SYNCZEIT_ARTIK_LTZERFOLG", "SYNCZEIT_BESTELLUNGEN_LTZERFOLG"}.Select(Function(p) CDate(FBGetProgrammParameter(p, FBProgramParameterType.DATE))).ToArray
        ' These times are the baseline: the wait below passes only after both have moved past
        ' them.
        Dim Vorher = Ausfuehren(Letzte), Intervalle = {"IntervallArtikelabgleich", "IntervallBestellungabgleich"}
        ' The interval parameters are kept as read, so the Finally block can restore them whatever
        ' the test leaves behind.
        Dim Alt = Ausfuehren(Function() Intervalle.Select(Function(p) FBGetProgrammParameter(p, FBProgramParameterType.DOUBLE)).ToArray)
        Dim Anzeige = Ausfuehren(Function()
                                     For Each p In Intervalle
                                         ' An interval of 1 puts the next planned start of each
                                         ' sync at the coming full minute.
                                         FBSetProgrammParameter(p, FBProgramParameterType.DOUBLE, 1)
                                     Next
                                     ' Pressing both play buttons schedules the syncs, and the two
                                     ' labels then show their next planned starts.
                                     f.cmdPlayUpload.PerformClick()
                                     f.cmdPlayBestellungen.PerformClick()
                                     ' The current time comes back as round-trip text, so it
                                     ' parses back exactly as the reference for the two scheduled
                                     ' times.
                                     Return {f.lblNächsterSyncUpload.Text, f.lblNächsterSyncBestellungen.Text, Now.ToString("o")}
                                 End Function)
        Try
            ' Only the first two entries are schedule labels; the third is the reference time.
            For Each t In Anzeige.Take(2)
                Dim Termin As Date
                Assert.True(Date.TryParse(t, Termin), t & vbLf & Status("ARTIKEL"))
                ' A start on a full minute has zero seconds. For example, a press at 10:15:42
                ' should show 10:16:00, which is 18 seconds ahead and inside the 0 to 60 range
                ' checked next.
                Assert.Equal(0, Termin.Second)
                Assert.InRange((Termin - Date.Parse(Anzeige(2))).TotalSeconds, 0, 60)
            Next
            ' The limit of 80 covers up to one minute until the planned start, plus the time both
            ' syncs need to run.
            Assert.True(Warten(Function()
                                   Dim d = Letzte()
                                   ' Both times must be newer than the baseline and both syncs
                                   ' back to waiting with their buttons reset, so a sync that is
                                   ' still running does not pass.
                                   Return d(0) > Vorher(0) AndAlso d(1) > Vorher(1) AndAlso Status_Artikelabgleich = Abgleich_Status.WARTEND AndAlso Status_BestellungAbgleich = Abgleich_Status.WARTEND AndAlso
                                          f.cmdSyncUpload.Text = "jetzt abgleichen" AndAlso f.cmdSyncBestellungen.Text = "jetzt abgleichen"
                               End Function, 80), Status("ARTIKEL") & vbLf & Status("BESTELLUNGEN"))
            ' The window's next ticks show the new times.
            Assert.True(Warten(Function() f.lblLtzSyncUpload.Text = "letzter Abgleich: " & Letzte()(0).ToString AndAlso f.lblLtzSyncBestellungen.Text = "letzter Abgleich: " & Letzte()(1).ToString, 5), Ausfuehren(Function() f.lblLtzSyncUpload.Text & " / " & f.lblLtzSyncBestellungen.Text))
        Finally
            ' This cleanup runs even after a failed assertion, so later tests don't find the
            ' schedules running or one-minute intervals stored.
            Ausfuehren(Sub()
                           ' A click is sent only while ImageIndex is 0, the state the test treats
                           ' as scheduled, so the click turns the schedule off and never starts
                           ' one.
                           If f.cmdPlayUpload.ImageIndex = 0 Then f.cmdPlayUpload.PerformClick()
                           If f.cmdPlayBestellungen.ImageIndex = 0 Then f.cmdPlayBestellungen.PerformClick()
                           For i = 0 To 1
                               ' Restores each interval from the values read before the test,
                               ' pairing Intervalle and Alt by index.
                               FBSetProgrammParameter(Intervalle(i), FBProgramParameterType.DOUBLE, Alt(i))
                           Next
                       End Sub)
        End Try
        ' The category created at the start must have reached the shop exactly once through the
        ' scheduled article sync.
        Assert.Equal(1L, CLng(Shop("select count(*) from s_categories where description=@p0", "Plan " & KatNr)))
    End Sub

    ''' <summary>The diagnosis window, opened with cmdDiag as in the IDE, empties the shop's categories but Root and the category links, so the next sync rebuilds them.</summary>
    <Fact>
    Public Sub Diagnose_loescht_Shopkategorien()
        Dim f = Oeffnen()
        Dim KatNr = Zufall.Next(10000, 99999)
        Dim SWID = Shop("insert into s_categories (parent, description) values (1, @p0)", "Diag " & KatNr)
        Erp("Artikelkategorien", New Dictionary(Of String, Object) From {{"Nr", KatNr}, {"ParentNr", 1}, {"Bez", "Diag " & KatNr}, {"SEL17", SWID}})
        Ausfuehren(Sub()
                       Using cmd As New FbCommand("insert into SYNC_S_CATEGORIES (SWID, BPKATID, CHANGE) values (@S, @N, '0')")
                           cmd.Parameters.AddWithValue("@S", SWID)
                           cmd.Parameters.AddWithValue("@N", KatNr)
                           Assert.True(FBExecuteQueryWithParameter(cmd).Result)
                       End Using
                       FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, Now)
                       ' As the window shows it when IsIde().
                       f.cmdDiag.Visible = True
                       f.cmdDiag.PerformClick()
                       Forms.FrmDiagnose.cmdDelete_s_categories.PerformClick()
                       Forms.FrmDiagnose.Close()
                   End Sub)
        Assert.Equal("Root", Shop("select group_concat(description) from s_categories"))
        Assert.Equal(0L, Ausfuehren(Function() FBGetLongVALUE("select count(*) from SYNC_S_CATEGORIES")))
        Assert.Equal(#1/1/1900#, Ausfuehren(Function() CDate(FBGetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE))))
        Assert.Equal(0.0, CDbl(ErpDatei("Artikelkategorien").Single(Function(r) r("Nr").ToString = KatNr.ToString)("SEL17")))
    End Sub
End Class
