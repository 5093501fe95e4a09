' Partial form class that declares this settings window's button, edit box, labels and combo
' boxes, plus three per-instance strings that start empty; the constructor builds the controls and
' Dispose releases the components container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEinstSyncAdresseAllgemein
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents cmdBKtoNrFeldzuweisung As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtBKtoNrFeldzuweisung As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblBKtoNrFeldzuweisung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBKtoNrVorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lbllblBKtoNrVorschau_Text As PureComponents.EntrySet.Controls.Label
    Friend WithEvents ComboBPVorschauDemoAspNr As ComboBox
    Friend WithEvents ComboBPVorschauDemoAnsNr As ComboBox
    Friend WithEvents ComboBPVorschauDemoAdrNr As ComboBox
    Friend WithEvents ComboBPAnspSelFeld_RE As ComboBox
    Friend WithEvents ComboBPAnspSelFeld_LI As ComboBox
    Friend WithEvents ComboBPAdrSelFeld As ComboBox

    Dim AktuelleDemoAdrNr As String = ""
    Dim AktuelleDemoAnsNr As String = ""
    Dim AktuelleDemoAspNr As String = ""

    ''' <summary>
    ''' InitializeComponent runs first so the declared controls exist before the form is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes base disposal run even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, when it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
