Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlBPKonstAdressen

    ''' <summary>
    ''' BPAdressen and BPAdressen_Ums are shared table cursors. They are filled only by their
    ''' Initialisieren functions, so the other functions here can be used only after those functions
    ''' have returned True.
    ''' </summary>
    Public BPAdressen, BPAdressen_Ums As AutoDataSet
    Public BPAdressen_AdrNr, BPAdressen_Suchbeg As AutoField
    ''' <summary>
    ''' BPAdressen_Initialisieren replaces this with the result of BPSelFelder_Lesen. The New
    ''' Hashtable only keeps the field non-null until then.
    ''' </summary>
    Public BPSelFeldAdressen As New Hashtable

    ''' <summary>
    ''' Carries one bank connection into BPBankanlegen_Prüfen. There, each string member that is
    ''' Nothing is written as "", and Zahlart is written unchanged as an integer.
    ''' </summary>
    Public Structure BPAdressen_BankDatenStruct
        Public Adrnr As String
        Public Bic As String
        Public IBAN As String
        Public BLZ As String
        Public KNR As String
        Public KInhab As String
        Public BKKubez As String
        Public Zahlart As Integer
    End Structure

    Public Function BPAdressen_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' If the table cannot be created, the function returns False at once. The field handles
        ' and BPSelFeldAdressen then keep their previous values.
        If Not BPTabelle_Erzeugen(BPAdressen, "ADRESSEN", "Adressen") Then Return False
        BPAdressen_AdrNr = BPFeld(BPAdressen, "AdrNr")
        BPAdressen_Suchbeg = BPFeld(BPAdressen, "Suchbeg")
        BPSelFeldAdressen = BPSelFelder_Lesen(BPAdressen)
        Return True
    End Function

    Public Function BPAdressen_Ums_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPAdressen_Ums, "ADRESSEN_UMS", "Adressen_Ums")
    End Function

    Public Function BPAdressen_Edit() As String
        ' Returns whatever BPTabelle_Bearbeiten returns. BPBankanlegen_Prüfen treats a non-empty
        ' result of that call as a failure.
        Return BPTabelle_Bearbeiten(BPAdressen, "Adressen")
    End Function

    Public Function BPAdressen_Append() As String
        ' The same call as BPAdressen_Edit with True added, which opens a new record instead of
        ' editing the current one.
        Return BPTabelle_Bearbeiten(BPAdressen, "Adressen", True)
    End Function

    ''' <summary>The search term as the ERP keeps it: upper case, single spaces, at most 30 characters.</summary>
    Public Function BPAdresseSuchbegAnpassen(Suchbegriff As String) As String
        ' Null or DBNull becomes "". The value is trimmed and upper-cased, and then each run of
        ' whitespace is collapsed to one space. For example, "  müller \t gmbh " becomes "MÜLLER
        ' GMBH". The 30-character cut comes after the collapsing.
        Suchbegriff = System.Text.RegularExpressions.Regex.Replace(StringNOTDBNull(Suchbegriff, "").Trim.ToUpper, "\s+", " ")
        Return Microsoft.VisualBasic.Left(Suchbegriff, 30)
    End Function

    ''' <summary>Adds the bank connection to the address unless its IBAN is already there.</summary>
    Public Function BPBankanlegen_Prüfen(Bank As BPAdressen_BankDatenStruct) As Boolean
        ' Spaces are removed so that "DE12 3456" and "DE123456" compare as equal. An IBAN that is
        ' empty after this returns False without touching the bank table.
        Dim IBAN As String = Replacestr(StringNOTDBNull(Bank.IBAN, ""), " ", "").Trim
        If IBAN = "" Then Return False
        Try
            ' Scans every bank record from the first. A record matches only when both AdrNr and
            ' the space-free IBAN are equal. A match returns True without writing, so the same
            ' IBAN is never appended twice for one address.
            BPAdressen_BnkVb.First()
            Do Until BPAdressen_BnkVb.Eof
                If StringNOTDBNull(BPAdressen_BnkVb.Fields("AdrNr").Text, "") = Bank.Adrnr AndAlso Replacestr(StringNOTDBNull(BPAdressen_BnkVb.Fields("IBAN").Text, ""), " ", "") = IBAN Then Return True
                BPAdressen_BnkVb.Next()
            Loop
            ' A non-empty result means the append could not be started. The function then returns
            ' False with nothing written.
            If BPTabelle_Bearbeiten(BPAdressen_BnkVb, "Adressen_BnkVb", True) <> "" Then Return False
            BPAdressen_BnkVb.Fields("AdrNr").AsString = Bank.Adrnr
            BPAdressen_BnkVb.Fields("IBAN").AsString = IBAN
            BPAdressen_BnkVb.Fields("BIC").AsString = StringNOTDBNull(Bank.Bic, "")
            BPAdressen_BnkVb.Fields("BLZ").AsString = StringNOTDBNull(Bank.BLZ, "")
            BPAdressen_BnkVb.Fields("KNR").AsString = StringNOTDBNull(Bank.KNR, "")
            BPAdressen_BnkVb.Fields("KInhab").AsString = StringNOTDBNull(Bank.KInhab, "")
            BPAdressen_BnkVb.Fields("BKKUBEZ").AsString = StringNOTDBNull(Bank.BKKubez, "")
            BPAdressen_BnkVb.Fields("ZAHLART").AsInteger = Bank.Zahlart
            ' The record is written by Post. The log entry comes only after a successful Post.
            BPAdressen_BnkVb.Post()
            Protokoll.WriteEntryProcedure("Bankverbindung " & IBAN & " bei der Adresse " & Bank.Adrnr & " angelegt.", 999)
            Return True
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPBankanlegen_Prüfen: " & ex.Message)
            Try
                BPAdressen_BnkVb.Cancel()
            Catch
            End Try
            Return False
        End Try
    End Function

    ''' <summary>How many shop customers wait in USER_DUBLETTE for a duplicate decision.</summary>
    Public Function DublettenPruefung() As Integer
        Try
            ' Counts all rows of USER_DUBLETTE with no filter. Any error gives 0, so callers
            ' cannot tell a failure apart from having no duplicates.
            Return CInt(FBGetRecordcount("USER_DUBLETTE", "", Nothing))
        Catch ex As Exception
            Protokoll.WriteErrorEntry("DublettenPruefung: " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>Plays a sound and/or mails a notice when an address duplicate was found, as set on the address settings page.</summary>
    Public Sub Dubletten_SendMailPlaySoundAktion()
        Try
            ' Both parameters default to False when missing, so sound and mail are each switched
            ' on separately.
            If BooleanNotDBnull(FBHashGetProgrammParameter("DublettenPlaySound", FBProgramParameterType.BOOLEAN), False) Then System.Media.SystemSounds.Exclamation.Play()
            If BooleanNotDBnull(FBHashGetProgrammParameter("DublettenSendmail", FBProgramParameterType.BOOLEAN), False) Then
                ' Runs before the With block below reads the fields of SMTPProtokollParameter.
                Email_ProtokollParameter_Zusammenstellen()
                With SMTPProtokollParameter
                    SendSMTPeMail(.Mailto, .Mailfrom, "Adressdublette gefunden", "Beim Bestellabgleich wurde eine Adressdublette gefunden - bitte Dubletten zuweisen.", .SMTPServer, .Prio, Nothing, .AuthUser, .AuthPassword, .SMTPPort, "", .EnableSSL)
                End With
            End If
        Catch ex As Exception
            ' Failures of the sound or the mail are only logged. The caller is not told about
            ' them.
            Protokoll.WriteErrorEntry("Dubletten_SendMailPlaySoundAktion: " & ex.Message)
        End Try
    End Sub

End Module
