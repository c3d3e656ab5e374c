''' <summary>
''' The program (009): the logon sends a transaction id with a hash that the service checks.
''' </summary>
<TestFixture>
Public Class ShellTests

    <Test>
    Public Sub LogonTransactionHashIsTheSaltedMd5OfTheTransaction()
        Assert.That(Formation.Globals.CreateEncription("njb"), [Is].EqualTo("126c5dac9e3e25d93e9a1beb981f7442"))
    End Sub

End Class
