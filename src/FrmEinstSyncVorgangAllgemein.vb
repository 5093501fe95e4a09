''' <summary>
''' General settings of the order download and of the payment status check (BGWDown_Order,
''' BGWDown_Bezahlstatus, mdlSCSWFlex): each entry field is saved as the program parameter of its
''' name (Pure_Formularfelder_Schreiben); the combos tagged "indirekt" only fill the hidden boxes.
''' </summary>
Public Class FrmEinstSyncVorgangAllgemein

    Private Sub FrmEinstSyncVorgangAllgemein_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        ' The payment status job loads only the variables the condition uses.
        Dim Bedingung As String = txtTriggerBezahlStatusBedingung.Text.Trim
        Dim UsedIdentifiers As String = ""
        Try
            If Bedingung <> "" AndAlso Bedingung.ToUpper <> "TRUE" AndAlso Bedingung.ToUpper <> "FALSE" Then UsedIdentifiers = LL_Get_UsedIdentifierslist(Bedingung)
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Vorgang Allgemein (TRIGGERBEZAHLSTATUSBEDINGUNG_USEDIDENTIFIERS): " & ex.Message)
        End Try
        FBSetProgrammParameter("TRIGGERBEZAHLSTATUSBEDINGUNG_USEDIDENTIFIERS", FBProgramParameterType.STRING, UsedIdentifiers, "APPPARAMETER", Nothing)
    End Sub

    Private Sub FrmEinstSyncVorgangAllgemein_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul: Einstellungen->Vorgang Allgemein wurde aufgerufen", 999)
        Stunden(ComboUhrzeit_Bezahlstatus_von, 0)
        Stunden(ComboUhrzeit_Bezahlstatus_bis, 23)
        Auswahl_Verbinden(ComboBezahlstatusVorgangartArchiv, txtBezahlstatusVorgangartArchiv, Vorgangarten)
        ' Only numeric selection fields can hold the shop ID of an order position.
        Dim SelFelder As New List(Of String)
        Try
            For Each Feld As BpNT.AutoFieldInfo In BPapp.DataSetInfos.Item("VorgangPosition").Fields
                If Feld.Name.ToUpper Like "SEL#*" AndAlso (Feld.FieldType.ToUpper = "DOUBLE" Or Feld.FieldType.ToUpper = "FLOAT") Then SelFelder.Add(Feld.Name.ToUpper & " - " & Feld.Info & " - " & Feld.FieldType)
            Next
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Vorgang Allgemein: " & ex.Message)
        End Try
        If SelFelder.Count = 0 Then MessageBox.Show("Kein Selektionsfeld (Double) bei den Vorgangpositionen gefunden - das muss im büro+ angelegt sein!")
        Auswahl_Verbinden(ComboBPVPOSelFeld_WSHOPID, txtBPVPOSelFeld_WSHOPID, SelFelder)
    End Sub

    ''' <summary>
    ''' Fills Combo with "Wert - Text" entries, selects the entry whose value Feld holds, and writes
    ''' the value of a chosen entry to Feld (the box that is saved).
    ''' </summary>
    Friend Shared Sub Auswahl_Verbinden(Combo As ComboBox, Feld As TextBox, Eintraege As IEnumerable(Of String))
        Combo.Items.Clear()
        For Each Eintrag As String In Eintraege
            Combo.Items.Add(Eintrag)
            If Split(Eintrag, " - ")(0).Trim = Feld.Text.Trim Then Combo.SelectedIndex = Combo.Items.Count - 1
        Next
        AddHandler Combo.SelectedIndexChanged, Sub() Feld.Text = Split(Combo.Text, " - ")(0).Trim
    End Sub

    ''' <summary>Hours 0-23 for the time window of a job; an unset window gets Vorgabe, as the job needs a number.</summary>
    Friend Shared Sub Stunden(Combo As ComboBox, Vorgabe As Integer)
        For i As Integer = 0 To 23
            Combo.Items.Add(i.ToString)
        Next
        If Not IsNumeric(Combo.Text) Then Combo.Text = Vorgabe.ToString
    End Sub

    ''' <summary>"Nr - Bez" of every document type of the client.</summary>
    Friend Shared Function Vorgangarten() As IEnumerable(Of String)
        Return BPVorgangarten_Hash.OrderBy(Function(v) v.Key).Select(Function(v) v.Key.ToString & " - " & v.Value).ToList
    End Function

End Class
