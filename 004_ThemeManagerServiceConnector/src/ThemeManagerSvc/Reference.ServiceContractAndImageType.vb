' Defines the client-side WCF service contract for a theme service and the image-type enum that is
' sent with image uploads. Each operation appears three times: once as a blocking call and once as
' a Begin/End pair that share its Action and ReplyAction, so WCF treats all three as a single
' operation. A caller using the asynchronous form calls Begin first, keeps the returned
' IAsyncResult, and passes it to the matching End method to get the reply. Every operation takes
' SecurityDetails as its first argument.
Option Strict On
Option Explicit On


Namespace ThemeManagerSvc
    
    ''' <summary>
    ''' ConfigurationName is the key a proxy or channel factory for this interface uses to find its
    ''' endpoint entry in configuration, so renaming it means updating the config too.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ThemeManagerSvc.IThemeService")>  _
    Public Interface IThemeService
        
        ''' <summary>
        ''' Blocks until the reply arrives and returns the ReturnResult built from the
        ''' GetThemeResponse message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IThemeService/GetTheme", ReplyAction:="http://tempuri.org/IThemeService/GetThemeResponse")>  _
        Function GetTheme(ByVal security As SecurityDetails) As ReturnResult
        
        ''' <summary>
        ''' AsyncPattern tells WCF to pair this method with EndGetTheme by name; because the Action
        ''' matches the synchronous method, both forms send the same message on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IThemeService/GetTheme", ReplyAction:="http://tempuri.org/IThemeService/GetThemeResponse")>  _
        Function BeginGetTheme(ByVal security As SecurityDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' End methods carry no OperationContract of their own. Pass the IAsyncResult that
        ''' BeginGetTheme returned, usually from inside the callback; the reply or any fault comes
        ''' out here.
        ''' </summary>
        Function EndGetTheme(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' The theme is sent as a JSON string, and the contract passes it through unchanged without
        ''' checking its contents.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IThemeService/CreateTheme", ReplyAction:="http://tempuri.org/IThemeService/CreateThemeResponse")>  _
        Function CreateTheme(ByVal security As SecurityDetails, ByVal themeJson As String) As ReturnResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IThemeService/CreateTheme", ReplyAction:="http://tempuri.org/IThemeService/CreateThemeResponse")>  _
        Function BeginCreateTheme(ByVal security As SecurityDetails, ByVal themeJson As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCreateTheme(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' This operation is the only one that uses dedicated request and result types instead of
        ''' ReturnResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IThemeService/UploadImageForTheme", ReplyAction:="http://tempuri.org/IThemeService/UploadImageForThemeResponse")>  _
        Function UploadImageForTheme(ByVal security As SecurityDetails, ByVal uploadRequest As UploadImageRequest) As UploadImageResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IThemeService/UploadImageForTheme", ReplyAction:="http://tempuri.org/IThemeService/UploadImageForThemeResponse")>  _
        Function BeginUploadImageForTheme(ByVal security As SecurityDetails, ByVal uploadRequest As UploadImageRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndUploadImageForTheme(ByVal result As System.IAsyncResult) As UploadImageResult
        
        ''' <summary>
        ''' In a wrapped message, parameter names become element names, so renaming ThemeColours
        ''' changes what the service receives. The collection is serialized as a plain list.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IThemeService/UploadThemeColours", ReplyAction:="http://tempuri.org/IThemeService/UploadThemeColoursResponse")>  _
        Function UploadThemeColours(ByVal security As SecurityDetails, ByVal ThemeColours As System.Collections.ObjectModel.ObservableCollection(Of ThemeColour)) As ReturnResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IThemeService/UploadThemeColours", ReplyAction:="http://tempuri.org/IThemeService/UploadThemeColoursResponse")>  _
        Function BeginUploadThemeColours(ByVal security As SecurityDetails, ByVal ThemeColours As System.Collections.ObjectModel.ObservableCollection(Of ThemeColour), ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndUploadThemeColours(ByVal result As System.IAsyncResult) As ReturnResult
        
        ''' <summary>
        ''' Fetching the colours takes only the security details, and the colours come back inside a
        ''' ReturnResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IThemeService/GetAllThemeColours", ReplyAction:="http://tempuri.org/IThemeService/GetAllThemeColoursResponse")>  _
        Function GetAllThemeColours(ByVal security As SecurityDetails) As ReturnResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IThemeService/GetAllThemeColours", ReplyAction:="http://tempuri.org/IThemeService/GetAllThemeColoursResponse")>  _
        Function BeginGetAllThemeColours(ByVal security As SecurityDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetAllThemeColours(ByVal result As System.IAsyncResult) As ReturnResult
    End Interface
    
    ''' <summary>
    ''' The Name and Namespace must match the service's data contract, or the enum values will not
    ''' be recognised on either side.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ImageType", [Namespace]:="http://schemas.datacontract.org/2004/07/ThemeManagerService.Classes")>  _
    Public Enum ImageType As Integer
        
        ''' <summary>
        ''' An EnumMember without a Value is sent by its member name, not by its integer, so the
        ''' names below are part of the wire format.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        BackdropImagePath = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        LogoLoginImagePath = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        AppIconImagePath = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        LogoNormalImagePath = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        LogoLargeImagePath = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        LoginScreenImagePath = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MainButtonBackgroundImagePath = 6
        
        ''' <summary>
        ''' Keep this member's spelling exactly as it stands, because the name is what goes over the
        ''' wire.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MainButtonReiszeBackgroundImagePath = 7
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SubButtonBackgroundImagePath = 8
        
        ''' <summary>
        ''' DataContractSerializer rejects enum values not listed here, so both sides need the same
        ''' set of members.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SurveyTableSelectionImagePath = 9
    End Enum
    
End Namespace
