Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encryption of stored secrets: AES-256-CBC, Base64 text holding a random 16-byte IV followed by
''' the cipher text; the plain text is UTF-8.
''' </summary>
Public Module mdlVerschlüsselung

    Public Function Text_Verschluesseln(Schluessel As String, Text As String, SchluesselHashen As Boolean) As String
        Using Verfahren As Aes = Verfahren_mit_Schluessel(Schluessel, SchluesselHashen)
            Verfahren.GenerateIV()
            Using Verschluesseler As ICryptoTransform = Verfahren.CreateEncryptor()
                Dim Daten() As Byte = Encoding.UTF8.GetBytes(Text)
                Return Convert.ToBase64String(Verfahren.IV.Concat(Verschluesseler.TransformFinalBlock(Daten, 0, Daten.Length)).ToArray)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns "" when Text cannot be decrypted with this key.
    ''' </summary>
    Public Function Text_Entschluesseln(Schluessel As String, Text As String, SchluesselHashen As Boolean) As String
        Try
            Dim Daten() As Byte = Convert.FromBase64String(Text.Trim)
            Using Verfahren As Aes = Verfahren_mit_Schluessel(Schluessel, SchluesselHashen)
                Verfahren.IV = Daten.Take(16).ToArray
                Using Entschluesseler As ICryptoTransform = Verfahren.CreateDecryptor()
                    Return Encoding.UTF8.GetString(Entschluesseler.TransformFinalBlock(Daten, 16, Daten.Length - 16))
                End Using
            End Using
        Catch ex As Exception
            Protokoll.WriteEntry("Text_Entschluesseln: Text kann nicht entschlüsselt werden (" & ex.GetType.Name & ").", 999)
            Return ""
        End Try
    End Function

    ' With SchluesselHashen the AES key is the SHA-256 hash of Schluessel, otherwise its UTF-8
    ' bytes padded or cut to 32.
    Private Function Verfahren_mit_Schluessel(Schluessel As String, SchluesselHashen As Boolean) As Aes
        Dim KeyBytes() As Byte = Encoding.UTF8.GetBytes(Schluessel)
        If SchluesselHashen Then
            Using h As SHA256 = SHA256.Create()
                KeyBytes = h.ComputeHash(KeyBytes)
            End Using
        Else
            Array.Resize(KeyBytes, 32)
        End If
        Dim Verfahren As Aes = Aes.Create()
        Verfahren.Key = KeyBytes
        Return Verfahren
    End Function

End Module
