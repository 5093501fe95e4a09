''' <summary>
''' Settings of the shipping status job (BGWDown_Versandstatus): which archive documents are
''' looked up, in which hours it runs, and which shipping archive field goes to which order
''' attribute. Saved as the program parameters of the field names.
''' </summary>
Public Class FrmEinstSyncVorgangVersand

    Private Sub FrmEinstSyncVorgangVersand_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstSyncVorgangVersand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul: Einstellungen->Vorgang Versand wurde aufgerufen", 999)
        FrmEinstSyncVorgangAllgemein.Auswahl_Verbinden(ComboVersandVorgangartArchiv, txtVersandVorgangartArchiv, FrmEinstSyncVorgangAllgemein.Vorgangarten)
        ' 0 switches the second lookup off.
        FrmEinstSyncVorgangAllgemein.Auswahl_Verbinden(ComboVersandVorgangart2Archiv, txtVersandVorgangart2Archiv, {"0 - keine"}.Concat(FrmEinstSyncVorgangAllgemein.Vorgangarten))
        FrmEinstSyncVorgangAllgemein.Stunden(ComboUhrzeit_Versand_von, 0)
        FrmEinstSyncVorgangAllgemein.Stunden(ComboUhrzeit_Versand_bis, 23)
        ' "-----" leaves the order attribute untouched.
        ComboVersandarchivBPSelFeld1.Items.Add("-----")
        ComboVersandarchivShopAttrFeld1.Items.Add("-----")
        Try
            For Each Feld As BpNT.AutoFieldInfo In BPapp.DataSetInfos.Item("VersandArchiv").Fields
                ComboVersandarchivBPSelFeld1.Items.Add(Feld.Name)
            Next
            For Each Feld As String In MySQLGetFieldnames("s_order_attributes")
                ComboVersandarchivShopAttrFeld1.Items.Add(Feld)
            Next
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Vorgang Versand: " & ex.Message)
        End Try
        If ComboVersandarchivBPSelFeld1.Text = "" Then ComboVersandarchivBPSelFeld1.Text = "-----"
        If ComboVersandarchivShopAttrFeld1.Text = "" Then ComboVersandarchivShopAttrFeld1.Text = "-----"
    End Sub

End Class
