Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlBPKonstAnschriften

    ''' <summary>
    ''' Shared cursor on ANSCHRIFTEN. The two field handles are set only by
    ''' BPAnschriften_Initialisieren, so they cannot be used before it has returned True.
    ''' </summary>
    Public BPAnschriften As AutoDataSet
    Public BPAnschriften_AdrNr, BPAnschriften_AnsNr As AutoField
    Public BPSelFeldAnschriften As New Hashtable

    Public Function BPAnschriften_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' If creation fails, the function returns False before the handles or BPSelFeldAnschriften
        ' are touched.
        If Not BPTabelle_Erzeugen(BPAnschriften, "ANSCHRIFTEN", "Anschriften") Then Return False
        BPAnschriften_AdrNr = BPFeld(BPAnschriften, "AdrNr")
        BPAnschriften_AnsNr = BPFeld(BPAnschriften, "AnsNr")
        BPSelFeldAnschriften = BPSelFelder_Lesen(BPAnschriften)
        Return True
    End Function

    Public Function BPAnschriften_Edit() As String
        Return BPTabelle_Bearbeiten(BPAnschriften, "Anschriften")
    End Function

    Public Function BPAnschriften_Append() As String
        ' Adds True to the BPAnschriften_Edit call, which opens a new record instead of the
        ' current one.
        Return BPTabelle_Bearbeiten(BPAnschriften, "Anschriften", True)
    End Function

End Module
