<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncVorgangSonderArtNr
    Inherits System.Windows.Forms.Form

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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim lblHinweis_Style1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim lblHinweis_Style2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstSyncVorgangSonderArtNr))
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lblArtNr_Style1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim lblMenge_Style1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim lblPreis_Style1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle7 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle8 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip4 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel4 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle4 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle4 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle9 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle10 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip5 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel5 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle5 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle5 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lbl1_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim lbl2_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle11 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle12 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip6 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel6 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle6 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle6 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle13 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle14 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip7 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel7 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle7 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle7 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle15 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle16 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip8 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel8 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle8 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle8 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lbl3_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle17 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle18 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip9 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel9 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle9 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle9 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle19 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle20 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip10 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel10 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle10 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle10 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle21 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle22 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip11 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel11 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle11 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle11 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lbl4_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle23 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle24 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip12 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel12 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle12 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle12 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle25 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle26 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip13 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel13 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle13 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle13 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle27 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle28 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip14 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel14 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle14 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle14 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lbl5_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle29 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle30 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip15 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel15 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle15 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle15 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle31 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle32 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip16 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel16 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle16 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle16 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle33 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle34 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip17 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel17 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle17 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle17 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lbl6_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle35 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle36 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip18 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel18 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle18 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle18 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle37 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle38 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip19 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel19 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle19 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle19 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle39 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle40 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip20 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel20 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle20 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle20 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lbl7_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle41 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle42 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip21 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel21 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle21 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle21 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle43 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle44 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip22 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel22 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle22 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle22 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle45 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle46 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip23 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel23 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle23 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle23 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lbl8_Style As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle47 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle48 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip24 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel24 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle24 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle24 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim lblVorschau_Style1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim cmdLL_FX_Style1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim cmdVorgabe_Style1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim MarkStyle49 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle50 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip25 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel25 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle25 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle25 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblBPVorschauDemoOrderNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl1 = New PureComponents.EntrySet.Controls.Label()
        Me.lblArtNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblMenge = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtMenge1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtPreis1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblPreis = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtPreis2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtMenge2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl2 = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtPreis3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtMenge3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl3 = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtPreis4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtMenge4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl4 = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtPreis5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtMenge5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl5 = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtPreis6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtMenge6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl6 = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtPreis7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtMenge7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl7 = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtPreis8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSonderArtMenge8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lbl8 = New PureComponents.EntrySet.Controls.Label()
        Me.txtSonderArtNr8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblVorschau = New PureComponents.EntrySet.Controls.Label()
        Me.cmdLL_FX = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVorgabe = New PureComponents.EntrySet.Controls.Button()
        Me.txtVorgabe = New PureComponents.EntrySet.Controls.EditBox()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        Me.ComboSWVorschauDemoOrderNr = New System.Windows.Forms.ComboBox()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoOrderNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPreis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtPreis8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtMenge8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSonderArtNr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVorgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVorgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.ComboSWVorschauDemoOrderNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoOrderNr)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(683, 41)
        Me.PanelOben.TabIndex = 0
        '
        'lblBPVorschauDemoOrderNr
        '
        Me.lblBPVorschauDemoOrderNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoOrderNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoOrderNr.Location = New System.Drawing.Point(258, 11)
        Me.lblBPVorschauDemoOrderNr.Name = "lblBPVorschauDemoOrderNr"
        Me.lblBPVorschauDemoOrderNr.Size = New System.Drawing.Size(147, 20)
        lblHinweis_Style1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoOrderNr.Style = lblHinweis_Style1
        Me.lblBPVorschauDemoOrderNr.TabIndex = 1
        Me.lblBPVorschauDemoOrderNr.TabStop = False
        Me.lblBPVorschauDemoOrderNr.Text = "OrderID für Vorschaudaten"
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(240, 24)
        Me.lblHeadline.TabIndex = 0
        Me.lblHeadline.Text = "besondere Artikelnummern"
        '
        'lblHinweis
        '
        Me.lblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(12, 47)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(659, 37)
        lblHinweis_Style2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        lblHinweis_Style2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = lblHinweis_Style2
        Me.lblHinweis.TabIndex = 1
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = resources.GetString("lblHinweis.Text")
        '
        'txtSonderArtNr1
        '
        Me.txtSonderArtNr1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr1.Description = Nothing
        Me.txtSonderArtNr1.HintText = ""
        Me.txtSonderArtNr1.LeftMark.Style = MarkStyle1
        Me.txtSonderArtNr1.Location = New System.Drawing.Point(40, 149)
        Me.txtSonderArtNr1.Name = "txtSonderArtNr1"
        Me.txtSonderArtNr1.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr1.ScreenTip = ScreenTip1
        Me.txtSonderArtNr1.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr1.StickyLabel = StickyLabel1
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtSonderArtNr1.Style = EditBoxStyle1
        Me.txtSonderArtNr1.TabIndex = 2
        '
        'lbl1
        '
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.ForeColor = System.Drawing.Color.Black
        Me.lbl1.Location = New System.Drawing.Point(14, 149)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(20, 20)
        lbl1_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Style = lbl1_Style
        Me.lbl1.TabIndex = 4
        Me.lbl1.TabStop = False
        Me.lbl1.Text = "1"
        '
        'lblArtNr
        '
        Me.lblArtNr.BackColor = System.Drawing.Color.Transparent
        Me.lblArtNr.ForeColor = System.Drawing.Color.Black
        Me.lblArtNr.Location = New System.Drawing.Point(40, 123)
        Me.lblArtNr.Name = "lblArtNr"
        Me.lblArtNr.Size = New System.Drawing.Size(118, 20)
        lblArtNr_Style1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtNr.Style = lblArtNr_Style1
        Me.lblArtNr.TabIndex = 5
        Me.lblArtNr.TabStop = False
        Me.lblArtNr.Text = "Artikelnummer"
        '
        'lblMenge
        '
        Me.lblMenge.BackColor = System.Drawing.Color.Transparent
        Me.lblMenge.ForeColor = System.Drawing.Color.Black
        Me.lblMenge.Location = New System.Drawing.Point(226, 123)
        Me.lblMenge.Name = "lblMenge"
        Me.lblMenge.Size = New System.Drawing.Size(46, 20)
        lblMenge_Style1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMenge.Style = lblMenge_Style1
        Me.lblMenge.TabIndex = 8
        Me.lblMenge.TabStop = False
        Me.lblMenge.Text = "Menge"
        '
        'txtSonderArtMenge1
        '
        Me.txtSonderArtMenge1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge1.Description = Nothing
        Me.txtSonderArtMenge1.HintText = ""
        Me.txtSonderArtMenge1.LeftMark.Style = MarkStyle3
        Me.txtSonderArtMenge1.Location = New System.Drawing.Point(226, 149)
        Me.txtSonderArtMenge1.Name = "txtSonderArtMenge1"
        Me.txtSonderArtMenge1.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge1.ScreenTip = ScreenTip2
        Me.txtSonderArtMenge1.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge1.StickyLabel = StickyLabel2
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtSonderArtMenge1.Style = EditBoxStyle2
        Me.txtSonderArtMenge1.TabIndex = 9
        '
        'txtSonderArtPreis1
        '
        Me.txtSonderArtPreis1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis1.Description = Nothing
        Me.txtSonderArtPreis1.HintText = ""
        Me.txtSonderArtPreis1.LeftMark.Style = MarkStyle5
        Me.txtSonderArtPreis1.Location = New System.Drawing.Point(412, 149)
        Me.txtSonderArtPreis1.Name = "txtSonderArtPreis1"
        Me.txtSonderArtPreis1.RightMark.Style = MarkStyle6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis1.ScreenTip = ScreenTip3
        Me.txtSonderArtPreis1.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis1.StickyLabel = StickyLabel3
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.txtSonderArtPreis1.Style = EditBoxStyle3
        Me.txtSonderArtPreis1.TabIndex = 11
        '
        'lblPreis
        '
        Me.lblPreis.BackColor = System.Drawing.Color.Transparent
        Me.lblPreis.ForeColor = System.Drawing.Color.Black
        Me.lblPreis.Location = New System.Drawing.Point(412, 123)
        Me.lblPreis.Name = "lblPreis"
        Me.lblPreis.Size = New System.Drawing.Size(46, 20)
        lblPreis_Style1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreis.Style = lblPreis_Style1
        Me.lblPreis.TabIndex = 12
        Me.lblPreis.TabStop = False
        Me.lblPreis.Text = "Preis"
        '
        'txtSonderArtPreis2
        '
        Me.txtSonderArtPreis2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis2.Description = Nothing
        Me.txtSonderArtPreis2.HintText = ""
        Me.txtSonderArtPreis2.LeftMark.Style = MarkStyle7
        Me.txtSonderArtPreis2.Location = New System.Drawing.Point(412, 175)
        Me.txtSonderArtPreis2.Name = "txtSonderArtPreis2"
        Me.txtSonderArtPreis2.RightMark.Style = MarkStyle8
        ScreenTip4.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip4.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip4.FadeColor = System.Drawing.Color.White
        ScreenTip4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip4.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis2.ScreenTip = ScreenTip4
        Me.txtSonderArtPreis2.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis2.StickyLabel = StickyLabel4
        EditBoxStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle4.FadeColor = System.Drawing.Color.White
        EditBoxStyle4.ProgressStyle = ControlProgressStyle4
        Me.txtSonderArtPreis2.Style = EditBoxStyle4
        Me.txtSonderArtPreis2.TabIndex = 16
        '
        'txtSonderArtMenge2
        '
        Me.txtSonderArtMenge2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge2.Description = Nothing
        Me.txtSonderArtMenge2.HintText = ""
        Me.txtSonderArtMenge2.LeftMark.Style = MarkStyle9
        Me.txtSonderArtMenge2.Location = New System.Drawing.Point(226, 175)
        Me.txtSonderArtMenge2.Name = "txtSonderArtMenge2"
        Me.txtSonderArtMenge2.RightMark.Style = MarkStyle10
        ScreenTip5.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip5.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip5.FadeColor = System.Drawing.Color.White
        ScreenTip5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip5.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge2.ScreenTip = ScreenTip5
        Me.txtSonderArtMenge2.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge2.StickyLabel = StickyLabel5
        EditBoxStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle5.FadeColor = System.Drawing.Color.White
        EditBoxStyle5.ProgressStyle = ControlProgressStyle5
        Me.txtSonderArtMenge2.Style = EditBoxStyle5
        Me.txtSonderArtMenge2.TabIndex = 15
        '
        'lbl2
        '
        Me.lbl2.BackColor = System.Drawing.Color.Transparent
        Me.lbl2.ForeColor = System.Drawing.Color.Black
        Me.lbl2.Location = New System.Drawing.Point(14, 175)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(20, 20)
        lbl2_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Style = lbl2_Style
        Me.lbl2.TabIndex = 14
        Me.lbl2.TabStop = False
        Me.lbl2.Text = "2"
        '
        'txtSonderArtNr2
        '
        Me.txtSonderArtNr2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr2.Description = Nothing
        Me.txtSonderArtNr2.HintText = ""
        Me.txtSonderArtNr2.LeftMark.Style = MarkStyle11
        Me.txtSonderArtNr2.Location = New System.Drawing.Point(40, 175)
        Me.txtSonderArtNr2.Name = "txtSonderArtNr2"
        Me.txtSonderArtNr2.RightMark.Style = MarkStyle12
        ScreenTip6.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip6.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip6.FadeColor = System.Drawing.Color.White
        ScreenTip6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip6.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr2.ScreenTip = ScreenTip6
        Me.txtSonderArtNr2.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr2.StickyLabel = StickyLabel6
        EditBoxStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle6.FadeColor = System.Drawing.Color.White
        EditBoxStyle6.ProgressStyle = ControlProgressStyle6
        Me.txtSonderArtNr2.Style = EditBoxStyle6
        Me.txtSonderArtNr2.TabIndex = 13
        '
        'txtSonderArtPreis3
        '
        Me.txtSonderArtPreis3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis3.Description = Nothing
        Me.txtSonderArtPreis3.HintText = ""
        Me.txtSonderArtPreis3.LeftMark.Style = MarkStyle13
        Me.txtSonderArtPreis3.Location = New System.Drawing.Point(412, 201)
        Me.txtSonderArtPreis3.Name = "txtSonderArtPreis3"
        Me.txtSonderArtPreis3.RightMark.Style = MarkStyle14
        ScreenTip7.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip7.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip7.FadeColor = System.Drawing.Color.White
        ScreenTip7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip7.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis3.ScreenTip = ScreenTip7
        Me.txtSonderArtPreis3.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis3.StickyLabel = StickyLabel7
        EditBoxStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle7.FadeColor = System.Drawing.Color.White
        EditBoxStyle7.ProgressStyle = ControlProgressStyle7
        Me.txtSonderArtPreis3.Style = EditBoxStyle7
        Me.txtSonderArtPreis3.TabIndex = 20
        '
        'txtSonderArtMenge3
        '
        Me.txtSonderArtMenge3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge3.Description = Nothing
        Me.txtSonderArtMenge3.HintText = ""
        Me.txtSonderArtMenge3.LeftMark.Style = MarkStyle15
        Me.txtSonderArtMenge3.Location = New System.Drawing.Point(226, 201)
        Me.txtSonderArtMenge3.Name = "txtSonderArtMenge3"
        Me.txtSonderArtMenge3.RightMark.Style = MarkStyle16
        ScreenTip8.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip8.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip8.FadeColor = System.Drawing.Color.White
        ScreenTip8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip8.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge3.ScreenTip = ScreenTip8
        Me.txtSonderArtMenge3.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge3.StickyLabel = StickyLabel8
        EditBoxStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle8.FadeColor = System.Drawing.Color.White
        EditBoxStyle8.ProgressStyle = ControlProgressStyle8
        Me.txtSonderArtMenge3.Style = EditBoxStyle8
        Me.txtSonderArtMenge3.TabIndex = 19
        '
        'lbl3
        '
        Me.lbl3.BackColor = System.Drawing.Color.Transparent
        Me.lbl3.ForeColor = System.Drawing.Color.Black
        Me.lbl3.Location = New System.Drawing.Point(14, 201)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(20, 20)
        lbl3_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.Style = lbl3_Style
        Me.lbl3.TabIndex = 18
        Me.lbl3.TabStop = False
        Me.lbl3.Text = "3"
        '
        'txtSonderArtNr3
        '
        Me.txtSonderArtNr3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr3.Description = Nothing
        Me.txtSonderArtNr3.HintText = ""
        Me.txtSonderArtNr3.LeftMark.Style = MarkStyle17
        Me.txtSonderArtNr3.Location = New System.Drawing.Point(40, 201)
        Me.txtSonderArtNr3.Name = "txtSonderArtNr3"
        Me.txtSonderArtNr3.RightMark.Style = MarkStyle18
        ScreenTip9.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip9.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip9.FadeColor = System.Drawing.Color.White
        ScreenTip9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip9.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr3.ScreenTip = ScreenTip9
        Me.txtSonderArtNr3.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr3.StickyLabel = StickyLabel9
        EditBoxStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle9.FadeColor = System.Drawing.Color.White
        EditBoxStyle9.ProgressStyle = ControlProgressStyle9
        Me.txtSonderArtNr3.Style = EditBoxStyle9
        Me.txtSonderArtNr3.TabIndex = 17
        '
        'txtSonderArtPreis4
        '
        Me.txtSonderArtPreis4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis4.Description = Nothing
        Me.txtSonderArtPreis4.HintText = ""
        Me.txtSonderArtPreis4.LeftMark.Style = MarkStyle19
        Me.txtSonderArtPreis4.Location = New System.Drawing.Point(412, 227)
        Me.txtSonderArtPreis4.Name = "txtSonderArtPreis4"
        Me.txtSonderArtPreis4.RightMark.Style = MarkStyle20
        ScreenTip10.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip10.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip10.FadeColor = System.Drawing.Color.White
        ScreenTip10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip10.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis4.ScreenTip = ScreenTip10
        Me.txtSonderArtPreis4.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis4.StickyLabel = StickyLabel10
        EditBoxStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle10.FadeColor = System.Drawing.Color.White
        EditBoxStyle10.ProgressStyle = ControlProgressStyle10
        Me.txtSonderArtPreis4.Style = EditBoxStyle10
        Me.txtSonderArtPreis4.TabIndex = 24
        '
        'txtSonderArtMenge4
        '
        Me.txtSonderArtMenge4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge4.Description = Nothing
        Me.txtSonderArtMenge4.HintText = ""
        Me.txtSonderArtMenge4.LeftMark.Style = MarkStyle21
        Me.txtSonderArtMenge4.Location = New System.Drawing.Point(226, 227)
        Me.txtSonderArtMenge4.Name = "txtSonderArtMenge4"
        Me.txtSonderArtMenge4.RightMark.Style = MarkStyle22
        ScreenTip11.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip11.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip11.FadeColor = System.Drawing.Color.White
        ScreenTip11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip11.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge4.ScreenTip = ScreenTip11
        Me.txtSonderArtMenge4.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge4.StickyLabel = StickyLabel11
        EditBoxStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle11.FadeColor = System.Drawing.Color.White
        EditBoxStyle11.ProgressStyle = ControlProgressStyle11
        Me.txtSonderArtMenge4.Style = EditBoxStyle11
        Me.txtSonderArtMenge4.TabIndex = 23
        '
        'lbl4
        '
        Me.lbl4.BackColor = System.Drawing.Color.Transparent
        Me.lbl4.ForeColor = System.Drawing.Color.Black
        Me.lbl4.Location = New System.Drawing.Point(14, 227)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(20, 20)
        lbl4_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.Style = lbl4_Style
        Me.lbl4.TabIndex = 22
        Me.lbl4.TabStop = False
        Me.lbl4.Text = "4"
        '
        'txtSonderArtNr4
        '
        Me.txtSonderArtNr4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr4.Description = Nothing
        Me.txtSonderArtNr4.HintText = ""
        Me.txtSonderArtNr4.LeftMark.Style = MarkStyle23
        Me.txtSonderArtNr4.Location = New System.Drawing.Point(40, 227)
        Me.txtSonderArtNr4.Name = "txtSonderArtNr4"
        Me.txtSonderArtNr4.RightMark.Style = MarkStyle24
        ScreenTip12.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip12.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip12.FadeColor = System.Drawing.Color.White
        ScreenTip12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip12.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr4.ScreenTip = ScreenTip12
        Me.txtSonderArtNr4.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr4.StickyLabel = StickyLabel12
        EditBoxStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle12.FadeColor = System.Drawing.Color.White
        EditBoxStyle12.ProgressStyle = ControlProgressStyle12
        Me.txtSonderArtNr4.Style = EditBoxStyle12
        Me.txtSonderArtNr4.TabIndex = 21
        '
        'txtSonderArtPreis5
        '
        Me.txtSonderArtPreis5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis5.Description = Nothing
        Me.txtSonderArtPreis5.HintText = ""
        Me.txtSonderArtPreis5.LeftMark.Style = MarkStyle25
        Me.txtSonderArtPreis5.Location = New System.Drawing.Point(412, 253)
        Me.txtSonderArtPreis5.Name = "txtSonderArtPreis5"
        Me.txtSonderArtPreis5.RightMark.Style = MarkStyle26
        ScreenTip13.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip13.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip13.FadeColor = System.Drawing.Color.White
        ScreenTip13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip13.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis5.ScreenTip = ScreenTip13
        Me.txtSonderArtPreis5.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis5.StickyLabel = StickyLabel13
        EditBoxStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle13.FadeColor = System.Drawing.Color.White
        EditBoxStyle13.ProgressStyle = ControlProgressStyle13
        Me.txtSonderArtPreis5.Style = EditBoxStyle13
        Me.txtSonderArtPreis5.TabIndex = 28
        '
        'txtSonderArtMenge5
        '
        Me.txtSonderArtMenge5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge5.Description = Nothing
        Me.txtSonderArtMenge5.HintText = ""
        Me.txtSonderArtMenge5.LeftMark.Style = MarkStyle27
        Me.txtSonderArtMenge5.Location = New System.Drawing.Point(226, 253)
        Me.txtSonderArtMenge5.Name = "txtSonderArtMenge5"
        Me.txtSonderArtMenge5.RightMark.Style = MarkStyle28
        ScreenTip14.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip14.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip14.FadeColor = System.Drawing.Color.White
        ScreenTip14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip14.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge5.ScreenTip = ScreenTip14
        Me.txtSonderArtMenge5.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge5.StickyLabel = StickyLabel14
        EditBoxStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle14.FadeColor = System.Drawing.Color.White
        EditBoxStyle14.ProgressStyle = ControlProgressStyle14
        Me.txtSonderArtMenge5.Style = EditBoxStyle14
        Me.txtSonderArtMenge5.TabIndex = 27
        '
        'lbl5
        '
        Me.lbl5.BackColor = System.Drawing.Color.Transparent
        Me.lbl5.ForeColor = System.Drawing.Color.Black
        Me.lbl5.Location = New System.Drawing.Point(14, 253)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(20, 20)
        lbl5_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5.Style = lbl5_Style
        Me.lbl5.TabIndex = 26
        Me.lbl5.TabStop = False
        Me.lbl5.Text = "5"
        '
        'txtSonderArtNr5
        '
        Me.txtSonderArtNr5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr5.Description = Nothing
        Me.txtSonderArtNr5.HintText = ""
        Me.txtSonderArtNr5.LeftMark.Style = MarkStyle29
        Me.txtSonderArtNr5.Location = New System.Drawing.Point(40, 253)
        Me.txtSonderArtNr5.Name = "txtSonderArtNr5"
        Me.txtSonderArtNr5.RightMark.Style = MarkStyle30
        ScreenTip15.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip15.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip15.FadeColor = System.Drawing.Color.White
        ScreenTip15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip15.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr5.ScreenTip = ScreenTip15
        Me.txtSonderArtNr5.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr5.StickyLabel = StickyLabel15
        EditBoxStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle15.FadeColor = System.Drawing.Color.White
        EditBoxStyle15.ProgressStyle = ControlProgressStyle15
        Me.txtSonderArtNr5.Style = EditBoxStyle15
        Me.txtSonderArtNr5.TabIndex = 25
        '
        'txtSonderArtPreis6
        '
        Me.txtSonderArtPreis6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis6.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis6.Description = Nothing
        Me.txtSonderArtPreis6.HintText = ""
        Me.txtSonderArtPreis6.LeftMark.Style = MarkStyle31
        Me.txtSonderArtPreis6.Location = New System.Drawing.Point(412, 279)
        Me.txtSonderArtPreis6.Name = "txtSonderArtPreis6"
        Me.txtSonderArtPreis6.RightMark.Style = MarkStyle32
        ScreenTip16.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip16.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip16.FadeColor = System.Drawing.Color.White
        ScreenTip16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip16.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis6.ScreenTip = ScreenTip16
        Me.txtSonderArtPreis6.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis6.StickyLabel = StickyLabel16
        EditBoxStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle16.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle16.FadeColor = System.Drawing.Color.White
        EditBoxStyle16.ProgressStyle = ControlProgressStyle16
        Me.txtSonderArtPreis6.Style = EditBoxStyle16
        Me.txtSonderArtPreis6.TabIndex = 32
        '
        'txtSonderArtMenge6
        '
        Me.txtSonderArtMenge6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge6.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge6.Description = Nothing
        Me.txtSonderArtMenge6.HintText = ""
        Me.txtSonderArtMenge6.LeftMark.Style = MarkStyle33
        Me.txtSonderArtMenge6.Location = New System.Drawing.Point(226, 279)
        Me.txtSonderArtMenge6.Name = "txtSonderArtMenge6"
        Me.txtSonderArtMenge6.RightMark.Style = MarkStyle34
        ScreenTip17.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip17.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip17.FadeColor = System.Drawing.Color.White
        ScreenTip17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip17.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge6.ScreenTip = ScreenTip17
        Me.txtSonderArtMenge6.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge6.StickyLabel = StickyLabel17
        EditBoxStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle17.FadeColor = System.Drawing.Color.White
        EditBoxStyle17.ProgressStyle = ControlProgressStyle17
        Me.txtSonderArtMenge6.Style = EditBoxStyle17
        Me.txtSonderArtMenge6.TabIndex = 31
        '
        'lbl6
        '
        Me.lbl6.BackColor = System.Drawing.Color.Transparent
        Me.lbl6.ForeColor = System.Drawing.Color.Black
        Me.lbl6.Location = New System.Drawing.Point(14, 279)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(20, 20)
        lbl6_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.Style = lbl6_Style
        Me.lbl6.TabIndex = 30
        Me.lbl6.TabStop = False
        Me.lbl6.Text = "6"
        '
        'txtSonderArtNr6
        '
        Me.txtSonderArtNr6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr6.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr6.Description = Nothing
        Me.txtSonderArtNr6.HintText = ""
        Me.txtSonderArtNr6.LeftMark.Style = MarkStyle35
        Me.txtSonderArtNr6.Location = New System.Drawing.Point(40, 279)
        Me.txtSonderArtNr6.Name = "txtSonderArtNr6"
        Me.txtSonderArtNr6.RightMark.Style = MarkStyle36
        ScreenTip18.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip18.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip18.FadeColor = System.Drawing.Color.White
        ScreenTip18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip18.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr6.ScreenTip = ScreenTip18
        Me.txtSonderArtNr6.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr6.StickyLabel = StickyLabel18
        EditBoxStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle18.FadeColor = System.Drawing.Color.White
        EditBoxStyle18.ProgressStyle = ControlProgressStyle18
        Me.txtSonderArtNr6.Style = EditBoxStyle18
        Me.txtSonderArtNr6.TabIndex = 29
        '
        'txtSonderArtPreis7
        '
        Me.txtSonderArtPreis7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis7.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis7.Description = Nothing
        Me.txtSonderArtPreis7.HintText = ""
        Me.txtSonderArtPreis7.LeftMark.Style = MarkStyle37
        Me.txtSonderArtPreis7.Location = New System.Drawing.Point(412, 305)
        Me.txtSonderArtPreis7.Name = "txtSonderArtPreis7"
        Me.txtSonderArtPreis7.RightMark.Style = MarkStyle38
        ScreenTip19.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip19.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip19.FadeColor = System.Drawing.Color.White
        ScreenTip19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip19.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis7.ScreenTip = ScreenTip19
        Me.txtSonderArtPreis7.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis7.StickyLabel = StickyLabel19
        EditBoxStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle19.FadeColor = System.Drawing.Color.White
        EditBoxStyle19.ProgressStyle = ControlProgressStyle19
        Me.txtSonderArtPreis7.Style = EditBoxStyle19
        Me.txtSonderArtPreis7.TabIndex = 36
        '
        'txtSonderArtMenge7
        '
        Me.txtSonderArtMenge7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge7.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge7.Description = Nothing
        Me.txtSonderArtMenge7.HintText = ""
        Me.txtSonderArtMenge7.LeftMark.Style = MarkStyle39
        Me.txtSonderArtMenge7.Location = New System.Drawing.Point(226, 305)
        Me.txtSonderArtMenge7.Name = "txtSonderArtMenge7"
        Me.txtSonderArtMenge7.RightMark.Style = MarkStyle40
        ScreenTip20.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip20.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip20.FadeColor = System.Drawing.Color.White
        ScreenTip20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip20.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge7.ScreenTip = ScreenTip20
        Me.txtSonderArtMenge7.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge7.StickyLabel = StickyLabel20
        EditBoxStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle20.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle20.FadeColor = System.Drawing.Color.White
        EditBoxStyle20.ProgressStyle = ControlProgressStyle20
        Me.txtSonderArtMenge7.Style = EditBoxStyle20
        Me.txtSonderArtMenge7.TabIndex = 35
        '
        'lbl7
        '
        Me.lbl7.BackColor = System.Drawing.Color.Transparent
        Me.lbl7.ForeColor = System.Drawing.Color.Black
        Me.lbl7.Location = New System.Drawing.Point(14, 305)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(20, 20)
        lbl7_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl7.Style = lbl7_Style
        Me.lbl7.TabIndex = 34
        Me.lbl7.TabStop = False
        Me.lbl7.Text = "7"
        '
        'txtSonderArtNr7
        '
        Me.txtSonderArtNr7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr7.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr7.Description = Nothing
        Me.txtSonderArtNr7.HintText = ""
        Me.txtSonderArtNr7.LeftMark.Style = MarkStyle41
        Me.txtSonderArtNr7.Location = New System.Drawing.Point(40, 305)
        Me.txtSonderArtNr7.Name = "txtSonderArtNr7"
        Me.txtSonderArtNr7.RightMark.Style = MarkStyle42
        ScreenTip21.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip21.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip21.FadeColor = System.Drawing.Color.White
        ScreenTip21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip21.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr7.ScreenTip = ScreenTip21
        Me.txtSonderArtNr7.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr7.StickyLabel = StickyLabel21
        EditBoxStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle21.FadeColor = System.Drawing.Color.White
        EditBoxStyle21.ProgressStyle = ControlProgressStyle21
        Me.txtSonderArtNr7.Style = EditBoxStyle21
        Me.txtSonderArtNr7.TabIndex = 33
        '
        'txtSonderArtPreis8
        '
        Me.txtSonderArtPreis8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtPreis8.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtPreis8.Description = Nothing
        Me.txtSonderArtPreis8.HintText = ""
        Me.txtSonderArtPreis8.LeftMark.Style = MarkStyle43
        Me.txtSonderArtPreis8.Location = New System.Drawing.Point(412, 331)
        Me.txtSonderArtPreis8.Name = "txtSonderArtPreis8"
        Me.txtSonderArtPreis8.RightMark.Style = MarkStyle44
        ScreenTip22.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip22.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip22.FadeColor = System.Drawing.Color.White
        ScreenTip22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip22.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtPreis8.ScreenTip = ScreenTip22
        Me.txtSonderArtPreis8.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtPreis8.StickyLabel = StickyLabel22
        EditBoxStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle22.FadeColor = System.Drawing.Color.White
        EditBoxStyle22.ProgressStyle = ControlProgressStyle22
        Me.txtSonderArtPreis8.Style = EditBoxStyle22
        Me.txtSonderArtPreis8.TabIndex = 40
        '
        'txtSonderArtMenge8
        '
        Me.txtSonderArtMenge8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtMenge8.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtMenge8.Description = Nothing
        Me.txtSonderArtMenge8.HintText = ""
        Me.txtSonderArtMenge8.LeftMark.Style = MarkStyle45
        Me.txtSonderArtMenge8.Location = New System.Drawing.Point(226, 331)
        Me.txtSonderArtMenge8.Name = "txtSonderArtMenge8"
        Me.txtSonderArtMenge8.RightMark.Style = MarkStyle46
        ScreenTip23.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip23.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip23.FadeColor = System.Drawing.Color.White
        ScreenTip23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip23.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtMenge8.ScreenTip = ScreenTip23
        Me.txtSonderArtMenge8.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtMenge8.StickyLabel = StickyLabel23
        EditBoxStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle23.FadeColor = System.Drawing.Color.White
        EditBoxStyle23.ProgressStyle = ControlProgressStyle23
        Me.txtSonderArtMenge8.Style = EditBoxStyle23
        Me.txtSonderArtMenge8.TabIndex = 39
        '
        'lbl8
        '
        Me.lbl8.BackColor = System.Drawing.Color.Transparent
        Me.lbl8.ForeColor = System.Drawing.Color.Black
        Me.lbl8.Location = New System.Drawing.Point(14, 331)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(20, 20)
        lbl8_Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Style = lbl8_Style
        Me.lbl8.TabIndex = 38
        Me.lbl8.TabStop = False
        Me.lbl8.Text = "8"
        '
        'txtSonderArtNr8
        '
        Me.txtSonderArtNr8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderArtNr8.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSonderArtNr8.Description = Nothing
        Me.txtSonderArtNr8.HintText = ""
        Me.txtSonderArtNr8.LeftMark.Style = MarkStyle47
        Me.txtSonderArtNr8.Location = New System.Drawing.Point(40, 331)
        Me.txtSonderArtNr8.Name = "txtSonderArtNr8"
        Me.txtSonderArtNr8.RightMark.Style = MarkStyle48
        ScreenTip24.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip24.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip24.FadeColor = System.Drawing.Color.White
        ScreenTip24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip24.ForeColor = System.Drawing.Color.Black
        Me.txtSonderArtNr8.ScreenTip = ScreenTip24
        Me.txtSonderArtNr8.Size = New System.Drawing.Size(180, 20)
        Me.txtSonderArtNr8.StickyLabel = StickyLabel24
        EditBoxStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle24.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle24.FadeColor = System.Drawing.Color.White
        EditBoxStyle24.ProgressStyle = ControlProgressStyle24
        Me.txtSonderArtNr8.Style = EditBoxStyle24
        Me.txtSonderArtNr8.TabIndex = 37
        '
        'lblVorschau
        '
        Me.lblVorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblVorschau.ForeColor = System.Drawing.Color.Black
        Me.lblVorschau.Location = New System.Drawing.Point(109, 90)
        Me.lblVorschau.Name = "lblVorschau"
        Me.lblVorschau.Size = New System.Drawing.Size(143, 24)
        lblVorschau_Style1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        lblVorschau_Style1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschau.Style = lblVorschau_Style1
        Me.lblVorschau.TabIndex = 41
        Me.lblVorschau.TabStop = False
        Me.lblVorschau.Text = "Vorschau"
        '
        'cmdLL_FX
        '
        Me.cmdLL_FX.Description = Nothing
        Me.cmdLL_FX.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX.Location = New System.Drawing.Point(12, 90)
        Me.cmdLL_FX.Name = "cmdLL_FX"
        Me.cmdLL_FX.Size = New System.Drawing.Size(64, 24)
        cmdLL_FX_Style1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX.Style = cmdLL_FX_Style1
        Me.cmdLL_FX.TabIndex = 42
        '
        'cmdVorgabe
        '
        Me.cmdVorgabe.Description = Nothing
        Me.cmdVorgabe.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdVorgabe.Location = New System.Drawing.Point(598, 122)
        Me.cmdVorgabe.Name = "cmdVorgabe"
        Me.cmdVorgabe.Size = New System.Drawing.Size(57, 17)
        cmdVorgabe_Style1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVorgabe.Style = cmdVorgabe_Style1
        Me.cmdVorgabe.TabIndex = 43
        Me.cmdVorgabe.Text = "Vorgabe"
        '
        'txtVorgabe
        '
        Me.txtVorgabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVorgabe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVorgabe.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtVorgabe.Description = Nothing
        Me.txtVorgabe.HintText = ""
        Me.txtVorgabe.LeftMark.Style = MarkStyle49
        Me.txtVorgabe.Location = New System.Drawing.Point(598, 149)
        Me.txtVorgabe.Multiline = True
        Me.txtVorgabe.Name = "txtVorgabe"
        Me.txtVorgabe.ReadOnly = True
        Me.txtVorgabe.RightMark.Style = MarkStyle50
        ScreenTip25.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip25.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip25.FadeColor = System.Drawing.Color.White
        ScreenTip25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip25.ForeColor = System.Drawing.Color.Black
        Me.txtVorgabe.ScreenTip = ScreenTip25
        Me.txtVorgabe.Size = New System.Drawing.Size(42, 202)
        Me.txtVorgabe.StickyLabel = StickyLabel25
        EditBoxStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        EditBoxStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle25.FadeColor = System.Drawing.Color.White
        EditBoxStyle25.ProgressStyle = ControlProgressStyle25
        Me.txtVorgabe.Style = EditBoxStyle25
        Me.txtVorgabe.TabIndex = 44
        Me.txtVorgabe.Tag = "INDIREKT"
        Me.txtVorgabe.Visible = False
        '
        'Timer_VorschauDemoNr
        '
        Me.Timer_VorschauDemoNr.Interval = 300
        '
        'ComboSWVorschauDemoOrderNr
        '
        Me.ComboSWVorschauDemoOrderNr.FormattingEnabled = True
        Me.ComboSWVorschauDemoOrderNr.Location = New System.Drawing.Point(419, 12)
        Me.ComboSWVorschauDemoOrderNr.Name = "ComboSWVorschauDemoOrderNr"
        Me.ComboSWVorschauDemoOrderNr.Size = New System.Drawing.Size(221, 21)
        Me.ComboSWVorschauDemoOrderNr.TabIndex = 45
        '
        'FrmEinstSyncVorgangSonderArtNr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(683, 402)
        Me.Controls.Add(Me.txtVorgabe)
        Me.Controls.Add(Me.cmdVorgabe)
        Me.Controls.Add(Me.cmdLL_FX)
        Me.Controls.Add(Me.lblVorschau)
        Me.Controls.Add(Me.txtSonderArtPreis8)
        Me.Controls.Add(Me.txtSonderArtMenge8)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.txtSonderArtNr8)
        Me.Controls.Add(Me.txtSonderArtPreis7)
        Me.Controls.Add(Me.txtSonderArtMenge7)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.txtSonderArtNr7)
        Me.Controls.Add(Me.txtSonderArtPreis6)
        Me.Controls.Add(Me.txtSonderArtMenge6)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.txtSonderArtNr6)
        Me.Controls.Add(Me.txtSonderArtPreis5)
        Me.Controls.Add(Me.txtSonderArtMenge5)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.txtSonderArtNr5)
        Me.Controls.Add(Me.txtSonderArtPreis4)
        Me.Controls.Add(Me.txtSonderArtMenge4)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.txtSonderArtNr4)
        Me.Controls.Add(Me.txtSonderArtPreis3)
        Me.Controls.Add(Me.txtSonderArtMenge3)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.txtSonderArtNr3)
        Me.Controls.Add(Me.txtSonderArtPreis2)
        Me.Controls.Add(Me.txtSonderArtMenge2)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.txtSonderArtNr2)
        Me.Controls.Add(Me.lblPreis)
        Me.Controls.Add(Me.txtSonderArtPreis1)
        Me.Controls.Add(Me.txtSonderArtMenge1)
        Me.Controls.Add(Me.lblMenge)
        Me.Controls.Add(Me.lblArtNr)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.txtSonderArtNr1)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncVorgangSonderArtNr"
        Me.Text = "frmEinstSyncVorgangSondernummern"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoOrderNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPreis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtPreis8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtMenge8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSonderArtNr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVorgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVorgabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents txtSonderArtNr1 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBPVorschauDemoOrderNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblArtNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lbl1 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblPreis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtPreis1 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge1 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblMenge As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtPreis6 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge6 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lbl6 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtNr6 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtPreis5 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge5 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lbl5 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtNr5 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtPreis4 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge4 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lbl4 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtNr4 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtPreis3 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge3 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lbl3 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtNr3 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtPreis2 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge2 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lbl2 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtNr2 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtPreis8 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge8 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lbl8 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtNr8 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtPreis7 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSonderArtMenge7 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lbl7 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSonderArtNr7 As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblVorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLL_FX As PureComponents.EntrySet.Controls.Button
    Friend WithEvents Timer_VorschauDemoNr As Timer
    Friend WithEvents txtVorgabe As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdVorgabe As PureComponents.EntrySet.Controls.Button
    Friend WithEvents ComboSWVorschauDemoOrderNr As ComboBox
End Class
