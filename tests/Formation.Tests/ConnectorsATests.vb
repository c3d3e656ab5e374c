Imports System.ServiceModel

''' <summary>
''' Service connectors 004, 005, 008: the client address and security mode come from App.config,
''' and CreateSecurity fills the shared security data with the user, the transaction and its hash.
''' </summary>
<TestFixture>
Public Class ConnectorsATests

    <Test>
    Public Sub HttpAddressFromAppSettingsGivesNoSecurity()
        Dim client = ThemeManagerServiceConnector.ThemeManagerServiceInstance.GetNewInstance()
        Assert.That(client.Endpoint.Address.Uri.ToString(), [Is].EqualTo(System.Configuration.ConfigurationManager.AppSettings("ThemeManagerService_URL")))
        ' DirectCast throws InvalidCastException if the connector builds any binding other than
        ' BasicHttpBinding, so a wrong binding type fails the test before the mode is compared.
        Assert.That(DirectCast(client.Endpoint.Binding, BasicHttpBinding).Security.Mode, [Is].EqualTo(BasicHttpSecurityMode.None))
    End Sub

    <Test>
    Public Sub HttpsAddressFromAppSettingsGivesTransportSecurity()
        Dim client = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()
        Assert.That(client.Endpoint.Address.Uri.ToString(), [Is].EqualTo(System.Configuration.ConfigurationManager.AppSettings("UserManagementService_URL")))
        ' This mirrors the plain-http case, but with the other setting key and Transport mode
        ' expected.
        Assert.That(DirectCast(client.Endpoint.Binding, BasicHttpBinding).Security.Mode, [Is].EqualTo(BasicHttpSecurityMode.Transport))
    End Sub

    <Test>
    Public Sub CreateSecurityFillsUserTransactionAndHash()
        ' CreateSecurity writes into the shared Globals.SecurityData, so the read on the next line
        ' sees this call's values. Any later CreateSecurity on the same connector replaces them.
        NotificationsServiceConnector.Globals.CreateSecurity("jsmith", "pw")
        Dim data = NotificationsServiceConnector.Globals.SecurityData
        ' The expected value is recomputed here as the MD5 of the ASCII bytes of a fixed text that
        ' ends with the transaction name. Each of the 16 bytes is formatted with "x2", giving 32
        ' lowercase hex digits.
        Dim hash = System.Security.Cryptography.MD5.Create().ComputeHash(System.Text.Encoding.ASCII.GetBytes("FormationYOUR_SHARED_SECRETNotificationService"))
        Assert.That(data.UserName, [Is].EqualTo("jsmith"))
        Assert.That(data.Password, [Is].EqualTo("pw"))
        Assert.That(data.Transaction, [Is].EqualTo("NotificationService"))
        Assert.That(data.Encryption, [Is].EqualTo(String.Concat(hash.Select(Function(b) b.ToString("x2")))))
    End Sub

End Class
