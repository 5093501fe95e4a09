' Stand-in setup of the ERP installation: registry entries and a client data folder with seed rows.
Imports Microsoft.Win32

Public NotInheritable Class Setup
    ''' <summary>Registry key (HKCU) that the stand-in's setup writes.</summary>
    Public Const Registrierungsschluessel As String = "Software\BpNT\Client"

    ''' <summary>Writes HKCU\Software\BpNT\Client (Version "Name|Version|Build", DataPath, Mandant, Firmenname, Postleitzahl)
    ''' and creates the client folder Mandant (default "Demo") with the seed rows, unless it exists.</summary>
    Public Shared Sub Install(Optional Mandant As String = Nothing)
        If String.IsNullOrEmpty(Mandant) Then Mandant = "Demo"
        Dim ordner = Path.Combine(AutoApplication.Datenordner, Mandant)
        Dim neu = Not Directory.Exists(ordner)
        Directory.CreateDirectory(ordner)
        AutoApplication.Db = New BpDb(ordner)
        If neu Then
            For Each z In BpSchema.Zeilen("Seed.txt")
                Dim t = z.Split("|"c), tab = AutoApplication.Db.Tabelle(t(0)), r = tab.NewRow()
                For Each w In t(1).Split(";"c)
                    Dim p = w.Split({"="c}, 2)
                    r(p(0)) = If(p(1) = "", CObj(p(1)), Convert.ChangeType(p(1), tab.Columns(p(0)).DataType, Globalization.CultureInfo.InvariantCulture))
                Next
                r("ID") = tab.Rows.Count + 1
                ' Seed rows carry a last-change date, as every posted record does.
                If tab.Columns.Contains("LtzAend") Then r("LtzAend") = Now
                tab.Rows.Add(r)
            Next
            For Each n In BpSchema.Defs.Keys
                AutoApplication.Db.Speichern(AutoApplication.Db.Tabelle(n))
            Next
        End If
        Dim m = AutoApplication.Db.Tabelle("Mandant").Rows(0)
        AutoApplication.Db = Nothing
        Using k = Registry.CurrentUser.CreateSubKey(Registrierungsschluessel)
            k.SetValue("Version", "BpNT|7.2|" & m("Version").ToString)
            k.SetValue("DataPath", AutoApplication.Datenordner)
            k.SetValue("Mandant", Mandant)
            k.SetValue("Firmenname", m("Na1").ToString)
            k.SetValue("Postleitzahl", m("PLZ").ToString)
        End Using
    End Sub
End Class
