' Declares the client-side contract for a remote database-integration service, along with two
' enumerations that travel in its messages. Each of the thirteen operations appears three ways: a
' blocking call, and a Begin/End pair for asynchronous use. A Begin/End pair shares its Action and
' ReplyAction strings with the matching blocking method, so on the wire they are one operation. A
' caller starts with Begin, keeps the returned IAsyncResult, and passes it to End to get the typed
' result. Every operation except Ping sends a SecurityClass argument with each request.
Namespace DBIntegrationSvc
    
    ''' <summary>
    ''' ConfigurationName is the key a client endpoint's contract setting must use to bind to this
    ''' interface; changing it without changing the configuration leaves the endpoint unresolved.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="DBIntegrationSvc.DBIntegrationService")>  _
    Public Interface DBIntegrationService
        
        ''' <summary>
        ''' The Action and ReplyAction URIs are matched exactly against the service's own contract,
        ''' so editing either string breaks the call even if the method name still matches.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/SetupService", ReplyAction:="http://tempuri.org/DBIntegrationService/SetupServiceResponse")>  _
        Function SetupService(ByVal uniquePass As String, ByVal securityData As SecurityClass) As ReturnResult
        
        ''' <summary>
        ''' AsyncPattern:=True marks this as the start half of an asynchronous pair; WCF finds the
        ''' finishing half by the End prefix plus the same operation name. The callback fires when
        ''' the reply arrives, and asyncState is handed back unchanged through
        ''' IAsyncResult.AsyncState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/SetupService", ReplyAction:="http://tempuri.org/DBIntegrationService/SetupServiceResponse")>  _
        Function BeginSetupService(ByVal uniquePass As String, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Carries no attribute because WCF takes its contract details from the matching Begin
        ''' method. It must get the exact IAsyncResult that BeginSetupService returned, and any
        ''' fault from the call is raised here, not in Begin.
        ''' </summary>
        Function EndSetupService(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' Only the security argument is sent; the connection list comes back wrapped in its own
        ''' result type rather than the plain ReturnResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/GetConnectionStrings", ReplyAction:="http://tempuri.org/DBIntegrationService/GetConnectionStringsResponse")>  _
        Function GetConnectionStrings(ByVal securityData As SecurityClass) As ReturnResult_ConnectionList
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/GetConnectionStrings", ReplyAction:="http://tempuri.org/DBIntegrationService/GetConnectionStringsResponse")>  _
        Function BeginGetConnectionStrings(ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetConnectionStrings(ByVal result As System.IAsyncResult) As ReturnResult_ConnectionList
        
        ''' <summary>
        ''' The ConnectionStrings value is serialized whole into the request, so its data-contract
        ''' shape must match what the service expects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/SetConnectionString", ReplyAction:="http://tempuri.org/DBIntegrationService/SetConnectionStringResponse")>  _
        Function SetConnectionString(ByVal connectionString As ConnectionStrings, ByVal securityData As SecurityClass) As ReturnResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/SetConnectionString", ReplyAction:="http://tempuri.org/DBIntegrationService/SetConnectionStringResponse")>  _
        Function BeginSetConnectionString(ByVal connectionString As ConnectionStrings, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndSetConnectionString(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' connectionID selects one of the connections the service holds; the table names come back
        ''' as a list of strings.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/GetTables", ReplyAction:="http://tempuri.org/DBIntegrationService/GetTablesResponse")>  _
        Function GetTables(ByVal connectionID As Integer, ByVal securityData As SecurityClass) As ReturnResult_StringList
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/GetTables", ReplyAction:="http://tempuri.org/DBIntegrationService/GetTablesResponse")>  _
        Function BeginGetTables(ByVal connectionID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetTables(ByVal result As System.IAsyncResult) As ReturnResult_StringList
        
        ''' <summary>
        ''' Needs both the connection and the table name; the field description is returned as a
        ''' data table instead of a list.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/GetTableFields", ReplyAction:="http://tempuri.org/DBIntegrationService/GetTableFieldsResponse")>  _
        Function GetTableFields(ByVal connectionID As Integer, ByVal tableName As String, ByVal securityData As SecurityClass) As ReturnResult_DataTable
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/GetTableFields", ReplyAction:="http://tempuri.org/DBIntegrationService/GetTableFieldsResponse")>  _
        Function BeginGetTableFields(ByVal connectionID As Integer, ByVal tableName As String, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetTableFields(ByVal result As System.IAsyncResult) As ReturnResult_DataTable
        
        ''' <summary>
        ''' formStructureID is the key here, not a connection ID, so mappings are looked up by form
        ''' structure.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/GetMappings", ReplyAction:="http://tempuri.org/DBIntegrationService/GetMappingsResponse")>  _
        Function GetMappings(ByVal formStructureID As Integer, ByVal securityData As SecurityClass) As ReturnResult_StructureMap
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/GetMappings", ReplyAction:="http://tempuri.org/DBIntegrationService/GetMappingsResponse")>  _
        Function BeginGetMappings(ByVal formStructureID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetMappings(ByVal result As System.IAsyncResult) As ReturnResult_StructureMap
        
        ''' <summary>
        ''' The StructureMap sent here is the same type that GetMappings returns inside its result
        ''' wrapper, so a caller can fetch, edit and send it back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/SetMappings", ReplyAction:="http://tempuri.org/DBIntegrationService/SetMappingsResponse")>  _
        Function SetMappings(ByVal structureMap As StructureMap, ByVal securityData As SecurityClass) As ReturnResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/SetMappings", ReplyAction:="http://tempuri.org/DBIntegrationService/SetMappingsResponse")>  _
        Function BeginSetMappings(ByVal structureMap As StructureMap, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndSetMappings(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' showDeleted is passed straight to the service as a flag; the list returned is plain
        ''' strings, which are the same kind of value that GetDataSet and GetDataSetData take as
        ''' dataSetReference.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/GetDataSetList", ReplyAction:="http://tempuri.org/DBIntegrationService/GetDataSetListResponse")>  _
        Function GetDataSetList(ByVal showDeleted As Boolean, ByVal securityData As SecurityClass) As ReturnResult_StringList
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/GetDataSetList", ReplyAction:="http://tempuri.org/DBIntegrationService/GetDataSetListResponse")>  _
        Function BeginGetDataSetList(ByVal showDeleted As Boolean, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetDataSetList(ByVal result As System.IAsyncResult) As ReturnResult_StringList
        
        ''' <summary>
        ''' Looks up one data set by its string reference and returns its structure, while
        ''' GetDataSetData with the same reference returns rows as a data table.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/GetDataSet", ReplyAction:="http://tempuri.org/DBIntegrationService/GetDataSetResponse")>  _
        Function GetDataSet(ByVal dataSetReference As String, ByVal securityData As SecurityClass) As ReturnResult_DatasetStructure
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/GetDataSet", ReplyAction:="http://tempuri.org/DBIntegrationService/GetDataSetResponse")>  _
        Function BeginGetDataSet(ByVal dataSetReference As String, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetDataSet(ByVal result As System.IAsyncResult) As ReturnResult_DatasetStructure
        
        ''' <summary>
        ''' Sends a whole CustomDataset in one request and returns only the generic ReturnResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/SetDataSet", ReplyAction:="http://tempuri.org/DBIntegrationService/SetDataSetResponse")>  _
        Function SetDataSet(ByVal dataSetData As CustomDataset, ByVal securityData As SecurityClass) As ReturnResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/SetDataSet", ReplyAction:="http://tempuri.org/DBIntegrationService/SetDataSetResponse")>  _
        Function BeginSetDataSet(ByVal dataSetData As CustomDataset, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndSetDataSet(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' Shares its parameter list with GetDataSet; only the result type differs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/GetDataSetData", ReplyAction:="http://tempuri.org/DBIntegrationService/GetDataSetDataResponse")>  _
        Function GetDataSetData(ByVal dataSetReference As String, ByVal securityData As SecurityClass) As ReturnResult_DataTable
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/GetDataSetData", ReplyAction:="http://tempuri.org/DBIntegrationService/GetDataSetDataResponse")>  _
        Function BeginGetDataSetData(ByVal dataSetReference As String, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetDataSetData(ByVal result As System.IAsyncResult) As ReturnResult_DataTable
        
        ''' <summary>
        ''' formData is sent as a single string together with two integer keys, the form and its
        ''' form structure.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/SaveFormData", ReplyAction:="http://tempuri.org/DBIntegrationService/SaveFormDataResponse")>  _
        Function SaveFormData(ByVal formData As String, ByVal formID As Integer, ByVal formStructureID As Integer, ByVal securityData As SecurityClass) As ReturnResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/SaveFormData", ReplyAction:="http://tempuri.org/DBIntegrationService/SaveFormDataResponse")>  _
        Function BeginSaveFormData(ByVal formData As String, ByVal formID As Integer, ByVal formStructureID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndSaveFormData(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' Ping carries no security argument, which makes it the one operation a caller can send
        ''' before it has security data.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DBIntegrationService/Ping", ReplyAction:="http://tempuri.org/DBIntegrationService/PingResponse")>  _
        Function Ping(ByVal callTime As Date) As Pong
        
        ''' <summary>
        ''' Like the other Begin methods, it returns at once; the Pong comes only from EndPing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/DBIntegrationService/Ping", ReplyAction:="http://tempuri.org/DBIntegrationService/PingResponse")>  _
        Function BeginPing(ByVal callTime As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Must be given the IAsyncResult from BeginPing; passing one from another Begin call
        ''' fails.
        ''' </summary>
        Function EndPing(ByVal result As System.IAsyncResult) As Pong
    End Interface
    
    ''' <summary>
    ''' The data-contract Name holds a dot, so the serialized type name differs from the VB enum
    ''' name; both Name and Namespace must match the service for the value to deserialize.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Enums.DBConnectionTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration")>  _
    Public Enum EnumsDBConnectionTypes As Integer
        
        ''' <summary>
        ''' EnumMember with no Value serializes each member by its name, not its number, so renaming
        ''' a member changes what goes over the wire. Zero is also what an unset field of this type
        ''' holds.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Undefined = 0
        
        ''' <summary>
        ''' The numbers are set explicitly, so code that casts to or from Integer gets these same
        ''' values.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MSSQL = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MySQL = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MSSQL_ALT = 3
    End Enum
    
    ''' <summary>
    ''' Serialized by member name under the same namespace as the connection-type enum, so its
    ''' members cannot be renamed without matching changes on the service.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Enums.ErrorAction", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration")>  _
    Public Enum EnumsErrorAction As Integer
        
        ''' <summary>
        ''' Zero is the default for an uninitialized field, so a message that never sets this value
        ''' carries Undefined.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Undefined = 0
        
        ''' <summary>
        ''' Member names, including their suffixes, are the wire values, so they have to stay
        ''' exactly as the service declares them.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Rollback_All_NotImplemented = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Rollback_Continue_NotImplemented = 2
        
        ''' <summary>
        ''' Both EnumMember attributes here carry no Value, so deserializing a name the client does
        ''' not know throws rather than mapping to a number.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Continue_Unreported = 3
        
        ''' <summary>
        ''' Highest value in the enum; a value added later should also carry EnumMemberAttribute, or
        ''' it cannot be serialized.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        BreakOperation = 4
    End Enum
End Namespace
