' Creates the shared SepaMandate dataset once and puts the current record into edit mode, retrying
' on failure. The key "SEPAMANDATE" in BPTabelleInitialisiert marks the dataset as created. Call
' BPSepaMandate_Initialisieren before BPSepaMandate_Edit, because Edit uses BPSepaMandate
' directly.
Imports BpNT
Imports BpNT.Constants
Imports PureComponents.EntrySet

Module mdlBPSepaMandate
    Public BPSepaMandate As BpNT.AutoDataSet
    Public Function BPSepaMandate_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Dim ErsterZugriff As Boolean

        ' If the key is already present, the existing dataset is kept and True is returned.
        If BPTabelleInitialisiert.Contains("SEPAMANDATE") Then

        Else
            Try
                BPSepaMandate = BPapp.DataSetInfos.Item("SepaMandate").CreateDataSet

            Catch ex As Exception
                Meldung = "Fehler beim Versuch die Tabelle SepaMandate zu initialisieren." & vbNewLine
                Meldung &= ex.Message
                Protokoll.WriteEntry("BPSepaMandate_Initialisieren: " & Meldung, 999)
                MsgBox(Meldung, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fehler beim Zugriff auf " & ObveZo.BPProgrammversion)
                ' The key is not added, so the next call tries to create the dataset again.
                Return False
            End Try

            BPTabelleInitialisiert.Add("SEPAMANDATE")
            BPSepaMandate.First()
        End If

        Return True
    End Function
    Public Function BPSepaMandate_Edit() As String
        Dim anz As Integer = 0

        BPSepaMandate_Edit = ""

        ' This allows up to 1001 attempts, 5 seconds apart, so a persistent error blocks the
        ' caller for about 83 minutes.
        For anz = 0 To 1000
            Try
                BPSepaMandate.Edit()
                BPSepaMandate_Edit = ""
            Catch ex As Exception
                BPSepaMandate.Cancel()
                Meldung = "(" & anz.ToString & ") Es gab einen Fehler beim Versuch einen Datensatz der Tabelle SepaMandate zu editieren." & vbNewLine & ex.Message
                Protokoll.WriteErrorEntry("BPSepaMandate_Edit: " & Meldung)
                ' An empty result means success. After the final failure, only that attempt's
                ' message is returned.
                If anz = 1000 Then
                    BPSepaMandate_Edit = Meldung
                    Exit For
                End If

                System.Threading.Thread.Sleep(5000)
                Continue For
            End Try
            ' The loop stops after the first successful Edit.
            Exit For
        Next

    End Function
End Module
