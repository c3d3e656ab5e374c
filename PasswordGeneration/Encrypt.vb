Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' One-way hash of a password. The same password always gives the same text, so a typed password
''' is checked by hashing it and comparing with the stored hash (ChangePassword, Logon).
''' </summary>
Public Class Encrypt

    ''' <summary>
    ''' SHA-256 of "Formation" &amp; salt &amp; password as lower-case hex, salted in the scheme of the
    ''' shell's CreateEncription. Nothing gives an empty password.
    ''' </summary>
    Public Shared Function Encryption(ByVal password As String) As String
        Dim source As String = "Formation" & "SALT_PLACEHOLDER" & If(password, "")
        Using sha As SHA256 = SHA256.Create()
            Dim hash As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(source))
            Dim sb As New StringBuilder(hash.Length * 2)
            For Each b As Byte In hash
                sb.Append(b.ToString("x2"))
            Next
            Return sb.ToString()
        End Using
    End Function

End Class
