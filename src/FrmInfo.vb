''' <summary>
''' About box: program, versions and licence.
''' </summary>
Public Class FrmInfo

    Private Sub FrmInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Infotext As String = My.Application.Info.Title & vbNewLine & "Version: " & GetProgrammversion(True) & vbNewLine & My.Application.Info.Copyright & vbNewLine & vbNewLine
        Infotext &= "Shop Version: " & SWversionString & vbNewLine
        Infotext &= "Anmeldung: " & FrmHauptForm.lblToolStripStatusAnmeldestatus.Text & vbNewLine
        ' Demo mode is shown when the licence object reports a demo or the global Lizenz flag is
        ' False. Otherwise the customer and the end date are shown as a short date.
        If SCSWFlexLizenz.IST_DEMOVERSION Or Not Lizenz Then
            Infotext &= "Keine gültige Lizenz - DEMO Modus."
        Else
            Infotext &= "Lizenz für: " & SCSWFlexLizenz.KDName & " (" & SCSWFlexLizenz.KDNr & ") bis " & SCSWFlexLizenz.LizenzEndeDatum.ToShortDateString
        End If
        lblInfo.Text = Infotext
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Close()
    End Sub
End Class
