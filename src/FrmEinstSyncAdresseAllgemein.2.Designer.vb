Partial Class FrmEinstSyncAdresseAllgemein
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents PanelOben As System.Windows.Forms.Panel

    Friend WithEvents lblHeadline As System.Windows.Forms.Label

    Friend WithEvents radAdrUploadAlways As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents radAdrUploadOnce As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents radAdrUploadNever As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents LBLBPVorschauDemoAdrNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblAdresse_Upload_Bedingung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLL_FX_Adresse As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtAdresse_Upload_Bedingung As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblAdresse_Upload_Bedingung_Vorschau As PureComponents.EntrySet.Controls.Label

    Friend WithEvents txtAdrUploadVorgabe As System.Windows.Forms.TextBox
    Friend WithEvents chkDublettenCheckAktiv As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblBPAdrNR_Neu_ab As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBPAdrNR_Neu_ab As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblBPAnspSelFeld_RE As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBPAnspSelFeld_RE As System.Windows.Forms.TextBox
    Friend WithEvents cmdDubletten_PlaySound As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdDubletten_OpenFile As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtDublettenKlangdatei As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents chkDublettenPlaySound As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkDublettenSendmail As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents Timer_VorschauDemoAdrNr As System.Windows.Forms.Timer

    Friend WithEvents chkDublettenCheckAspEmail As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkAdrSyncAll As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkNoSyncShippingAddress As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkADROhneKKUseStdAdrNr As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblAdrDummyNrOhneKK_Hinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtAdrDummyNrOhneKK As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblADRDummyNrohneKK As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBPAdrSelFeld As System.Windows.Forms.TextBox
    Friend WithEvents lblBPAdrSelFeld As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBPAnspSelFeld_LI As System.Windows.Forms.TextBox
    Friend WithEvents lblBPAnspSelFeld_LI As PureComponents.EntrySet.Controls.Label
    Friend WithEvents TCAdressen As PureComponents.EntrySet.Controls.TabControl
    Friend WithEvents TPAdressen_Down As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents TPAdressen_Up As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents chkAspWandern As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents cmdHelpOhneKK As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblBPVorschauDemoAspNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBPVorschauDemoAnsNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents Timer_VorschauDemoAnsNr As System.Windows.Forms.Timer
    Friend WithEvents Timer_VorschauDemoAspNr As System.Windows.Forms.Timer
    Friend WithEvents cmdLL_FX_Ansprechpartner As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtAnsprechpartner_Upload_Bedingung As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblAnsprechpartner_Upload_Bedingung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblAnsprechpartner_Upload_Bedingung_Vorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdHide As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdBKtoNrFeldzuweisungHelp As PureComponents.EntrySet.Controls.Button
#End Region
End Class
