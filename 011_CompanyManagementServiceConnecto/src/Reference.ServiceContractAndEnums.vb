' Describes the client-side contract for a remote company management service, plus three
' enumerations exchanged with it. Every operation appears twice, once as a blocking call and once
' as a Begin/End pair. Both forms of one operation carry the same Action and ReplyAction, so they
' send and receive identical messages. Calls go through a channel built on the interface and
' return companies, contractors and regions as result objects. The enumerations are matched to the
' service by the contract names in their attributes, not by their names in Visual Basic.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization


''' <summary>
''' The ConfigurationName is how endpoint configuration finds this contract. A client endpoint must
''' name this exact string for a channel of this interface to be built, and renaming the interface
''' alone leaves that lookup unchanged.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="CompanyManagementSvc.ICompanyManagement")>  _
Public Interface ICompanyManagement
    
    ''' <summary>
    ''' Action and ReplyAction are the headers that mark the request and reply messages. The service
    ''' dispatches on them, so they must match its text character for character. With default
    ''' wrapped messages, the parameter name CompanyDetails also becomes the element name in the
    ''' request. Renaming the parameter therefore changes what goes on the wire.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/CreateCompany", ReplyAction:="http://tempuri.org/ICompanyManagement/CreateCompanyResponse")>  _
    Function CreateCompany(ByVal CompanyDetails As CompanyClass) As CompanyReturn
    
    ''' <summary>
    ''' AsyncPattern makes this Begin method and the End method below one asynchronous form of
    ''' CreateCompany, not a separate operation. Its Action must stay equal to the blocking
    ''' version's Action. The trailing callback and asyncState parameters are not sent; they only
    ''' carry completion notice and caller state.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/CreateCompany", ReplyAction:="http://tempuri.org/ICompanyManagement/CreateCompanyResponse")>  _
    Function BeginCreateCompany(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' End methods take no attribute of their own and are paired with Begin by name. Each call must
    ''' pass the IAsyncResult returned by the matching Begin call, and it yields the same type as
    ''' the blocking call.
    ''' </summary>
    Function EndCreateCompany(ByVal result As System.IAsyncResult) As CompanyReturn
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/UpdateCompany", ReplyAction:="http://tempuri.org/ICompanyManagement/UpdateCompanyResponse")>  _
    Function UpdateCompany(ByVal CompanyDetails As CompanyClass) As CompanyReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/UpdateCompany", ReplyAction:="http://tempuri.org/ICompanyManagement/UpdateCompanyResponse")>  _
    Function BeginUpdateCompany(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateCompany(ByVal result As System.IAsyncResult) As CompanyReturn
    
    ''' <summary>
    ''' SearchCompany is the only operation here that returns a collection. The reply list is
    ''' materialised as an ObservableCollection on this side, so it arrives in a form that can be
    ''' bound and observed for changes.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/SearchCompany", ReplyAction:="http://tempuri.org/ICompanyManagement/SearchCompanyResponse")>  _
    Function SearchCompany(ByVal CompanyDetails As CompanyClass) As System.Collections.ObjectModel.ObservableCollection(Of CompanyResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/SearchCompany", ReplyAction:="http://tempuri.org/ICompanyManagement/SearchCompanyResponse")>  _
    Function BeginSearchCompany(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSearchCompany(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of CompanyResult)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/CompanyStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/CompanyStatusResponse")>  _
    Function CompanyStatus(ByVal CompanyDetails As CompanyClass) As CompanyReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/CompanyStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/CompanyStatusResponse")>  _
    Function BeginCompanyStatus(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCompanyStatus(ByVal result As System.IAsyncResult) As CompanyReturn
    
    ''' <summary>
    ''' RenewLicence returns CompanyResult, while CreateCompany, UpdateCompany, CompanyStatus,
    ''' Companylanguages and SetIntegratedStatus return CompanyReturn. The two reply types are not
    ''' interchangeable, so check the declared type when moving a caller from one operation to
    ''' another.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/RenewLicence", ReplyAction:="http://tempuri.org/ICompanyManagement/RenewLicenceResponse")>  _
    Function RenewLicence(ByVal CompanyDetails As CompanyClass) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/RenewLicence", ReplyAction:="http://tempuri.org/ICompanyManagement/RenewLicenceResponse")>  _
    Function BeginRenewLicence(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndRenewLicence(ByVal result As System.IAsyncResult) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/CompanyLogo", ReplyAction:="http://tempuri.org/ICompanyManagement/CompanyLogoResponse")>  _
    Function CompanyLogo(ByVal CompanyDetails As CompanyClass) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/CompanyLogo", ReplyAction:="http://tempuri.org/ICompanyManagement/CompanyLogoResponse")>  _
    Function BeginCompanyLogo(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCompanyLogo(ByVal result As System.IAsyncResult) As CompanyResult
    
    ''' <summary>
    ''' The operation name appears in both Action strings as written. The service matches on that
    ''' text, so the method name and the Action strings cannot be respelled unless the service
    ''' changes with them.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/DefaltStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/DefaltStatusResponse")>  _
    Function DefaltStatus(ByVal CompanyDetails As CompanyClass) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/DefaltStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/DefaltStatusResponse")>  _
    Function BeginDefaltStatus(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDefaltStatus(ByVal result As System.IAsyncResult) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/Listlanguages", ReplyAction:="http://tempuri.org/ICompanyManagement/ListlanguagesResponse")>  _
    Function Listlanguages(ByVal CompanyDetails As CompanyClass) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/Listlanguages", ReplyAction:="http://tempuri.org/ICompanyManagement/ListlanguagesResponse")>  _
    Function BeginListlanguages(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListlanguages(ByVal result As System.IAsyncResult) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/Companylanguages", ReplyAction:="http://tempuri.org/ICompanyManagement/CompanylanguagesResponse")>  _
    Function Companylanguages(ByVal CompanyDetails As CompanyClass) As CompanyReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/Companylanguages", ReplyAction:="http://tempuri.org/ICompanyManagement/CompanylanguagesResponse")>  _
    Function BeginCompanylanguages(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCompanylanguages(ByVal result As System.IAsyncResult) As CompanyReturn
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/SetIntegratedStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/SetIntegratedStatusResponse")>  _
    Function SetIntegratedStatus(ByVal CompanyDetails As CompanyClass) As CompanyReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/SetIntegratedStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/SetIntegratedStatusResponse")>  _
    Function BeginSetIntegratedStatus(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSetIntegratedStatus(ByVal result As System.IAsyncResult) As CompanyReturn
    
    ''' <summary>
    ''' This parameter is named Company rather than CompanyDetails. Under wrapped messages the
    ''' request element is therefore named Company for this operation only, and this operation and
    ''' its Begin form must keep that name.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/SelectIntegratedStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/SelectIntegratedStatusResponse")>  _
    Function SelectIntegratedStatus(ByVal Company As CompanyClass) As CompanyResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/SelectIntegratedStatus", ReplyAction:="http://tempuri.org/ICompanyManagement/SelectIntegratedStatusResponse")>  _
    Function BeginSelectIntegratedStatus(ByVal Company As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSelectIntegratedStatus(ByVal result As System.IAsyncResult) As CompanyResult
    
    ''' <summary>
    ''' ListContractors takes no input, so its request message has an empty body. The Begin form
    ''' below takes only the callback and state.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/ListContractors", ReplyAction:="http://tempuri.org/ICompanyManagement/ListContractorsResponse")>  _
    Function ListContractors() As ContractorResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/ListContractors", ReplyAction:="http://tempuri.org/ICompanyManagement/ListContractorsResponse")>  _
    Function BeginListContractors(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListContractors(ByVal result As System.IAsyncResult) As ContractorResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/SaveContractor", ReplyAction:="http://tempuri.org/ICompanyManagement/SaveContractorResponse")>  _
    Function SaveContractor(ByVal Contractor As ContractorClass) As ContractorResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/SaveContractor", ReplyAction:="http://tempuri.org/ICompanyManagement/SaveContractorResponse")>  _
    Function BeginSaveContractor(ByVal Contractor As ContractorClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSaveContractor(ByVal result As System.IAsyncResult) As ContractorResult
    
    ''' <summary>
    ''' Contractors are deleted by a Code string, while saving sends a whole ContractorClass. Both
    ''' replies come back as ContractorResult, so a caller reads the outcome from the same type
    ''' after listing, saving or deleting.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/DeleteContractor", ReplyAction:="http://tempuri.org/ICompanyManagement/DeleteContractorResponse")>  _
    Function DeleteContractor(ByVal Code As String) As ContractorResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/DeleteContractor", ReplyAction:="http://tempuri.org/ICompanyManagement/DeleteContractorResponse")>  _
    Function BeginDeleteContractor(ByVal Code As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDeleteContractor(ByVal result As System.IAsyncResult) As ContractorResult
    
    ''' <summary>
    ''' Regions follow the same list, save and delete shape as contractors, using RegionClass in and
    ''' RegionResult out. Changes to one set of operations are usually mirrored in the other.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/ListRegions", ReplyAction:="http://tempuri.org/ICompanyManagement/ListRegionsResponse")>  _
    Function ListRegions() As RegionResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/ListRegions", ReplyAction:="http://tempuri.org/ICompanyManagement/ListRegionsResponse")>  _
    Function BeginListRegions(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListRegions(ByVal result As System.IAsyncResult) As RegionResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/SaveRegion", ReplyAction:="http://tempuri.org/ICompanyManagement/SaveRegionResponse")>  _
    Function SaveRegion(ByVal Region As RegionClass) As RegionResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/SaveRegion", ReplyAction:="http://tempuri.org/ICompanyManagement/SaveRegionResponse")>  _
    Function BeginSaveRegion(ByVal Region As RegionClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSaveRegion(ByVal result As System.IAsyncResult) As RegionResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICompanyManagement/DeleteRegion", ReplyAction:="http://tempuri.org/ICompanyManagement/DeleteRegionResponse")>  _
    Function DeleteRegion(ByVal Code As String) As RegionResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/ICompanyManagement/DeleteRegion", ReplyAction:="http://tempuri.org/ICompanyManagement/DeleteRegionResponse")>  _
    Function BeginDeleteRegion(ByVal Code As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDeleteRegion(ByVal result As System.IAsyncResult) As RegionResult
End Interface

''' <summary>
''' The serializer identifies this type by the contract Name and Namespace, not by the Visual Basic
''' enum name. The Visual Basic type can be renamed freely as long as these two strings stay the
''' same.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Package.PackageType", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService")>  _
Public Enum PackagePackageType
    
    ''' <summary>
    ''' EnumMemberAttribute without a Value sends the member name as text, so Standard goes over the
    ''' wire as "Standard", not as 0. Renaming a member breaks the exchange, while changing its
    ''' number does not.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Standard = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Professional = 1
End Enum

''' <summary>
''' The integration flag also has a member called Standard, but here it is 1, whereas
''' PackagePackageType.Standard is 0. Convert between the two by name, never by casting the number.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Package.IntegratedType", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService")>  _
Public Enum PackageIntegratedType
    
    ''' <summary>
    ''' None is 0, so a PackageIntegratedType field that is never assigned serializes as "None".
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    None = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Standard = 1
End Enum

''' <summary>
''' The contract name text must stay spelled exactly as given, including Enviornment, because the
''' service's own type carries that name. Correcting it here would stop values from matching.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Environment.EnviornmentType", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService")>  _
Public Enum EnvironmentEnviornmentType
    
    ''' <summary>
    ''' LIVE is 0, so an unassigned EnvironmentEnviornmentType value is sent as "LIVE". Code that
    ''' builds requests should set the environment explicitly rather than relying on the default.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    LIVE = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UAT = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    OTE = 2
    
    ''' <summary>
    ''' Incoming data may hold only the four names declared here. A name the service adds later
    ''' cannot be read into this type, and deserialization of that reply fails until a matching
    ''' member is added.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DEV = 3
End Enum
