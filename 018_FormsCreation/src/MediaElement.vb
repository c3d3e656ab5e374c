''' <summary>
''' Holds one media attachment with its media type, extension and content, plus flags for upload and
''' encryption. Uid is created as a new GUID on first read and then kept for the life of the
''' instance.
''' </summary>
Public Class MediaElement
    Public Enum MType
        Photo
        Video
        Audio
        Document
    End Enum
    Public Property MediaType As MType
    Public Property Ext As String
    Public Property Base64String As String
    Public ReadOnly Property Bytee As Byte()
        Get
            ' Base64String may hold a file path: an existing file is read from disk, and anything
            ' else is decoded as Base64.
            If System.IO.File.Exists(Base64String) Then

                Return System.IO.File.ReadAllBytes(Base64String)
            Else
                Return Convert.FromBase64String(Base64String)
            End If
        End Get
    End Property

    Dim _Uid As String
    Public ReadOnly Property Uid As String
        Get
            If String.IsNullOrEmpty(_Uid) Then
                _Uid = Guid.NewGuid().ToString()
            End If
            Return _Uid
        End Get
    End Property
    Public Property OnlineId As Integer
    Public Property Encrypted As Boolean
    Public Property Uploaded As Boolean
End Class
