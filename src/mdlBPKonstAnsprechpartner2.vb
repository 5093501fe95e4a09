Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlBPKonstAnsprechpartner2

    ' A second cursor on Ansprechpartner, so searches do not move BPAnsprechpartner.
    Public BPAnsprechpartner2 As AutoDataSet

    Public Function BPAnsprechpartner2_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPAnsprechpartner2, "ANSPRECHPARTNER2", "Ansprechpartner")
    End Function

    ''' <summary>The next free contact number of the Anschrift (highest + 1, at least 1).</summary>
    Public Function BPGetNewAspNr(AdrNr As String, AnsNr As Integer) As Integer
        Return BPNaechsteNummer(BPAnsprechpartner2, "AdrNrAnsNrAspNr", "AspNr", {"AdrNr", "AnsNr"}, {AdrNr, AnsNr})
    End Function

End Module
