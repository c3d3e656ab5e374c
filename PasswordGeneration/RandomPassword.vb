Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Random passwords for new users and password resets (MyCompany, User).
''' </summary>
Public Class RandomPassword

    Private Const LowerCase As String = "abcdefghijkmnpqrstuvwxyz"
    Private Const UpperCase As String = "ABCDEFGHJKLMNPQRSTUVWXYZ"
    Private Const Digits As String = "23456789"
    Private Const Symbols As String = "!@#$%*?"

    ''' <summary>A password of exactly length characters.</summary>
    Public Shared Function Generate(ByVal length As Integer) As String
        Return Generate(length, length)
    End Function

    ''' <summary>
    ''' A password whose length is picked between minLength and maxLength (both included). Once
    ''' it has room for them it holds at least one lower-case letter, one capital, one digit and
    ''' one symbol.
    ''' </summary>
    Public Shared Function Generate(ByVal minLength As Integer, ByVal maxLength As Integer) As String
        If minLength < 1 OrElse maxLength < minLength Then
            Throw New ArgumentOutOfRangeException(NameOf(minLength))
        End If
        Using rng As New RNGCryptoServiceProvider()
            Dim length As Integer = minLength + NextInt(rng, maxLength - minLength + 1)
            Dim groups As String() = {LowerCase, UpperCase, Digits, Symbols}
            Dim chars As New List(Of Char)
            For i As Integer = 0 To length - 1
                ' The first characters take one from each group in turn; the rest come from all.
                Dim pool As String = If(i < groups.Length, groups(i), String.Concat(groups))
                chars.Add(pool(NextInt(rng, pool.Length)))
            Next
            ' Shuffle so the group order does not show.
            For i As Integer = chars.Count - 1 To 1 Step -1
                Dim j As Integer = NextInt(rng, i + 1)
                Dim c As Char = chars(i) : chars(i) = chars(j) : chars(j) = c
            Next
            Return New String(chars.ToArray())
        End Using
    End Function

    ''' <summary>A number from 0 to count - 1.</summary>
    Private Shared Function NextInt(ByVal rng As RandomNumberGenerator, ByVal count As Integer) As Integer
        Dim buffer(3) As Byte
        rng.GetBytes(buffer)
        Return CInt(BitConverter.ToUInt32(buffer, 0) Mod CUInt(count))
    End Function

End Class
