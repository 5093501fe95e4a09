' Creates the shared Bestelleingang data set on first call and caches its ArtNr field, recording
' each finished step as a key in BPTabelleInitialisiert so it is skipped while that key remains.
Imports ObveZo.mdlAllgemein
Imports System.Windows.Forms
Imports BpNT
Imports ObveZo.mdlBPNext

Module mdlbpkonstBestelleingang

    Public BPBestelleingang As AutoDataSet
    Public BPBestelleingang_ArtNr As AutoField = Nothing

    Public Sub BPKonstBestelleingang_init()
        ' Errors are swallowed here, so if the data set lacks ArtNr the field simply keeps its
        ' prior value.
        On Error Resume Next
        BPBestelleingang_ArtNr = BPBestelleingang.Fields("ArtNr")
    End Sub

    Public Function BPBestelleingang_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' A failed creation adds no key, so the next call tries again.
        If Not BPTabelleInitialisiert.Contains("BESTELLEINGANG") Then
            Try
                BPBestelleingang = BPapp.DataSetInfos.Item("Bestelleingang").CreateDataSet
            Catch ex As Exception
                Meldung = "Fehler beim Versuch die Tabelle Bestelleingang zu initialisieren." + vbCrLf
                Meldung += ex.Message
                Protokoll.WriteEntry("BPBestelleingang_Initialisieren: " + Meldung, 999)
                MsgBox(Meldung, MsgBoxStyle.Critical, "Fehler beim Zugriff auf " + BPProgrammversion)
                Return False
            End Try
            BPTabelleInitialisiert.Add("BESTELLEINGANG")
            BPBestelleingang.First()
        End If

        ' With MitInit False only the data set is prepared; a later call with True still caches
        ' ArtNr.
        If (MitInit = True) Then
            If Not BPTabelleInitialisiert.Contains("BESTELLEINGANG_INIT") Then
                BPKonstBestelleingang_init()
                BPTabelleInitialisiert.Add("BESTELLEINGANG_INIT")
            End If
        End If
        Return True
    End Function

End Module
