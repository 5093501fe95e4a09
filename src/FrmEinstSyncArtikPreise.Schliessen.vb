' When the form closes, it logs that the module is being left. It then stores its settings as
' application parameters: the preview demo article number, the form fields via FelderSpeichern,
' the used price identifiers, and the live-shopping flag.
#Region "Imports"
Imports System.IO.Path
Imports System.Net.Mail
Imports System.Runtime.InteropServices.ComTypes
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Office.Interop

#End Region

''' <summary>
''' Partial-Class: Einstellungen->Synchronisation-Artikel Preise
''' </summary>
Partial Public Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

    Private Sub FrmEinstSyncArtikelStaffelpreise_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Preise wird verlassen", 999)

        ' Stored as a string parameter taken from the combo box's current text, whether typed or
        ' selected.
        FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, ComboBPVorschauDemoArtikNr.Text, "APPPARAMETER", Nothing)
        'Felder speichern
        FelderSpeichern()

        'Indentifier Prices in Datenbank schreiben
        UsedIdentifiers_swprice_setzen()


        'Felder speichern
        If chkArtikLiveshoppingAktiv.Checked = True Then
            ' Both branches write the flag, so every close saves the checkbox's current state as
            ' an explicit True or False.
            FBSetProgrammParameter("ARTIKLIVESHOPPINGAKTIV", FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
        Else
            FBSetProgrammParameter("ARTIKLIVESHOPPINGAKTIV", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        End If

    End Sub

End Class
