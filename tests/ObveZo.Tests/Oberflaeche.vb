Imports System.Collections.Concurrent
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs the program's forms on one UI thread with its own message loop, as the program does.
''' Tests hand work to it with Ausfuehren (taken up by a timer on that thread, so that the work
''' sees the same default form instances as the program's own timers) and wait with Warten.
''' Message boxes that the program shows are answered with Antwort and their captions are kept
''' in Meldungen, so that no test hangs on a modal dialog.
''' </summary>
Public Module Oberflaeche
    Private ReadOnly Auftraege As New BlockingCollection(Of Action)
    Private UIThread As Thread
    Public ReadOnly Meldungen As New List(Of String)
    Public Antwort As DialogResult = DialogResult.OK

    Private Sub Starten()
        If UIThread IsNot Nothing Then Return
        UIThread = New Thread(
            Sub()
                AddHandler Application.ThreadException, Sub(s, e) Merken("Ausnahme: " & e.Exception.ToString)
                Dim Arbeit As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler Arbeit.Tick, Sub()
                                            Dim a As Action = Nothing
                                            While Auftraege.TryTake(a)
                                                a()
                                            End While
                                        End Sub
                Dim Schliesser As New System.Windows.Forms.Timer With {.Interval = 200}
                AddHandler Schliesser.Tick, AddressOf Dialoge_beantworten
                Arbeit.Start()
                Schliesser.Start()
                Application.Run()
            End Sub)
        UIThread.SetApartmentState(ApartmentState.STA)
        UIThread.IsBackground = True
        UIThread.Start()
    End Sub

    Private Sub Merken(Text As String)
        SyncLock Meldungen
            Meldungen.Add(Text)
        End SyncLock
    End Sub

    Private Sub Dialoge_beantworten(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType.Name = "MessageBoxForm" Then
                Merken(f.Text)
                f.DialogResult = Antwort
                f.Close()
            End If
        Next
    End Sub

    Public Function Ausfuehren(Of T)(Aufgabe As Func(Of T)) As T
        Starten()
        Dim Ergebnis As T, Fehler As Exception = Nothing
        Dim Fertig As New ManualResetEventSlim(False)
        Auftraege.Add(Sub()
                          Try
                              Ergebnis = Aufgabe()
                          Catch ex As Exception
                              Fehler = ex
                          End Try
                          Fertig.Set()
                      End Sub)
        Fertig.Wait()
        If Fehler IsNot Nothing Then Throw New Exception(Fehler.Message, Fehler)
        Return Ergebnis
    End Function

    Public Sub Ausfuehren(Aufgabe As Action)
        Ausfuehren(Function()
                       Aufgabe()
                       Return True
                   End Function)
    End Sub

    ''' <summary>Waits until the condition, checked on the UI thread, holds.</summary>
    Public Function Warten(Bedingung As Func(Of Boolean), Optional Sekunden As Integer = 60) As Boolean
        Dim Ende = Now.AddSeconds(Sekunden)
        While Now < Ende
            If Ausfuehren(Bedingung) Then Return True
            Thread.Sleep(200)
        End While
        Return False
    End Function
End Module
