' Stand-in setup for the ERP: writes its registry entries and the data folder with the seed.
Module Main
    Sub Main(args As String())
        BpNT.Setup.Install(If(args.Length > 0, args(0), Nothing))
        Console.WriteLine("BpNT-Daten: " & BpNT.AutoApplication.Datenordner)
    End Sub
End Module
