' Stand-in for the DocuWare client library (DocuWare.Platform.ServerClient), which is not served.
' It holds only the members that DocumentUpload's MethodDocuWare and DocuWareMapping call. It talks
' to the DocuWare Platform server (a host not rebuilt here) over its web interface with JSON:
' Create signs in and throws when the server can't be reached or refuses the sign-in.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

''' <summary>A signed-in session with a DocuWare Platform server.</summary>
Public Class ServiceConnection

    Private ReadOnly _baseUri As Uri
    Private ReadOnly _cookies As New CookieContainer

    Private Sub New(baseUri As Uri)
        Dim text As String = baseUri.ToString()
        If Not text.EndsWith("/") Then text &= "/"
        _baseUri = New Uri(text)
    End Sub

    Public Shared Function Create(serviceUri As Uri, user As String, password As String) As ServiceConnection
        Return Create(serviceUri, user, password, Nothing)
    End Function

    ''' <summary>
    ''' Signs in; a WebException (unreachable server, refused sign-in) goes to the caller.
    ''' </summary>
    Public Shared Function Create(serviceUri As Uri, user As String, password As String, organization As String) As ServiceConnection
        Dim connection As New ServiceConnection(serviceUri)
        Dim form As String = "UserName=" & Uri.EscapeDataString(If(user, "")) &
                             "&Password=" & Uri.EscapeDataString(If(password, "")) &
                             "&RememberMe=false&RedirectToMyselfInCaseOfError=false"
        If Not String.IsNullOrEmpty(organization) Then form &= "&Organization=" & Uri.EscapeDataString(organization)
        connection.Send("Account/Logon", "POST", form)
        Return connection
    End Function

    Public ReadOnly Property Organizations As List(Of Organization)
        Get
            Return Items(GetJson("Organizations"), "Organization").
                Select(Function(o) New Organization(Me, CStr(o("Id")), CStr(o("Name")))).ToList
        End Get
    End Property

    Friend Function GetJson(relativePath As String) As JObject
        Return JObject.Parse(Send(relativePath, "GET", Nothing))
    End Function

    Friend Shared Function Items(json As JObject, name As String) As IEnumerable(Of JToken)
        Dim list As JToken = json(name)
        If list Is Nothing Then Return New List(Of JToken)
        Return list.Children()
    End Function

    Private Function Send(relativePath As String, method As String, form As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(New Uri(_baseUri, relativePath)), HttpWebRequest)
        request.Method = method
        request.Accept = "application/json"
        request.CookieContainer = _cookies
        If form IsNot Nothing Then
            Dim body As Byte() = Encoding.UTF8.GetBytes(form)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = body.Length
            Using stream = request.GetRequestStream()
                stream.Write(body, 0, body.Length)
            End Using
        End If
        Using response = request.GetResponse()
            Using reader As New StreamReader(response.GetResponseStream())
                Return reader.ReadToEnd()
            End Using
        End Using
    End Function
End Class

Public Class Organization
    Private ReadOnly _connection As ServiceConnection
    Public ReadOnly Property Id As String
    Public ReadOnly Property Name As String

    Friend Sub New(connection As ServiceConnection, id As String, name As String)
        _connection = connection
        Me.Id = id
        Me.Name = name
    End Sub

    Public Function GetFileCabinetsFromFilecabinetsRelation() As FileCabinets
        Dim json = _connection.GetJson("FileCabinets?orgid=" & Uri.EscapeDataString(If(Id, "")))
        Return New FileCabinets With {
            .FileCabinet = ServiceConnection.Items(json, "FileCabinet").
                Select(Function(c) New FileCabinet(_connection, CStr(c("Id")), CStr(c("Name")), CBool(If(c("IsBasket"), False)))).ToList
        }
    End Function
End Class

Public Class FileCabinets
    Public Property FileCabinet As List(Of FileCabinet)
End Class

''' <summary>A file cabinet or basket of an organisation.</summary>
Public Class FileCabinet
    Private ReadOnly _connection As ServiceConnection
    Public ReadOnly Property Id As String
    Public ReadOnly Property Name As String
    Public ReadOnly Property IsBasket As Boolean

    Friend Sub New(connection As ServiceConnection, id As String, name As String, isBasket As Boolean)
        _connection = connection
        Me.Id = id
        Me.Name = name
        Me.IsBasket = isBasket
    End Sub

    Public Function GetDialogInfosFromDialogsRelation() As DialogInfos
        Dim json = _connection.GetJson("FileCabinets/" & Uri.EscapeDataString(Id) & "/Dialogs")
        Return New DialogInfos With {
            .Dialog = ServiceConnection.Items(json, "Dialog").
                Select(Function(d) New DialogInfo(_connection, Id, CStr(d("Id")), CStr(d("DisplayName")), ParseEnum(Of DialogTypes)(d("Type")))).ToList
        }
    End Function

    Friend Shared Function ParseEnum(Of T As Structure)(value As JToken) As T
        Dim result As T
        If value IsNot Nothing Then [Enum].TryParse(CStr(value), True, result)
        Return result
    End Function
End Class

Public Class DialogInfos
    Public Property Dialog As List(Of DialogInfo)
End Class

Public Enum DialogTypes
    Search
    Store
    ResultList
    TaskList
    InfoDialog
End Enum

Public Class DialogInfo
    Private ReadOnly _connection As ServiceConnection
    Private ReadOnly _cabinetId As String
    Public ReadOnly Property Id As String
    Public ReadOnly Property DisplayName As String
    Public ReadOnly Property Type As DialogTypes

    Friend Sub New(connection As ServiceConnection, cabinetId As String, id As String, displayName As String, type As DialogTypes)
        _connection = connection
        _cabinetId = cabinetId
        Me.Id = id
        Me.DisplayName = displayName
        Me.Type = type
    End Sub

    Public Function GetDialogFromSelfRelation() As Dialog
        Dim json = _connection.GetJson("FileCabinets/" & Uri.EscapeDataString(_cabinetId) & "/Dialogs/" & Uri.EscapeDataString(Id))
        Return New Dialog With {
            .Fields = ServiceConnection.Items(json, "Fields").
                Select(Function(f) New DialogField With {
                    .DBFieldName = CStr(f("DBFieldName")),
                    .DlgLabel = CStr(f("DlgLabel")),
                    .DWFieldType = FileCabinet.ParseEnum(Of DWFieldType)(f("DWFieldType"))}).ToList
        }
    End Function
End Class

Public Class Dialog
    Public Property Fields As List(Of DialogField)
End Class

Public Enum DWFieldType
    Text
    Numeric
    [Decimal]
    [Date]
    DateTime
    Memo
    Keywords
End Enum

Public Class DialogField
    Public Property DBFieldName As String
    Public Property DlgLabel As String
    Public Property DWFieldType As DWFieldType
End Class
