''' <summary>
''' Settings of the online update check, set by the main form before FrmCheckforUpdates asks the
''' version script at URL_PHP_FULL (or URL_PHP_BETA) for the newest version number.
''' </summary>
Public NotInheritable Class Updatecheck
    Public Shared CheckforFull As Boolean = True
    Public Shared CheckforBeta As Boolean = False
    Public Shared URL_PHP_FULL As String = ""
    Public Shared URL_PHP_BETA As String = ""
    Public Shared ChangeURLPath As String = ""
    Public Shared CurrentFullVersion As Integer
    Public Shared Silent As Boolean ' No messages, only the result
End Class
