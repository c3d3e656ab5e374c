''' <summary>
''' Settings (007), DBIntegration (002) and DocumentUpload (003): the rules under their jobs that
''' run without WPF.
''' </summary>
<TestFixture>
Public Class SettingsIntegrationTests

    ' 003: stored FTP, WCF and DocuWare passwords.
    <Test>
    Public Sub StoredPasswordRoundTripsWithTheCompanyKey()
        Dim stored = DocumentUpload.Encryption.Str_Encrypt("s3cret pass", "Formation" & 42)
        Assert.That(stored, [Is].Not.Contains("s3cret"))
        Assert.That(DocumentUpload.Encryption.Str_Decrypt(stored, "Formation" & 42), [Is].EqualTo("s3cret pass"))
    End Sub

    <Test>
    Public Sub StoredPasswordDoesNotOpenWithAnotherKey()
        Dim stored = DocumentUpload.Encryption.Str_Encrypt("s3cret pass", "Formation" & 42)
        Assert.That(DocumentUpload.Encryption.Str_Decrypt(stored, "Formation" & 43), [Is].EqualTo(""))
        Assert.That(DocumentUpload.Encryption.Str_Decrypt("not encrypted", "Formation" & 42), [Is].EqualTo(""))
    End Sub

    ' 002: the integration passphrase is kept as its SHA-256 hash.
    <Test>
    Public Sub PassphraseHashIsSha256Hex()
        Assert.That(DBIntegration.SecurityClass.SHA256Hash("abc"), [Is].EqualTo("ba7816bf8f01cfea414140de5dae2223b00361a396177a9cb410ff61f20015ad"))
    End Sub

    ' 007 Globals: names of datasets, tables and columns.
    <Test>
    Public Sub ColumnNameSpecialCharactersBecomeUnderscores()
        Assert.That(FormationSettings.Globals.cleanValue("a.b c"), [Is].EqualTo("a_b_c"))
    End Sub

    <Test>
    Public Sub RemoveBlanksTrimsJoinsAndDropsSlashes()
        Assert.That(FormationSettings.Globals.RemoveBlanks(" a b/c\d "), [Is].EqualTo("a_bcd"))
    End Sub

    <Test>
    Public Sub DeepCopyGivesAnIndependentCopy()
        Dim original As New List(Of String) From {"x", "y"}
        Dim copy As Object = New List(Of String)
        FormationSettings.Globals.DeepCopy(copy, original)
        original.Add("z")
        Assert.That(copy, [Is].EqualTo(New List(Of String) From {"x", "y"}))
    End Sub

End Class
