Imports System.Configuration
Imports System.Net
Imports System.Threading

''' <summary>
''' Service connectors 006, 010, 014: a job's call goes to the App.config address as the
''' operation and data contract the service binds on, and a failed call comes back in the
''' Completed event, where every screen looks for it.
''' </summary>
<TestFixture>
Public Class ConnectorsBTests

    ''' <summary>
    ''' Answers the first request at url's host and port with HTTP 500 and returns its SOAPAction
    ''' and body.
    ''' </summary>
    Private Shared Function CaptureCall(ByVal url As String, ByVal startCall As Action) As String
        Using listener As New HttpListener
            listener.Prefixes.Add(New Uri(url).GetLeftPart(UriPartial.Authority) & "/")
            listener.Start()
            Dim pending = listener.GetContextAsync()
            startCall()
            Assert.That(pending.Wait(20000), [Is].True, "no request reached " & url)
            Dim context = pending.Result
            Dim body As String
            Using reader As New IO.StreamReader(context.Request.InputStream)
                body = reader.ReadToEnd()
            End Using
            context.Response.StatusCode = 500
            context.Response.Close()
            Return context.Request.Headers("SOAPAction") & vbLf & body
        End Using
    End Function

    <Test>
    Public Sub LogonIntegrationLinkSendsSignedSecurityAndReportsFailureInEvent()
        FormsManagerServiceConnector.Globals.CreateSecurity("jsmith", "pw")
        Dim client = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
        ' The Completed handler runs on another thread. It stores e.Error in the closure and then
        ' sets the event, so the test thread reads failure only after WaitOne returns.
        Dim done As New ManualResetEvent(False)
        Dim failure As Exception = Nothing
        AddHandler client.GetIntegrationCompanyLinkCompleted, Sub(s, e)
                                                                  failure = e.Error
                                                                  done.Set()
                                                              End Sub

        ' CaptureCall returns once the 500 reply is sent, but the client may raise its Completed
        ' event later. That is why the event is awaited separately below.
        Dim request = CaptureCall(ConfigurationManager.AppSettings("FormsManagerService_URL"),
                                  Sub() client.GetIntegrationCompanyLinkAsync(FormsManagerServiceConnector.Globals.SecurityData))

        ' The SOAPAction header carries the contract namespace, interface and operation, so this
        ' checks that the call targets the right service method.
        Assert.That(request, Does.Contain("http://tempuri.org/IFormsManagerService/GetIntegrationCompanyLink"))
        Assert.That(request, Does.Contain("http://schemas.datacontract.org/2004/07/FormsManagerService"))
        ' Security fields are serialized as element text. Wrapping a value in ">" and "<" matches
        ' only a whole element value, not a substring of another field.
        Assert.That(request, Does.Contain(">jsmith<"))
        Dim hash = System.Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.ASCII.GetBytes("FormationYOUR_SHARED_SECRETFormsManagerService"))
        Assert.That(request, Does.Contain(">" & String.Concat(hash.Select(Function(b) b.ToString("x2"))) & "<"))
        Assert.That(done.WaitOne(20000), [Is].True)
        ' A non-null Error shows that the failed call is reported through the event and not thrown
        ' to the caller.
        Assert.That(failure, [Is].Not.Null)
    End Sub

    <Test>
    Public Sub NewFormSendsInsertFormStructure()
        Dim client = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
        ' Security takes whatever Globals.SecurityData holds at this point, since this test never
        ' calls CreateSecurity. The assertions below don't look at it.
        Dim form As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass With {
            .Groups = New FormsCreatorServiceConnector.FormsCreatorSvc.FormGroups, .FormName = "Site survey", .FormData = "",
            .Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.InsertForm,
            .Security = FormsCreatorServiceConnector.Globals.SecurityData, .Active = True}

        Dim request = CaptureCall(ConfigurationManager.AppSettings("FormsCreatorService_URL"), Sub() client.FormsFunctionsAsync(form))

        Assert.That(request, Does.Contain("http://tempuri.org/IFormsCreationService/FormsFunctions"))
        Assert.That(request, Does.Contain("http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"))
        ' The enum value appears in the body under its member name, InsertForm, as the text of its
        ' element.
        Assert.That(request, Does.Contain(">InsertForm<"))
        Assert.That(request, Does.Contain(">Site survey<"))
    End Sub

    <Test>
    Public Sub SubmissionsScreenListsThroughDocumentUploadService()
        DocumentUploadConnector.Globals.CreateSecurity("jsmith", "pw")
        Dim client = DocumentUploadConnector.DocumentGenerationServiceInstance.GetNewInstance()

        Dim request = CaptureCall(ConfigurationManager.AppSettings("DocumentUploadService_URL"),
                                  Sub() client.GetSubmissionsAsync(DocumentUploadConnector.Globals.SecurityData))

        Assert.That(request, Does.Contain("http://tempuri.org/IFormationDocumentUpload/GetSubmissions"))
        Assert.That(request, Does.Contain("http://schemas.datacontract.org/2004/07/FormationDocumentUpload"))
        ' "DocumentUploadService" is the transaction name that CreateSecurity put into
        ' SecurityData, so its presence shows the security block was sent.
        Assert.That(request, Does.Contain(">DocumentUploadService<"))
    End Sub

End Class
