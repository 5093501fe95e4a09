Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports ObveZo.My.MyProject

Public Class EinstellungenTests
    ''' <summary>Opens the settings from the main menu (the ERP stand-in's user needs NoSuperVisorNeeded).</summary>
    Private Shared Function Oeffnen() As Form
        Programm.Starten()
        Return Ausfuehren(Function()
                              ObveZo.FBSetProgrammParameter("NoSuperVisorNeeded", ObveZo.FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
                              If Not ObveZo.FormIsLoaded("frmEinstAllgemein") Then Forms.FrmHauptForm.ToolStripMenuItemKonfigurationEinstellungen.PerformClick()
                              Return CType(ObveZo.AnzeigeFormular, Form)
                          End Function)
    End Function

    Private Shared Function Knoten(f As ObveZo.FrmEinstAllgemein) As List(Of TreeNode)
        Dim l As New List(Of TreeNode)
        Dim Sammeln As Action(Of TreeNodeCollection) = Sub(c)
                                                           For Each n As TreeNode In c
                                                               l.Add(n) : Sammeln(n.Nodes)
                                                           Next
                                                       End Sub
        For Each t In {f.TVDatenbankzugriff2, f.TVSync2, f.TVWartung}
            Sammeln(t.Nodes)
        Next
        Return l
    End Function

    ''' <summary>Clicks a node as the mouse does and waits until its page is shown.</summary>
    Private Shared Function Klicken(f As ObveZo.FrmEinstAllgemein, Tag As String) As Form
        Ausfuehren(Sub()
                       Dim n = Knoten(f).First(Function(k) CStr(k.Tag) = Tag)
                       GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(n.TreeView, {New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, 0, 0)})
                   End Sub)
        Threading.Thread.Sleep(500)
        Warten(Function() True)
        Return Ausfuehren(Function() ObveZo.Einstform)
    End Function

    <Fact>
    Public Sub Jeder_Knoten_oeffnet_seine_Seite_ohne_Fehler()
        Dim f = CType(Oeffnen(), ObveZo.FrmEinstAllgemein)
        Dim Fehler As New List(Of String)
        For Each Tag In Ausfuehren(Function() Knoten(f).Where(Function(k) k.Nodes.Count = 0).Select(Function(k) CStr(k.Tag)).ToList())
            Dim Vorher = Meldungen.Count
            Dim Seite = Klicken(f, Tag)
            SyncLock Meldungen
                If Meldungen.Count > Vorher Then Fehler.Add(Tag & ": " & String.Join(" | ", Meldungen.Skip(Vorher)))
            End SyncLock
            Console.WriteLine(Tag & " -> " & If(Seite Is Nothing, "-", Seite.Name))
        Next
        Assert.True(Fehler.Count = 0, String.Join(vbLf, Fehler))
    End Sub
End Class
