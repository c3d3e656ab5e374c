Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of the stored FTP, WCF and DocuWare passwords. AES-256 (CBC) with a key
''' drawn from the given key text by PBKDF2 with a random salt, and an HMAC-SHA256 over the result,
''' so a wrong key or altered text is detected. The output is Base64 of salt, IV, cipher text and
''' HMAC.
''' </summary>
Public Module Encryption

    Private Const SaltSize As Integer = 16
    Private Const IvSize As Integer = 16
    Private Const MacSize As Integer = 32
    Private Const Iterations As Integer = 10000

    Public Function Str_Encrypt(ByVal text As String, ByVal key As String) As String
        Dim salt(SaltSize - 1) As Byte
        Using rng As New RNGCryptoServiceProvider()
            rng.GetBytes(salt)
        End Using

        Dim aesKey As Byte() = Nothing, macKey As Byte() = Nothing
        DeriveKeys(key, salt, aesKey, macKey)

        Using aes As Aes = Aes.Create()
            aes.Key = aesKey
            aes.GenerateIV()
            Using output As New MemoryStream()
                output.Write(salt, 0, salt.Length)
                output.Write(aes.IV, 0, aes.IV.Length)
                Using encryptor = aes.CreateEncryptor()
                    Dim plain As Byte() = Encoding.UTF8.GetBytes(If(text, ""))
                    Dim cipher As Byte() = encryptor.TransformFinalBlock(plain, 0, plain.Length)
                    output.Write(cipher, 0, cipher.Length)
                End Using
                Dim body As Byte() = output.ToArray()
                Using hmac As New HMACSHA256(macKey)
                    Dim mac As Byte() = hmac.ComputeHash(body)
                    output.Write(mac, 0, mac.Length)
                End Using
                Return Convert.ToBase64String(output.ToArray())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The text Str_Encrypt was given, or "" when the key is wrong or the text is not one that
    ''' Str_Encrypt made.
    ''' </summary>
    Public Function Str_Decrypt(ByVal text As String, ByVal key As String) As String
        Try
            Dim data As Byte() = Convert.FromBase64String(text)
            If data.Length < SaltSize + IvSize + 16 + MacSize Then Return ""

            Dim salt As Byte() = data.Take(SaltSize).ToArray()
            Dim aesKey As Byte() = Nothing, macKey As Byte() = Nothing
            DeriveKeys(key, salt, aesKey, macKey)

            Dim bodyLength As Integer = data.Length - MacSize
            Using hmac As New HMACSHA256(macKey)
                Dim expected As Byte() = hmac.ComputeHash(data, 0, bodyLength)
                Dim diff As Integer = 0
                For i As Integer = 0 To MacSize - 1
                    diff = diff Or (expected(i) Xor data(bodyLength + i))
                Next
                If diff <> 0 Then Return ""
            End Using

            Using aes As Aes = Aes.Create()
                aes.Key = aesKey
                aes.IV = data.Skip(SaltSize).Take(IvSize).ToArray()
                Using decryptor = aes.CreateDecryptor()
                    Dim cipherStart As Integer = SaltSize + IvSize
                    Dim plain As Byte() = decryptor.TransformFinalBlock(data, cipherStart, bodyLength - cipherStart)
                    Return Encoding.UTF8.GetString(plain)
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub DeriveKeys(ByVal key As String, ByVal salt As Byte(), ByRef aesKey As Byte(), ByRef macKey As Byte())
        Using kdf As New Rfc2898DeriveBytes(Encoding.UTF8.GetBytes(If(key, "")), salt, Iterations)
            aesKey = kdf.GetBytes(32)
            macKey = kdf.GetBytes(32)
        End Using
    End Sub

End Module
