Namespace FormationAddressSearch

    ''' <summary>
    ''' WCF client for the address search contract. It reads the client endpoint whose contract is
    ''' "FormationAddressSearch.AddressSearch" from the program's App.config, and completes each
    ''' asynchronous search through the matching Completed event.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class AddressSearchClient
        Inherits System.ServiceModel.ClientBase(Of FormsCreation.FormationAddressSearch.AddressSearch)
        Implements FormsCreation.FormationAddressSearch.AddressSearch

        ''' <summary>
        ''' Raised once for each SearchByShortAddressAsync call when it finishes, carrying the
        ''' result, any error and the cancel flag; the user state is always Nothing, because
        ''' InvokeAsync is given Nothing as its userState.
        ''' </summary>
        Public Event SearchByShortAddressCompleted As System.EventHandler(Of SearchByShortAddressCompletedEventArgs)
        ''' <summary>
        ''' Raised once for each SearchByLongAddressAsync call when it finishes, in the same way as
        ''' SearchByShortAddressCompleted.
        ''' </summary>
        Public Event SearchByLongAddressCompleted As System.EventHandler(Of SearchByLongAddressCompletedEventArgs)

        ''' <summary>
        ''' ClientBase picks the endpoint from configuration by contract type, and WCF throws if
        ''' there is no matching client endpoint or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Uses the named endpoint element from configuration, which is needed when several
        ''' endpoints share the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' The binding and address come from code, so the configuration file is not read for this
        ''' endpoint.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Synchronous: blocks the calling thread until the reply arrives, and faults or
        ''' communication errors come back as exceptions from the channel.
        ''' </summary>
        Public Function SearchByShortAddress(ByVal Street As String, ByVal Postcode As String, ByVal Request As AddressRequest) As AddressResult Implements AddressSearch.SearchByShortAddress
            Return MyBase.Channel.SearchByShortAddress(Street, Postcode, Request)
        End Function

        ''' <summary>
        ''' Asynchronous Begin/End pair: the IAsyncResult returned here must be passed to
        ''' EndSearchByShortAddress, which returns the result or throws the call's error.
        ''' </summary>
        Public Function BeginSearchByShortAddress(ByVal Street As String, ByVal Postcode As String, ByVal Request As AddressRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements AddressSearch.BeginSearchByShortAddress
            Return MyBase.Channel.BeginSearchByShortAddress(Street, Postcode, Request, callback, asyncState)
        End Function

        Public Function EndSearchByShortAddress(ByVal result As System.IAsyncResult) As AddressResult Implements AddressSearch.EndSearchByShortAddress
            Return MyBase.Channel.EndSearchByShortAddress(result)
        End Function

        ''' <summary>
        ''' The long search takes only the postcode and the request, with no street.
        ''' </summary>
        Public Function SearchByLongAddress(ByVal Postcode As String, ByVal Request As AddressRequest) As AddressResult Implements AddressSearch.SearchByLongAddress
            Return MyBase.Channel.SearchByLongAddress(Postcode, Request)
        End Function

        Public Function BeginSearchByLongAddress(ByVal Postcode As String, ByVal Request As AddressRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements AddressSearch.BeginSearchByLongAddress
            Return MyBase.Channel.BeginSearchByLongAddress(Postcode, Request, callback, asyncState)
        End Function

        Public Function EndSearchByLongAddress(ByVal result As System.IAsyncResult) As AddressResult Implements AddressSearch.EndSearchByLongAddress
            Return MyBase.Channel.EndSearchByLongAddress(result)
        End Function

        ''' <summary>
        ''' InvokeAsync takes the begin delegate, the packed inputs, the end delegate and the
        ''' completion callback. The begin delegate unpacks inValues by position (0 Street, 1
        ''' Postcode, 2 Request), so the casts must follow the order of the array built below.
        ''' </summary>
        Public Overloads Sub SearchByShortAddressAsync(ByVal Street As String, ByVal Postcode As String, ByVal Request As AddressRequest)
            MyBase.InvokeAsync(
                Function(inValues() As Object, callback As System.AsyncCallback, state As Object) BeginSearchByShortAddress(CStr(inValues(0)), CStr(inValues(1)), CType(inValues(2), AddressRequest), callback, state),
                New Object() {Street, Postcode, Request},
                Function(result As System.IAsyncResult) New Object() {EndSearchByShortAddress(result)},
                Sub(state As Object)
                    ' The state is the InvokeAsyncCompletedEventArgs built by ClientBase, whose
                    ' Results is the one-element array returned by the end delegate; ClientBase
                    ' posts this through the context captured when the call started.
                    Dim e = CType(state, InvokeAsyncCompletedEventArgs)
                    RaiseEvent SearchByShortAddressCompleted(Me, New SearchByShortAddressCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
                End Sub, Nothing)
        End Sub

        ''' <summary>
        ''' Same pattern as SearchByShortAddressAsync, with inValues holding 0 Postcode and 1
        ''' Request.
        ''' </summary>
        Public Overloads Sub SearchByLongAddressAsync(ByVal Postcode As String, ByVal Request As AddressRequest)
            MyBase.InvokeAsync(
                Function(inValues() As Object, callback As System.AsyncCallback, state As Object) BeginSearchByLongAddress(CStr(inValues(0)), CType(inValues(1), AddressRequest), callback, state),
                New Object() {Postcode, Request},
                Function(result As System.IAsyncResult) New Object() {EndSearchByLongAddress(result)},
                Sub(state As Object)
                    ' Results holds the single AddressResult, or Error is set if
                    ' EndSearchByLongAddress threw.
                    Dim e = CType(state, InvokeAsyncCompletedEventArgs)
                    RaiseEvent SearchByLongAddressCompleted(Me, New SearchByLongAddressCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
                End Sub, Nothing)
        End Sub
    End Class
End Namespace
