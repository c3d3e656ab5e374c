Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The integration passphrase of the company and the security data sent with each integration
''' service call. securityEncryptKey holds the SHA-256 hash of the passphrase, never the passphrase.
''' </summary>
Public Class SecurityClass

    Public Shared Property securityEncryptKey As String = ""

    ''' <summary>
    ''' The company of the form being mapped (set by Mapping).
    ''' </summary>
    Public Shared Property FormCreatorCompanyID As Integer

    ''' <summary>
    ''' SHA-256 of the text (UTF-8) as lower-case hex, 64 characters. Nothing hashes as "".
    ''' </summary>
    Public Shared Function SHA256Hash(ByVal text As String) As String
        Using sha As SHA256 = SHA256.Create()
            Dim hash As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(If(text, "")))
            Dim sb As New StringBuilder(hash.Length * 2)
            For Each b As Byte In hash
                sb.Append(b.ToString("x2"))
            Next
            Return sb.ToString()
        End Using
    End Function

    ''' <summary>
    ''' The security data for a service call: the stored passphrase hash as EncryptKey, and as
    ''' Encrypt a hash of the shared secret with that key, as the connectors' Globals build theirs.
    ''' </summary>
    Public Shared Function GetSecurity() As DBIntegrationSvc.SecurityClass
        Return New DBIntegrationSvc.SecurityClass With {
            .EncryptKey = securityEncryptKey,
            .Encrypt = SHA256Hash("Formation" & "YOUR_SHARED_SECRET" & securityEncryptKey)
        }
    End Function

End Class
