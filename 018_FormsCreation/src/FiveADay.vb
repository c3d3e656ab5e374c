' Produces a 32-byte SHA-256 digest of four input strings joined with a fixed suffix.
Imports System.Text
Imports System.Security.Cryptography
Public Class FiveADay
    Public Shared Function GetFive(ByVal one As String, ByVal two As String, ByVal three As String, ByVal four As String) As Byte()
        ' The argument named four comes first, so reordering the arguments changes every resulting
        ' hash.
        Dim plainText As String = four + one + two + three + "JalmeTec"
        Dim plainTextInBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

        Dim shaM As New SHA256Managed()
        Dim hash As Byte() = shaM.ComputeHash(plainTextInBytes)

        Return hash

    End Function

End Class
