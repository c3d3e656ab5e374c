' Describes an address lookup web service to the program's service client. It offers two searches:
' one by street and postcode, and one by postcode alone. Each search can be called either as a
' blocking call or as an asynchronous Begin/End pair. Both forms of a search share one SOAP
' action, so they map to the same service operation. An End call needs the IAsyncResult that its
' matching Begin call returned.
Namespace FormationAddressSearch
    
    ''' <summary>
    ''' The ConfigurationName value must match the contract name given on the client endpoint in the
    ''' application's configuration.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="FormationAddressSearch.AddressSearch")>  _
    Public Interface AddressSearch
        
        ''' <summary>
        ''' Blocks until the reply arrives; Street and Postcode are sent as message parts alongside
        ''' the Request object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddressSearch/SearchByShortAddress", ReplyAction:="http://tempuri.org/AddressSearch/SearchByShortAddressResponse")>  _
        Function SearchByShortAddress(ByVal Street As String, ByVal Postcode As String, ByVal Request As FormsCreation.FormationAddressSearch.AddressRequest) As FormsCreation.FormationAddressSearch.AddressResult
        
        ''' <summary>
        ''' AsyncPattern lets WCF treat this method and EndSearchByShortAddress as one operation
        ''' with the same action as the blocking version.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/AddressSearch/SearchByShortAddress", ReplyAction:="http://tempuri.org/AddressSearch/SearchByShortAddressResponse")>  _
        Function BeginSearchByShortAddress(ByVal Street As String, ByVal Postcode As String, ByVal Request As FormsCreation.FormationAddressSearch.AddressRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' WCF pairs this with BeginSearchByShortAddress by name; it returns the AddressResult for
        ''' that call.
        ''' </summary>
        Function EndSearchByShortAddress(ByVal result As System.IAsyncResult) As FormsCreation.FormationAddressSearch.AddressResult
        
        ''' <summary>
        ''' Takes only a postcode, with no street value.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddressSearch/SearchByLongAddress", ReplyAction:="http://tempuri.org/AddressSearch/SearchByLongAddressResponse")>  _
        Function SearchByLongAddress(ByVal Postcode As String, ByVal Request As FormsCreation.FormationAddressSearch.AddressRequest) As FormsCreation.FormationAddressSearch.AddressResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/AddressSearch/SearchByLongAddress", ReplyAction:="http://tempuri.org/AddressSearch/SearchByLongAddressResponse")>  _
        Function BeginSearchByLongAddress(ByVal Postcode As String, ByVal Request As FormsCreation.FormationAddressSearch.AddressRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndSearchByLongAddress(ByVal result As System.IAsyncResult) As FormsCreation.FormationAddressSearch.AddressResult
    End Interface
    
End Namespace
