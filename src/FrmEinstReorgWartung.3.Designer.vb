Imports PureComponents.EntrySet

Partial Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

End Class
