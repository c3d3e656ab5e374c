Namespace Global.IntegrationServiceConnector

    ''' <summary>
    ''' Security details sent with every call to the service; Logon fills them once the user is
    ''' signed in. Same scheme as the notifications connector's Globals.
    ''' </summary>
    Public Module Globals

        ''' <summary>
        ''' There is one shared instance, and CreateSecurity overwrites its fields in place, so
        ''' every later call that passes SecurityData carries the latest sign-in.
        ''' </summary>
        Public SecurityData As New IntegrationServiceSvc.SecurityClass
        Private transactionID As String = "IntegrationService"

        Sub CreateSecurity(ByVal username As String, ByVal password As String)

            SecurityData.UserName = username
            SecurityData.Password = password
            SecurityData.Transaction = transactionID
            ' The Encryption value depends only on the fixed transaction id, not on the user, so
            ' it comes out the same for every sign-in.
            SecurityData.Encryption = CreateEncription(transactionID)
        End Sub


        Private Function CreateEncription(ByVal TransactionID As String) As String
            Return MD5_Hash("Formation" + "YOUR_SHARED_SECRET" + TransactionID)
        End Function

        ''' <summary>
        ''' BitConverter.ToString turns each byte into two uppercase hex digits, and the whole
        ''' string is then lowercased, so the 16-byte MD5 digest gives 32 characters; ASCII encoding
        ''' turns any non-ASCII character into a question mark before hashing.
        ''' </summary>
        Private Function MD5_Hash(ByVal SourceText As String) As String

            Try
                Dim objMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim SourceBuffer As Byte() = System.Text.Encoding.ASCII.GetBytes(SourceText)
                Dim HashBuffer As Byte() = objMD5.ComputeHash(SourceBuffer)
                Dim Sb As New System.Text.StringBuilder(CInt((HashBuffer.Length * 2) + (HashBuffer.Length / 8)))
                Dim i As Integer
                For i = 0 To HashBuffer.Length - 1
                    Sb.Append(BitConverter.ToString(HashBuffer, i, 1))
                Next
                MD5_Hash = Sb.ToString.TrimEnd(" "c).ToLower

            Catch ex As Exception
                ' A bare Throw rethrows the same exception with its original stack trace.
                Throw
            End Try

        End Function

    End Module

End Namespace
