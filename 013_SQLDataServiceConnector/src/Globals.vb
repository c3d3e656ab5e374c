Public Module Globals

    Public SecurityData As New SQLDataSvc.SecurityClass
    Private transactionID As String = "SQLDataService"

    Sub CreateSecurity(ByVal username As String, ByVal password As String)

        SecurityData.UserName = username
        SecurityData.Password = password
        SecurityData.Transaction = transactionID
        SecurityData.Encryption = CreateEncription(transactionID)
    End Sub


    Private Function CreateEncription(ByVal TransactionID As String) As String
        Return MD5_Hash("Formation" + "YOUR_SHARED_SECRET" + TransactionID)
    End Function

    Private Function MD5_Hash(ByVal SourceText As String) As String

        Try
            Dim objMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider

            ' Use ASCII encoding to convert the string into a byte array.
            Dim SourceBuffer As Byte() = System.Text.Encoding.ASCII.GetBytes(SourceText)

            ' Compute the MD5 hash.
            Dim HashBuffer As Byte() = objMD5.ComputeHash(SourceBuffer)

            ' Create a new Stringbuilder to collect the bytes  and create a string.
            Dim Sb As New System.Text.StringBuilder(CInt((HashBuffer.Length * 2) + (HashBuffer.Length / 8)))

            ' Loop through each byte of the hashed data 
            ' and format each one as a hexadecimal string.
            Dim i As Integer
            For i = 0 To HashBuffer.Length - 1
                Sb.Append(BitConverter.ToString(HashBuffer, i, 1))
            Next

            ' Return the hexadecimal string.
            MD5_Hash = Sb.ToString.TrimEnd(" "c).ToLower

        Catch ex As Exception
            Throw
        End Try

    End Function

End Module
