' Stand-in for the ERP's COM interop namespace Interop.BpNT (imported by the program; its types live in BpNT).
Namespace Global.Interop.BpNT
    Public NotInheritable Class TypeLibrary
    End Class
End Namespace
