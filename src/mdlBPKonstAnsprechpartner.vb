Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlBPKonstAnsprechpartner

    Public BPAnsprechpartner As AutoDataSet
    ''' <summary>
    ''' Four handles into BPAnsprechpartner. BPAnsprechpartner_Initialisieren sets them together and
    ''' only after the table has been created.
    ''' </summary>
    Public BPAnsprechpartner_AdrNr, BPAnsprechpartner_AnsNr, BPAnsprechpartner_AspNr, BPAnsprechpartner_ID As AutoField
    Public BPSelFeldAnsprechpartner As New Hashtable

    Public Function BPAnsprechpartner_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' Returns False early, so the handles and BPSelFeldAnsprechpartner keep their previous
        ' values.
        If Not BPTabelle_Erzeugen(BPAnsprechpartner, "ANSPRECHPARTNER", "Ansprechpartner") Then Return False
        BPAnsprechpartner_AdrNr = BPFeld(BPAnsprechpartner, "AdrNr")
        BPAnsprechpartner_AnsNr = BPFeld(BPAnsprechpartner, "AnsNr")
        BPAnsprechpartner_AspNr = BPFeld(BPAnsprechpartner, "AspNr")
        BPAnsprechpartner_ID = BPFeld(BPAnsprechpartner, "ID")
        ' Replaces the empty Hashtable from the declaration with the selection fields read from
        ' the table.
        BPSelFeldAnsprechpartner = BPSelFelder_Lesen(BPAnsprechpartner)
        Return True
    End Function

    Public Function BPAnsprechpartner_Edit() As String
        Return BPTabelle_Bearbeiten(BPAnsprechpartner, "Ansprechpartner")
    End Function

    Public Function BPAnsprechpartner_Append() As String
        ' The same as BPAnsprechpartner_Edit plus True, which opens a new record instead of
        ' editing the current one.
        Return BPTabelle_Bearbeiten(BPAnsprechpartner, "Ansprechpartner", True)
    End Function

End Module
