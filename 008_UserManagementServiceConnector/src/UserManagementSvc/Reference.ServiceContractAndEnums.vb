' Declares the client side of the user management service contract. The enums define named values
' that cross the wire inside request and response objects. IUser lists the operations, and most of
' them take a UserClass. Each operation appears three times: as a blocking call, and as a
' Begin/End pair that shares its Action and ReplyAction, so both forms send the same SOAP message.
' UserManagementServiceInstance pairs this contract with a binding and address built in code
' rather than read from configuration.
Option Strict On
Option Explicit On


Namespace UserManagementSvc
    
    ''' <summary>
    ''' The wire name "Account.AccountType" and its namespace must match the service exactly, or
    ''' values fail to deserialize. The VB name AccountAccountType is local only, so renaming it
    ''' does not change the contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    <System.Runtime.Serialization.DataContractAttribute(Name:="Account.AccountType", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService")>  _
    Public Enum AccountAccountType
        
        ''' <summary>
        ''' EnumMember without Value serializes each member by its name, not its number.
        ''' AccountAccountType.User (4) is sent as "User". Renaming a member changes what is sent,
        ''' and a name the client does not declare fails to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MelnemexAdmin = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ResellerAdmin = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ResellerUser = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        CompanyAdmin = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        User = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ClientUser = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        StromaClientUser = 6
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        StromaUser = 7
        
        ''' <summary>
        ''' The brackets only escape the VB keyword; the member is sent as "Operator".
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        [Operator] = 8
    End Enum
    
    ''' <summary>
    ''' Like AccountAccountType, the dotted wire name maps to a flattened local name, and only the
    ''' wire name and namespace have to match the service.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    <System.Runtime.Serialization.DataContractAttribute(Name:="DepartmentType.Procedure", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService")>  _
    Public Enum DepartmentTypeProcedure
        
        ''' <summary>
        ''' Zero is the default for any enum field, so an object whose procedure is never set sends
        ''' "None".
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        None = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Create_Department = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Update_Department = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Deactivate = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Activate = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        InsertType = 5
        
        ''' <summary>
        ''' These two values differ from MethodTypeProcedure, where AddOrUpdate is 16 and Delete is
        ''' 15. Convert between the two enums by name, never by number: casting
        ''' DepartmentTypeProcedure.Delete (7) to MethodTypeProcedure gives ForgotPassword_Email.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        AddOrUpdate = 6
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Delete = 7
    End Enum
    
    ''' <summary>
    ''' ConfigurationName is the contract name that a config endpoint entry would have to use. The
    ''' contract's own name and namespace, which default to IUser under tempuri.org, are what appear
    ''' in the Action URIs below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    <System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UserManagementSvc.IUser")>  _
    Public Interface IUser
        
        ''' <summary>
        ''' The Action must equal the service's action string exactly, because the service
        ''' dispatches on it. ReplyAction is the Action with "Response" appended, and the client
        ''' expects it on the reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/UserFunctions", ReplyAction:="http://tempuri.org/IUser/UserFunctionsResponse")>  _
        Function UserFunctions(ByVal UserDetails As UserClass) As UserResult
        
        ''' <summary>
        ''' AsyncPattern marks this as the start of the asynchronous form of UserFunctions. WCF
        ''' pairs it by name with EndUserFunctions, and callback and asyncState are passed through
        ''' untouched to the IAsyncResult it returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/UserFunctions", ReplyAction:="http://tempuri.org/IUser/UserFunctionsResponse")>  _
        Function BeginUserFunctions(ByVal UserDetails As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' An End method carries no attribute of its own. It takes the IAsyncResult returned by the
        ''' matching Begin call, blocks until the reply arrives, and returns the same type as the
        ''' blocking form.
        ''' </summary>
        Function EndUserFunctions(ByVal result As System.IAsyncResult) As UserResult
        
        ''' <summary>
        ''' This is the only operation with two body parameters, so the request wraps both a
        ''' department element and a user element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/Departments", ReplyAction:="http://tempuri.org/IUser/DepartmentsResponse")>  _
        Function Departments(ByVal Department As UserDepartment, ByVal User As UserClass) As CompanyDepartmentResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/Departments", ReplyAction:="http://tempuri.org/IUser/DepartmentsResponse")>  _
        Function BeginDepartments(ByVal Department As UserDepartment, ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndDepartments(ByVal result As System.IAsyncResult) As CompanyDepartmentResult
        
        ''' <summary>
        ''' On the wire the result is a repeated element list. ObservableCollection is only the
        ''' client-side type that the list is read into.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/CompanyDepartmentsListGetbyCompanyId", ReplyAction:="http://tempuri.org/IUser/CompanyDepartmentsListGetbyCompanyIdResponse")>  _
        Function CompanyDepartmentsListGetbyCompanyId(ByVal User As UserClass) As System.Collections.ObjectModel.ObservableCollection(Of CompanyDepartmentResult)
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/CompanyDepartmentsListGetbyCompanyId", ReplyAction:="http://tempuri.org/IUser/CompanyDepartmentsListGetbyCompanyIdResponse")>  _
        Function BeginCompanyDepartmentsListGetbyCompanyId(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCompanyDepartmentsListGetbyCompanyId(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of CompanyDepartmentResult)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/ListUsers", ReplyAction:="http://tempuri.org/IUser/ListUsersResponse")>  _
        Function ListUsers(ByVal User As UserClass) As System.Collections.ObjectModel.ObservableCollection(Of UserResult)
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/ListUsers", ReplyAction:="http://tempuri.org/IUser/ListUsersResponse")>  _
        Function BeginListUsers(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndListUsers(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of UserResult)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/GetFormOwnerIdForForm", ReplyAction:="http://tempuri.org/IUser/GetFormOwnerIdForFormResponse")>  _
        Function GetFormOwnerIdForForm(ByVal User As UserClass) As FormOwnerDetailsResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/GetFormOwnerIdForForm", ReplyAction:="http://tempuri.org/IUser/GetFormOwnerIdForFormResponse")>  _
        Function BeginGetFormOwnerIdForForm(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetFormOwnerIdForForm(ByVal result As System.IAsyncResult) As FormOwnerDetailsResult
        
        ''' <summary>
        ''' UsersDetail, UserDetail and UsersDetails differ by single letters, yet they are separate
        ''' operations with different actions and return types: a collection of UserDetailsResult, a
        ''' single UserDetailsResult, and a UsersDetailsResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/UsersDetail", ReplyAction:="http://tempuri.org/IUser/UsersDetailResponse")>  _
        Function UsersDetail(ByVal User As UserClass) As System.Collections.ObjectModel.ObservableCollection(Of UserDetailsResult)
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/UsersDetail", ReplyAction:="http://tempuri.org/IUser/UsersDetailResponse")>  _
        Function BeginUsersDetail(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndUsersDetail(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of UserDetailsResult)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/UserDetail", ReplyAction:="http://tempuri.org/IUser/UserDetailResponse")>  _
        Function UserDetail(ByVal User As UserClass) As UserDetailsResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/UserDetail", ReplyAction:="http://tempuri.org/IUser/UserDetailResponse")>  _
        Function BeginUserDetail(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndUserDetail(ByVal result As System.IAsyncResult) As UserDetailsResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/MobileUserLogin", ReplyAction:="http://tempuri.org/IUser/MobileUserLoginResponse")>  _
        Function MobileUserLogin(ByVal User As UserClass) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/MobileUserLogin", ReplyAction:="http://tempuri.org/IUser/MobileUserLoginResponse")>  _
        Function BeginMobileUserLogin(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndMobileUserLogin(ByVal result As System.IAsyncResult) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/MobileForgotPassword", ReplyAction:="http://tempuri.org/IUser/MobileForgotPasswordResponse")>  _
        Function MobileForgotPassword(ByVal User As UserClass) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/MobileForgotPassword", ReplyAction:="http://tempuri.org/IUser/MobileForgotPasswordResponse")>  _
        Function BeginMobileForgotPassword(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndMobileForgotPassword(ByVal result As System.IAsyncResult) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/MobileReSetPassword", ReplyAction:="http://tempuri.org/IUser/MobileReSetPasswordResponse")>  _
        Function MobileReSetPassword(ByVal User As UserClass) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/MobileReSetPassword", ReplyAction:="http://tempuri.org/IUser/MobileReSetPasswordResponse")>  _
        Function BeginMobileReSetPassword(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndMobileReSetPassword(ByVal result As System.IAsyncResult) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/GetGroupPermissions", ReplyAction:="http://tempuri.org/IUser/GetGroupPermissionsResponse")>  _
        Function GetGroupPermissions(ByVal User As UserClass) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/GetGroupPermissions", ReplyAction:="http://tempuri.org/IUser/GetGroupPermissionsResponse")>  _
        Function BeginGetGroupPermissions(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetGroupPermissions(ByVal result As System.IAsyncResult) As UserResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/CheckForOtherAdminsInCompany", ReplyAction:="http://tempuri.org/IUser/CheckForOtherAdminsInCompanyResponse")>  _
        Function CheckForOtherAdminsInCompany(ByVal User As UserClass) As AdminCheckResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/CheckForOtherAdminsInCompany", ReplyAction:="http://tempuri.org/IUser/CheckForOtherAdminsInCompanyResponse")>  _
        Function BeginCheckForOtherAdminsInCompany(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCheckForOtherAdminsInCompany(ByVal result As System.IAsyncResult) As AdminCheckResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/CheckIfUserIsCompanyAdmin", ReplyAction:="http://tempuri.org/IUser/CheckIfUserIsCompanyAdminResponse")>  _
        Function CheckIfUserIsCompanyAdmin(ByVal User As UserClass) As AdminCheckResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/CheckIfUserIsCompanyAdmin", ReplyAction:="http://tempuri.org/IUser/CheckIfUserIsCompanyAdminResponse")>  _
        Function BeginCheckIfUserIsCompanyAdmin(ByVal User As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCheckIfUserIsCompanyAdmin(ByVal result As System.IAsyncResult) As AdminCheckResult
        
        ''' <summary>
        ''' The only operation with no input, so its request body is an empty wrapper and the reply
        ''' is a single Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/ServiceActivation", ReplyAction:="http://tempuri.org/IUser/ServiceActivationResponse")>  _
        Function ServiceActivation() As Boolean
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/ServiceActivation", ReplyAction:="http://tempuri.org/IUser/ServiceActivationResponse")>  _
        Function BeginServiceActivation(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndServiceActivation(ByVal result As System.IAsyncResult) As Boolean
        
        ''' <summary>
        ''' In a wrapped message, parameter names become the XML element names, and XML is
        ''' case-sensitive. The lower-case user here and in UserLogs must therefore stay as the
        ''' service declares it; it cannot be aligned with the User used elsewhere.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/UsersDetails", ReplyAction:="http://tempuri.org/IUser/UsersDetailsResponse")>  _
        Function UsersDetails(ByVal user As UserClass) As UsersDetailsResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/UsersDetails", ReplyAction:="http://tempuri.org/IUser/UsersDetailsResponse")>  _
        Function BeginUsersDetails(ByVal user As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndUsersDetails(ByVal result As System.IAsyncResult) As UsersDetailsResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IUser/UserLogs", ReplyAction:="http://tempuri.org/IUser/UserLogsResponse")>  _
        Function UserLogs(ByVal user As UserClass) As UsersLogResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IUser/UserLogs", ReplyAction:="http://tempuri.org/IUser/UserLogsResponse")>  _
        Function BeginUserLogs(ByVal user As UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndUserLogs(ByVal result As System.IAsyncResult) As UsersLogResult
    End Interface
    
    ''' <summary>
    ''' Like the other enums, values cross the wire by member name under the wire name
    ''' "MethodType.Procedure". Both sides must know every member sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    <System.Runtime.Serialization.DataContractAttribute(Name:="MethodType.Procedure", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService")>  _
    Public Enum MethodTypeProcedure
        
        ''' <summary>
        ''' Zero is the default, so a request whose method type is never set arrives as "None".
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        None = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Create = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Update = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Deactivate = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Activate = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ViewUser = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ResetPassword = 6
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ForgotPassword_Email = 7
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ForgotPassword_Reset = 8
        
        ''' <summary>
        ''' The brackets escape the VB keyword; the member is sent as "Login".
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        [Login] = 9
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        AssignUser_To_Department = 10
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Unlock = 11
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        GroupPermissions = 12
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ChangePassword = 13
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ChangeUserPasswordByAdmin = 14
        
        ''' <summary>
        ''' Delete and AddOrUpdate here have different numbers from their DepartmentTypeProcedure
        ''' namesakes, which only matters in local code that casts through integers.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Delete = 15
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        AddOrUpdate = 16
        
        ''' <summary>
        ''' Recall is the highest value. A member added here that the service does not declare fails
        ''' on the service side when sent.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Recall = 17
    End Enum
End Namespace
