' Declares four enumerations that travel between this program and a remote service through
' data-contract serialization: media kinds, metadata field types, metadata owner types and
' submission states. Each member is marked as an enum member, so the serializer writes and reads
' it by its name rather than by its integer value. The contract name and namespace on each enum
' must match what the service expects for messages to bind.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization


''' <summary>
''' Values run without gaps from 0 to 10. Renaming a member changes its serialized name. Casting an
''' integer outside that set to this type makes serialization fail, because no member matches it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MediaTypeMedia", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Enum MediaTypeMedia As Integer
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Photo = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Video = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Audio = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Document = 3
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Predefine = 4
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DocumentUPload = 5
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    SQLite = 6
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    CompanyLogo = 7
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    File = 8
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    PreloadImage = 9
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Unknown = 10
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataDataType", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Enum MetaDataDataType As Integer
    
    ''' <summary>
    ''' With no explicit value on the attribute, the serialized name is the member name as spelled,
    ''' so the leading underscore is part of what the service sees.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _Date = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _DateTime = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _Text = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _Numeric = 3
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _DropDown = 4
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _Gps = 5
    
    ''' <summary>
    ''' These last three members lack the underscore, so their names on the wire differ in style
    ''' from the ones above; keep both spellings exactly as they are.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DataTable = 6
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DataTableReference = 7
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    LISTBOX = 8
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Enum MetaDataTypes As Integer
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Person = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Company = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Building = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Item = 3
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Form = 4
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SubmissionStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Enum SubmissionStatus As Integer
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    NotSent = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Successful = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Pending = 2
    
    ''' <summary>
    ''' Failed jumps to 99, leaving 3 through 98 unnamed. An integer in that gap cast to this type
    ''' has no member to serialize as.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Failed = 99
End Enum
