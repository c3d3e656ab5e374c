Imports System.Collections.ObjectModel
Imports System.Security.Cryptography
Imports System.Text
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports UserManagementServiceConnector.UserManagementSvc

Module Globals
    Public Property UserCredentials As New UserClass
    Public Property CompanyCredentials As New CompanyClass
    Public Property MyCompanies As New ObservableCollection(Of CompanyClass)
    Public Property MyDepartmentGroups As New List(Of Integer)

    ''' <summary>
    ''' Hashes the fixed prefix, the fixed salt text and the transaction ID, joined in that order,
    ''' into a lowercase hex MD5 string, so the same ID always yields the same 32-character result.
    ''' </summary>
    Function CreateEncription(ByVal TransactionID As String) As String
        Dim sEncryption As String = ""
        sEncryption = "Formation"
        sEncryption &= "SALT_PLACEHOLDER"
        sEncryption &= TransactionID
        sEncryption = MD5_Hash(sEncryption)
        Return sEncryption
    End Function

    Private Function MD5_Hash(ByVal SourceText As String) As String
        Try

            Using Md5 As New MD5CryptoServiceProvider()
            Dim ByteSourceText As Byte() = Encoding.ASCII.GetBytes(SourceText)
            Dim ByteHash As Byte() = Md5.ComputeHash(ByteSourceText)
            ' This is only a capacity estimate: a 16-byte digest gives 16 * 2 + 16 / 8 = 34,
            ' enough for the 32 hex characters appended below.
            Dim Size As Int32 = CInt(ByteHash.Length * 2 + (ByteHash.Length / 8))
            Dim sb As New StringBuilder(Size)

            For i As Integer = 0 To ByteHash.Length - 1
                ' Converting one byte at a time gives two uppercase hex digits with no dash
                ' separators, and ToLower later turns them lowercase, so byte 10 becomes "0a".
                sb.Append(BitConverter.ToString(ByteHash, i, 1))
            Next

            Return sb.ToString.TrimEnd(CChar(" ")).ToLower
            End Using

        Catch ex As Exception
            Throw
        End Try
    End Function
End Module
