' Declares the controls, constructor and disposal of a Windows Forms dialog made of PureComponents
' edit boxes, labels and check box, WinForms combo boxes, a button and a timer. The constructor
' builds the controls through InitializeComponent, and Dispose releases the components container
' before the base form. Each WithEvents field lets event handlers bind to its control. Two private
' fields hold one Control reference and an ArrayList of controls, and all instance members of the
' form share them.
Imports MySql.Data.MySqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any member reads a control field, because every
    ''' WithEvents field is Nothing until a control is assigned to it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs MyBase.Dispose even if disposing the container throws, so the
        ' form's own handle and resources are still released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects such
            ' as the container must not be touched. The Nothing check covers a form whose
            ' container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a control to a WithEvents field also attaches any handler declared with Handles
    ''' for that field. Friend access lets any code in the same assembly reach the control.
    ''' </summary>
    Friend WithEvents cmdVKPreisgruppePREIS As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblVerkaufspreisgruppe As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblPriceGroup As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblPreis_Basis As PureComponents.EntrySet.Controls.Label
    ''' <summary>
    ''' The edit boxes come in parallel sets with suffixes 0 to 9 plus one unnumbered box, here and
    ''' again in the block further down.
    ''' </summary>
    Friend WithEvents txtSWPricePSEUDO9 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO8 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO7 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO6 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO5 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO4 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO3 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO2 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO1 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO0 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPricePSEUDO As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPRICE As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPRICETO As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPRICEFROM As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblPseudopreis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSWPricePercent As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblSelFeldPseudopreis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSWPriceLiveBis As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceLiveVon As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblSWPriceLiveVon As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSWPriceLive As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblSWPriceLive As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblSWPriceLiveBis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblLiveshoppingHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkArtikLiveshoppingAktiv As PureComponents.EntrySet.Controls.CheckBox
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can update
    ''' controls without Invoke.
    ''' </summary>
    Friend WithEvents Timer_VorschauDemoNr As System.Windows.Forms.Timer
    Friend WithEvents ComboBPVorschauDemoArtikNr As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPriceGroup As System.Windows.Forms.ComboBox
    Friend WithEvents ComboVerkaufspreisgruppe As System.Windows.Forms.ComboBox
    Friend WithEvents ComboSelFeldPseudopreis As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl30TagePreis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSWPriceRegulation As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation0 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation1 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation2 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation3 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation4 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation5 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation6 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation7 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation8 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSWPriceRegulation9 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents CmdPrüfen As System.Windows.Forms.Button
    Friend WithEvents lblVorschautext As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these fields Private. AktuellesControl starts as Nothing.
    ''' AlleControls is a non-generic ArrayList, so its items come back as Object and need a cast to
    ''' Control.
    ''' </summary>
    Dim AktuellesControl As Control
    Dim AlleControls As New ArrayList

End Class
