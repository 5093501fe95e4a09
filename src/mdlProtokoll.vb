Imports System.IO
Imports System.Runtime.CompilerServices

''' <summary>
''' Levels of log entries. An entry is written when its level is 999 or higher, or when it is
''' above 0 and not above Protokoll_Protokollierstufe (0 normal, 10 maximum logging).
''' </summary>
Public Module mdlProtokoll

    Public Enum ProtokollTraceLevels
        Lots = 10
        [Error] = 999
    End Enum

    Public Enum Protokollstufen
        NurZumTesten = 10
        Information = 999
    End Enum

    Public Enum ProtokollTiefe
        alles = 10
        MenschLesbar = 999
    End Enum

    Public Enum LogLevel
        LogLevelSQL = 10
        Info = 999
        LogLevelInfo = 999
    End Enum

End Module

''' <summary>
''' The log file of one program start. Safe for use from the background workers.
''' </summary>
Public Class Protokolldatei

    Private ReadOnly Schreiber As StreamWriter
    Private ReadOnly Sperre As New Object
    Private Fehlermails As Integer = 0

    ''' <summary>
    ''' Without a file name (before the splash screen opens the log) entries are dropped.
    ''' </summary>
    Public Sub New(Dateiname As String)
        If String.IsNullOrEmpty(Dateiname) Then Exit Sub
        Directory.CreateDirectory(Path.GetDirectoryName(Dateiname))
        Schreiber = New StreamWriter(New FileStream(Dateiname, FileMode.Append, FileAccess.Write, FileShare.ReadWrite), Text.Encoding.UTF8) With {.AutoFlush = True}
    End Sub

    Public Sub WriteEntry(Text As String, Optional Stufe As Integer = 999)
        If Stufe >= 999 OrElse (Stufe > 0 AndAlso Stufe <= Protokoll_Protokollierstufe) Then Schreiben(Text, Stufe.ToString)
    End Sub

    ''' <summary>
    ''' Like WriteEntry, with the name of the calling procedure in front.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub WriteEntryProcedure(Text As String, Optional Stufe As Integer = 999)
        Dim m As Reflection.MethodBase = New StackFrame(1).GetMethod
        WriteEntry(If(m?.DeclaringType Is Nothing, "", m.DeclaringType.Name & "." & m.Name & ": ") & Text, Stufe)
    End Sub

    ''' <summary>
    ''' Always written. When the mail settings ask for it, the error is also mailed, at most 10
    ''' times per program start unless more are allowed.
    ''' </summary>
    Public Sub WriteErrorEntry(Text As String)
        Schreiben(Text, "FEHLER")
        Dim p As SMTPParameter = SMTPProtokollParameter
        If p.EmailNotice_Hard_Error AndAlso p.SMTPServer <> "" AndAlso p.Mailto <> "" AndAlso (Fehlermails < 10 OrElse p.EmailNotice_10Plus) Then
            Fehlermails += 1
            Threading.Tasks.Task.Run(Sub() SendSMTPeMail(p.Mailto, p.Mailfrom, "ObveZo Fehler auf " & Environment.MachineName, Text, p.SMTPServer, p.Prio, Nothing, p.AuthUser, p.AuthPassword, p.SMTPPort, "", p.EnableSSL))
        End If
    End Sub

    Public Sub Close()
        SyncLock Sperre
            If Schreiber IsNot Nothing Then Schreiber.Dispose()
        End SyncLock
    End Sub

    Private Sub Schreiben(Text As String, Stufe As String)
        If Schreiber Is Nothing Then Exit Sub
        SyncLock Sperre
            Try
                Schreiber.WriteLine(Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " [" & Stufe & "] " & Text)
            Catch ex As ObjectDisposedException
            End Try
        End SyncLock
    End Sub

End Class
