Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace SQLDataSvc
    
    ''' <summary>
    ''' Serialized under this data contract name and namespace, which must match the service's own
    ''' contract for this enum, or values fail to deserialize.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MetaData.DataType", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService")>  _
    Public Enum MetaDataDataType As Integer
        
        ''' <summary>
        ''' With EnumMember and no Value, the member name itself, underscore included, is what goes
        ''' on the wire. Renaming a member breaks the exchange, while renumbering only changes local
        ''' values.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        _Date = 0
        
        ''' <summary>
        ''' The wire carries the text _DateTime, not the number 1. Casting the integer 1 to this
        ''' enum yields _DateTime, which then serializes as that name.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        _DateTime = 1
        
        ''' <summary>
        ''' A received name that matches no member here makes deserialization of the whole message
        ''' fail. Any type the service adds must appear here with the identical name.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        _Text = 2
        
        ''' <summary>
        ''' Members run 0 to 4. CType(5, MetaDataDataType) still compiles and runs, but that value
        ''' has no member name, so the serializer throws when it tries to write it.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        _Numeric = 3
        
        ''' <summary>
        ''' Names are compared case-sensitively, so _DropDown and _Dropdown are different values on
        ''' the wire.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        _DropDown = 4
    End Enum
    
    ''' <summary>
    ''' ConfigurationName is the contract name that a configuration endpoint element would refer to.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="SQLDataSvc.IDatabaseService")>  _
    Public Interface IDatabaseService
        
        ''' <summary>
        ''' Action and ReplyAction are matched literally, including case, against the service's
        ''' operations. Changing either string makes the service reject the call or route it
        ''' elsewhere.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/Createtable", ReplyAction:="http://tempuri.org/IDatabaseService/CreatetableResponse")>  _
        Function Createtable(ByVal Request As StructureRequest) As Result
        
        ''' <summary>
        ''' This Begin method carries the same Action as the synchronous call, so both are one
        ''' operation on the wire. AsyncPattern pairs it with the End method of the same name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/Createtable", ReplyAction:="http://tempuri.org/IDatabaseService/CreatetableResponse")>  _
        Function BeginCreatetable(ByVal Request As StructureRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' This method needs no attribute because it is found by its name. It must return the same
        ''' type as the synchronous operation.
        ''' </summary>
        Function EndCreatetable(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' The Action is fixed by the attribute, but the request wrapper element takes the method
        ''' name. Renaming WriteTotable still changes the message even though the Action string
        ''' stays the same.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/WriteTotable", ReplyAction:="http://tempuri.org/IDatabaseService/WriteTotableResponse")>  _
        Function WriteTotable(ByVal Request As FilledDataRequest) As Result
        
        ''' <summary>
        ''' Call Begin, then pass the returned IAsyncResult to EndWriteTotable exactly once. The
        ''' callback runs when the reply arrives, and asyncState comes back through
        ''' IAsyncResult.AsyncState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/WriteTotable", ReplyAction:="http://tempuri.org/IDatabaseService/WriteTotableResponse")>  _
        Function BeginWriteTotable(ByVal Request As FilledDataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' If the reply has not arrived, this call blocks until it does. Faults and communication
        ''' errors from the call are raised here, not by the Begin method.
        ''' </summary>
        Function EndWriteTotable(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' Parameter names become element names in the request body. Renaming formStructureID or
        ''' security changes the message the service reads.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/CheckForSQLForm", ReplyAction:="http://tempuri.org/IDatabaseService/CheckForSQLFormResponse")>  _
        Function CheckForSQLForm(ByVal formStructureID As Integer, ByVal security As SecurityClass) As Boolean
        
        ''' <summary>
        ''' The callback and asyncState are not sent. Only formStructureID and security form the
        ''' message, so they must keep the names, order and types of the synchronous method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/CheckForSQLForm", ReplyAction:="http://tempuri.org/IDatabaseService/CheckForSQLFormResponse")>  _
        Function BeginCheckForSQLForm(ByVal formStructureID As Integer, ByVal security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' A failed call throws here instead of returning False. False is only ever a value the
        ''' service actually sent.
        ''' </summary>
        Function EndCheckForSQLForm(ByVal result As System.IAsyncResult) As Boolean
        
        ''' <summary>
        ''' The reply is filled into an ObservableCollection on this side, whatever collection type
        ''' the service used.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/CheckForAllSQLForms", ReplyAction:="http://tempuri.org/IDatabaseService/CheckForAllSQLFormsResponse")>  _
        Function CheckForAllSQLForms(ByVal security As SecurityClass) As Global.System.Collections.ObjectModel.ObservableCollection(Of Integer)
        
        ''' <summary>
        ''' Like the synchronous form, the request holds the security element alone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/CheckForAllSQLForms", ReplyAction:="http://tempuri.org/IDatabaseService/CheckForAllSQLFormsResponse")>  _
        Function BeginCheckForAllSQLForms(ByVal security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' ObservableCollection raises change notifications, so a UI bound to the returned
        ''' collection sees items added or removed after the call completes.
        ''' </summary>
        Function EndCheckForAllSQLForms(ByVal result As System.IAsyncResult) As Global.System.Collections.ObjectModel.ObservableCollection(Of Integer)
        
        ''' <summary>
        ''' Its reply type, PeriodResult, is used by no other operation in this contract. The
        ''' parameter name Forms becomes the request element name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_UpdateCPIHistoryForms", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_UpdateCPIHistoryFormsResponse")>  _
        Function ZENLAVIO_UpdateCPIHistoryForms(ByVal Forms As PeriodClass) As PeriodResult
        
        ''' <summary>
        ''' Shares its Action with the synchronous update, so the service sees the same PeriodClass
        ''' message whichever form is used.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_UpdateCPIHistoryForms", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_UpdateCPIHistoryFormsResponse")>  _
        Function BeginZENLAVIO_UpdateCPIHistoryForms(ByVal Forms As PeriodClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the PeriodResult of the call started by the matching Begin method. Passing an
        ''' IAsyncResult from another operation is not valid.
        ''' </summary>
        Function EndZENLAVIO_UpdateCPIHistoryForms(ByVal result As System.IAsyncResult) As PeriodResult
        
        ''' <summary>
        ''' Takes only a SecurityClass, as the two form checks do, and returns an AreaRegionReturn
        ''' built by the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_GetAreasAndRegions", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_GetAreasAndRegionsResponse")>  _
        Function ZENLAVIO_GetAreasAndRegions(ByVal security As SecurityClass) As AreaRegionReturn
        
        ''' <summary>
        ''' The security argument must keep its name and type to match the synchronous operation's
        ''' message shape.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_GetAreasAndRegions", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_GetAreasAndRegionsResponse")>  _
        Function BeginZENLAVIO_GetAreasAndRegions(ByVal security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Blocks until the AreaRegionReturn arrives if the call is still pending, and raises any
        ''' fault from it.
        ''' </summary>
        Function EndZENLAVIO_GetAreasAndRegions(ByVal result As System.IAsyncResult) As AreaRegionReturn
        
        ''' <summary>
        ''' CPIShopShopClass is the parameter type of this operation and of ZENLAVIO_EditShop,
        ''' ShopStatusDeactivation and AssignCPIUserToShop. A change to its data contract affects
        ''' all four operations at once.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_AddNewShop", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_AddNewShopResponse")>  _
        Function ZENLAVIO_AddNewShop(ByVal shop As CPIShopShopClass) As Result
        
        ''' <summary>
        ''' Only the shop element is sent; callback and asyncState stay on the client.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_AddNewShop", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_AddNewShopResponse")>  _
        Function BeginZENLAVIO_AddNewShop(ByVal shop As CPIShopShopClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Yields the same Result type as the synchronous add.
        ''' </summary>
        Function EndZENLAVIO_AddNewShop(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' The shop and existingShopName travel as two separately named elements of one request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_EditShop", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_EditShopResponse")>  _
        Function ZENLAVIO_EditShop(ByVal shop As CPIShopShopClass, ByVal existingShopName As String) As Result
        
        ''' <summary>
        ''' Any new message parameter must go before callback, since the last two parameters are the
        ''' ones excluded from the message. Here shop and existingShopName keep their order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/ZENLAVIO_EditShop", ReplyAction:="http://tempuri.org/IDatabaseService/ZENLAVIO_EditShopResponse")>  _
        Function BeginZENLAVIO_EditShop(ByVal shop As CPIShopShopClass, ByVal existingShopName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Blocks until the edit reply arrives and raises any fault from the call.
        ''' </summary>
        Function EndZENLAVIO_EditShop(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' The whole collection goes in a single message, so its size is bounded by the binding's
        ''' message and reader quota limits.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/ShopItem", ReplyAction:="http://tempuri.org/IDatabaseService/ShopItemResponse")>  _
        Function ShopItem(ByVal ShopItemDetails As Global.System.Collections.ObjectModel.ObservableCollection(Of ShopItemLink)) As ShopItemLinkResult
        
        ''' <summary>
        ''' The collection argument is serialized in full when Begin is called. Changes made to it
        ''' afterwards are not part of the sent message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/ShopItem", ReplyAction:="http://tempuri.org/IDatabaseService/ShopItemResponse")>  _
        Function BeginShopItem(ByVal ShopItemDetails As Global.System.Collections.ObjectModel.ObservableCollection(Of ShopItemLink), ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Its reply type, ShopItemLinkResult, is used by no other operation in this contract.
        ''' </summary>
        Function EndShopItem(ByVal result As System.IAsyncResult) As ShopItemLinkResult
        
        ''' <summary>
        ''' Sends the whole CPIShopShopClass, not only an identifier, so every member of its data
        ''' contract is serialized for this call too.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/ShopStatusDeactivation", ReplyAction:="http://tempuri.org/IDatabaseService/ShopStatusDeactivationResponse")>  _
        Function ShopStatusDeactivation(ByVal shop As CPIShopShopClass) As Result
        
        ''' <summary>
        ''' Pairs with EndShopStatusDeactivation through the shared Action and the method name
        ''' pattern.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/ShopStatusDeactivation", ReplyAction:="http://tempuri.org/IDatabaseService/ShopStatusDeactivationResponse")>  _
        Function BeginShopStatusDeactivation(ByVal shop As CPIShopShopClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Faults from the deactivation call surface here.
        ''' </summary>
        Function EndShopStatusDeactivation(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' The element name UserDetails is matched case-sensitively by the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/CreateNewUser", ReplyAction:="http://tempuri.org/IDatabaseService/CreateNewUserResponse")>  _
        Function CreateNewUser(ByVal UserDetails As CPIUserUserClass) As Result
        
        ''' <summary>
        ''' UserDetails must keep its name and type to stay the same operation as CreateNewUser.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/CreateNewUser", ReplyAction:="http://tempuri.org/IDatabaseService/CreateNewUserResponse")>  _
        Function BeginCreateNewUser(ByVal UserDetails As CPIUserUserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the Result of the user creation started by the matching Begin call.
        ''' </summary>
        Function EndCreateNewUser(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' The request carries only the shop element, with no separate user argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/AssignCPIUserToShop", ReplyAction:="http://tempuri.org/IDatabaseService/AssignCPIUserToShopResponse")>  _
        Function AssignCPIUserToShop(ByVal shop As CPIShopShopClass) As Result
        
        ''' <summary>
        ''' Sends the same single-element message as the synchronous assignment.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/AssignCPIUserToShop", ReplyAction:="http://tempuri.org/IDatabaseService/AssignCPIUserToShopResponse")>  _
        Function BeginAssignCPIUserToShop(ByVal shop As CPIShopShopClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Blocks until the assignment reply is received.
        ''' </summary>
        Function EndAssignCPIUserToShop(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' The lowercase c in Createnewcategory style is kept in both the method name and the
        ''' Action. Both are matched literally, so correcting the case in either one breaks the
        ''' call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/CreateNewcategory", ReplyAction:="http://tempuri.org/IDatabaseService/CreateNewcategoryResponse")>  _
        Function CreateNewcategory(ByVal Cat As CPICategoryCategory) As Result
        
        ''' <summary>
        ''' Parameter Cat becomes the request element name and must match the synchronous form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/CreateNewcategory", ReplyAction:="http://tempuri.org/IDatabaseService/CreateNewcategoryResponse")>  _
        Function BeginCreateNewcategory(ByVal Cat As CPICategoryCategory, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Raises any fault from the category creation.
        ''' </summary>
        Function EndCreateNewcategory(ByVal result As System.IAsyncResult) As Result
        
        ''' <summary>
        ''' Uses the same CPICategoryCategory type as CreateNewcategory, so a change to that
        ''' contract affects both operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDatabaseService/CategoryStatus", ReplyAction:="http://tempuri.org/IDatabaseService/CategoryStatusResponse")>  _
        Function CategoryStatus(ByVal Cat As CPICategoryCategory) As Result
        
        ''' <summary>
        ''' Only Cat is sent; callback and asyncState are local.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IDatabaseService/CategoryStatus", ReplyAction:="http://tempuri.org/IDatabaseService/CategoryStatusResponse")>  _
        Function BeginCategoryStatus(ByVal Cat As CPICategoryCategory, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the category status Result and must be called once per Begin.
        ''' </summary>
        Function EndCategoryStatus(ByVal result As System.IAsyncResult) As Result
    End Interface
End Namespace
