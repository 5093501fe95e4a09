Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlBPKonstAnschriften2

    ' A second cursor on Anschriften, so searches do not move BPAnschriften.
    Public BPAnschriften2 As AutoDataSet

    Public Function BPAnschriften2_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPAnschriften2, "ANSCHRIFTEN2", "Anschriften")
    End Function

    ''' <summary>The next free Anschrift number of the address (highest + 1, at least 1).</summary>
    Public Function BPGetNewAnsNr(AdrNr As String) As Integer
        Return BPNaechsteNummer(BPAnschriften2, "AdrNrAnsNr", "AnsNr", {"AdrNr"}, {AdrNr})
    End Function

End Module
