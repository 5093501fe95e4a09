' Settings form for resetting shop synchronisation. Shown fills the fields from APPPARAMETER and
' FormClosing writes them back, so checkbox changes made by the buttons persist only when the form
' closes. The buttons pick a background image, clear the sync tables and restart their sequences,
' delete all shop categories and blank the shop ids on local categories, or force every article to
' be sent again. The category reset also triggers the sync reset, so it runs both sets of changes.
Imports System.IO
Imports BpNT
Imports PureComponents.EntrySet

Public Class FrmEinstReorgAllgemein

    ''' <summary>
    ''' Saves every form field to APPPARAMETER, pairing with the load in Shown.
    ''' </summary>
    Private Sub FrmEinstReorgZeiten_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Fields are filled in Shown, not here.
    ''' </summary>
    Private Sub FrmEinstReorgZeiten_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CmdSCOHINTERGRUNDBILD_Click(sender As Object, e As EventArgs) Handles cmdSCSWHINTERGRUNDBILD.Click


        'Öffnen Dialog
        Dim objFileDialog = New OpenFileDialog()
        objFileDialog.DefaultExt = "jpg"
        ' For an existing file, start in its folder. Otherwise take the text up to and including
        ' the last backslash, e.g. "D:\Bilder\alt.jpg" gives "D:\Bilder\". With no backslash,
        ' InStrRev returns 0 and Left yields an empty string. An exception falls back to C:\.
        If File.Exists(txtSCSWHINTERGRUNDBILD.Text) Then
            objFileDialog.InitialDirectory = Path.GetDirectoryName(txtSCSWHINTERGRUNDBILD.Text)
        Else
            Try
                objFileDialog.InitialDirectory = Strings.Left(txtSCSWHINTERGRUNDBILD.Text, InStrRev(txtSCSWHINTERGRUNDBILD.Text, "\"))
            Catch ex As Exception

                objFileDialog.InitialDirectory = "C:\"
            End Try

        End If

        ' Only jpg files are offered.
        objFileDialog.Filter = "Bilder" + "|*.jpg;"
        objFileDialog.Multiselect = False
        If objFileDialog.ShowDialog() = DialogResult.OK Then
            txtSCSWHINTERGRUNDBILD.Text = objFileDialog.FileName
        End If

        ' Disposed whether or not a file was chosen.
        objFileDialog.Dispose()

    End Sub

    ''' <summary>
    ''' Empties both sync tables and restarts their id sequences at 1. It then sets the stored last
    ''' sync date to 1.1.1900.
    ''' </summary>
    Private Sub CmdDbSync_Click(sender As Object, e As EventArgs) Handles cmdDbSync.Click
        FBDeleteTableContent("SYNC_N_ARTIKEL", Nothing)
        Dim sql As String = "ALTER SEQUENCE GSNA_ID RESTART WITH 1;"
        Dim exceptiontext As String = ""
        FBExecuteSQLNonQuery(sql, Nothing, exceptiontext)

        FBDeleteTableContent("SYNC_s_articles", Nothing)
        sql = "ALTER SEQUENCE GEN_SYNC_S_ARTICLES_ID RESTART WITH 1;"
        exceptiontext = ""
        FBExecuteSQLNonQuery(sql, Nothing, exceptiontext)

        'Datum des letzten Abgleiches in der DB = 1.1.1900 setzen
        FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, "01/01/1900", "APPPARAMETER", Nothing)
        ' Green marks that the reset ran while this form was open.
        cmdDbSync.Style.BackColor = Color.LightGreen
    End Sub

    Private Sub CmdResetArtKat_Click(sender As Object, e As EventArgs) Handles cmdResetArtKat.Click

        Dim _BPArtkatFeldShopware As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString

        Meldung = "Bei allen Kategorien im büro+ werden die hinterlegten Shopware ID's gelöscht." & vbCrLf
        Meldung += "Alle Kategorien im Shop werden gelöscht." & vbCrLf
        Meldung += "Beim nächsten Sync wird die Kategoriestruktur neu aufgebaut." & vbCrLf
        Meldung += "Alle Kategorien und Artikel müssen neu übertragen werden." & vbCrLf
        Meldung += "Diese Funktion setze bei allen Artikelkategorien die ID's neu!" & vbCrLf
        Meldung += "Fortsetzen?"
        ' Button2 (No) is the default, so pressing Enter cancels.
        If MessageBox.Show(Meldung, "Alle Kategorien löschen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2 _
            , CType(0, MessageBoxOptions), False) = DialogResult.No Then

        Else
            ' Categories, their attributes and customer group exclusions are removed on the shop
            ' side first.
            MySQLExecuteSQLNonQuery("delete from s_categories;", False)
            MySQLExecuteSQLNonQuery("delete from s_categories_attributes;", False)
            MySQLExecuteSQLNonQuery("Delete from s_categories_avoid_customergroups;", False)
            With BPArtikelkategorien
                ' Walks all category records in ID index order. Each record is put into edit mode,
                ' its shop id is blanked and Post saves it before moving on.
                .Indices.Item("ID").Select()
                .First()
                Do Until .Eof
                    BPArtikelkategorien_Edit()
                    .Fields.Item(_BPArtkatFeldShopware).Text = ""
                    .Post()
                    .Next()
                Loop
            End With
            'Auswahl: Kategorie neu übertragen
            chkReDoArtikelkategorienupload.Checked = True

            'Auswahl: Artikel neu übertragen
            chkReDoArtikelupload.Checked = True

            'Zeitbasis bei Kategorien löschen
            Dim sql As String = "update APPParameter set Datevalue = '01.01.1900'" & vbTab & "where Paraname = 'SYNCZEIT_KAT_LTZERFOLG';"
            Dim exceptiontext As String = ""
            FBExecuteSQLNonQuery(sql, Nothing, exceptiontext)

            ' PerformClick runs CmdDbSync_Click, which also resets the sync tables, their
            ' sequences and DBSYNCDATUM.
            cmdDbSync.PerformClick()
            Meldung = "Alle Artikelkategorien im Shop gelöscht.".ToLower

        End If


    End Sub

    Private Sub CmdReDoArtikelupload_Click(sender As Object, e As EventArgs) Handles cmdReDoArtikelupload.Click
        If MessageBox.Show("Wirklich alle Artikel neu übertragen?", "neu übertragen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2 _
            , CType(0, MessageBoxOptions), False) = DialogResult.No Then

        Else


            'alle Artikelzeitstempel in sync_n_artikel löschen
            Dim sql As String = "Update sync_n_artikel set ltzsync = NULL;"
            Dim exceptiontext As String = ""
            ' Clears the last sync stamp on every row of sync_n_artikel.
            FBExecuteSQLNonQuery(sql, Nothing, exceptiontext)

            'Zeitbasis artikel löschen
            sql = "update APPParameter set Datevalue = '01.01.1901'" & vbTab & "where Paraname = 'SYNCZEIT_ARTIK_LTZERFOLG';"
            exceptiontext = ""
            ' Sets the article time base to 1.1.1901. The following delete removes the stored
            ' properties rows from scswflex.
            FBExecuteSQLNonQuery(sql, Nothing, exceptiontext)

            'Datenbank scswflex von eigenschaften leeren
            MySQLExecuteSQLNonQuery("delete from scswflex where swtable='EIGENSCHAFTEN';", False)

            ' Saved to APPPARAMETER only when the form closes.
            chkReDoArtikelupload.Checked = True
        End If
    End Sub

    Private Sub FrmEinstReorgAllgemein_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        ' Logs that the module was opened, using event id 999.
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Allgemein wurde aufgerufen", 999)
    End Sub
End Class
