' Designer-side part of a form whose constructor builds its controls and whose Dispose releases
' the component container before the base form.
Option Explicit On
Imports PureComponents.EntrySet
Imports PureComponents.EntrySet.Lists
Imports PureComponents.EntrySet.Lists.Filter
Imports System.ComponentModel
Imports System.Threading
Imports PCS = PureComponents.EntrySet
Imports LL = combit.ListLabel19
Imports LL.KeyDefs

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Created with the form but not started here.
    ''' </summary>
    Dim StopUhr As New Stopwatch

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skips managed cleanup during finalization (disposing False) or when no container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally, so base disposal happens even if the container's Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
