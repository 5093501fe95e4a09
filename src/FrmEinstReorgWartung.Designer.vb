<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents pBarFortschritt As ProgressBar
    Friend WithEvents grpBoxungueltigeDS As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblungueltigeDS As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdungueltigeKorrigieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents grpBoxArtKat As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblArtKatProbleme As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxArt As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdArtKatKorrigieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdArtKorrigieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblArtProbleme As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxBillingAttributProbleme As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdBillingAttributProbleme As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblBillingAttributProbleme As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxShippingAttributProbleme As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdshippingAttributProbleme As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblshippingAttributProbleme As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblFortschritt As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxDoppelteKategorien As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdDoppelteKategorien As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblDoppelteKategorien As PureComponents.EntrySet.Controls.Label
    Friend WithEvents TabControl As PureComponents.EntrySet.Controls.TabControl
    Friend WithEvents TabPage_Artikel As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents TabPage_Bilder As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents TabPage_Kategorien As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents TabPage_Anschriften As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents grpBoxUngueltigeImage2Medien As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdArticleImage2MedienVerweis As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblArticleImage2MedienVerweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxUngueltigeVar2Image As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdUngueltigeVar2Image As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblUngueltigeVar2Image As PureComponents.EntrySet.Controls.Label
    Friend WithEvents TabPage_Kunden As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents grpBoxKundenDebit As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdLeereBankdaten As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblLeereBankdaten As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lbldoppelteBankdaten As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxArtikel_nicht_in_Blattkategorie As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblArtikel_nicht_in_Blattkategorie As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxStandardvariante As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdStandardvariante As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblStandardvariante As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxNoUserAddresses As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblNoUserAddresses As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdNoUserAddresses As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdProtokollordner_öffnen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents grpBoxFalscheDefaultBillingAddress As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdFalscheDefaultBillingAddress As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblFalscheDefaultBillingAddress As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxFalscheDefaultshippingAddress As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdFalscheDefaultshippingAddress As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblFalscheDefaultshippingAddress As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxNoBillingAddress As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdNoBillingAddress As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblNoBillingAddress As PureComponents.EntrySet.Controls.Label
    Friend WithEvents TabPageVorgang As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents grpBoxVorgangPaypal As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmds_payment_paypal_plus_payment_instruction As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lbls_payment_paypal_plus_payment_instruction As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmds_plugin_paypal_installments_financing As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lbls_plugin_paypal_installments_financing As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmds_payment_paypal_plus_payment_instructionFieldCollation As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lbls_payment_paypal_plus_payment_instruction_Fieldcollation As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmds_plugin_paypal_installments_financingFieldCollation As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lbls_plugin_paypal_installments_financingFieldCollation As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxStandardvarianteinaktiv As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdStandardvarianteInaktiv As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblStandardvarianteInaktiv As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxNoFirstnameLastNameSalutation As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdNoFirstnameLastNameSalutation As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblNoFirstnameLastNameSalutation As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxVorschaubild As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblVorschaubild As PureComponents.EntrySet.Controls.Label
    Friend WithEvents LblRechtsUnten As Label
End Class
