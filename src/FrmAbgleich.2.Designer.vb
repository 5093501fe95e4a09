Imports PureComponents.EntrySet
Partial Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    Friend WithEvents DGVSyncUpload As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents DGVSyncBestellungen As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents Divider As PureComponents.EntrySet.Controls.Divider
    Friend WithEvents lblLtzSyncBestellungen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents PBarBestellungen As System.Windows.Forms.ProgressBar
    Friend WithEvents lblNächsterSyncBestellungen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents ILPlay As System.Windows.Forms.ImageList
    Friend WithEvents lblSyncStatusBestellungen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdDBSync As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblSyncStatusUpload As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblNächsterSyncUpload As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblLtzSyncUpload As PureComponents.EntrySet.Controls.Label
    Friend WithEvents PBarUpload As System.Windows.Forms.ProgressBar
    Friend WithEvents PBoxCS As System.Windows.Forms.PictureBox
    Friend WithEvents BGWUP_ArtikelKategorien As System.ComponentModel.BackgroundWorker
    Friend WithEvents ImageListDGVFarben As System.Windows.Forms.ImageList
    Friend WithEvents BGWUP_Artikel As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGWUP_Adresse As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGWUP_LagerUndUmsatz As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdPlayUpload As System.Windows.Forms.Button
    Friend WithEvents TimerAbgleichen As System.Windows.Forms.Timer
    Friend WithEvents cmdPlayBestellungen As System.Windows.Forms.Button
    Friend WithEvents BGWDown_Adresse As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdAdrDublette As PureComponents.EntrySet.Controls.Button
    Friend WithEvents grpBoxBestellungen As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents GrpBoxArtikel As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents BGWDown_Order As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGWDown_Versandstatus As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGWDown_Bestellungstatus As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGWDown_Bezahlstatus As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblFTPQueue_Count As PureComponents.EntrySet.Controls.Label
    Friend WithEvents BGWUP_Adresse52 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGWUP_IndivPreise As System.ComponentModel.BackgroundWorker
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdSyncBestellungen As System.Windows.Forms.Button
    Friend WithEvents cmdSyncUpload As System.Windows.Forms.Button
    Friend WithEvents cmdDiag As System.Windows.Forms.Button
End Class
