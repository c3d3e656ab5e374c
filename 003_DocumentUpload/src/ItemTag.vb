''' <summary>
''' Defines two plain data holders. ItemTag records one item: its kind from the TagItemType
''' enumeration, a tag string, an id, a meta flag and a Json.NET JProperty. ItemTypes pairs a
''' display name and a relative icon URI with the same enumeration and a flag for whether mapping is
''' allowed.
''' </summary>
Public Class ItemTag
    ''' <summary>
    ''' No member sets a value, so members are numbered from zero in declaration order, and
    ''' inserting or reordering one renumbers every member after it.
    ''' </summary>
    Public Enum TagItemType
        Formlabel
        Input
        TextArea
        Address
        SelectGroup
        CheckGroup
        RadioGroup
        DateGroup
        Image
        Docusign
        Sketch
        Video
        Grid
        Calculator
        AdvancedDrawing
        Subform
        SubmitButton
        Audio
        Password
        EditableImage
        Numeric
        LargeDisplayText
        LargeAcknowledgeText
        Currency
        LookUpDropDown
        ConfigurableGrid
        CalculationGrid
        DateTime
        Time
        Document
        databaseItem
        HeaderMeta
        HeaderName
        HeaderDate
        SummaryNumeric
        SummaryText
        Null
        verticalGrid
        missingField
    End Enum
    Public Property MyType As TagItemType
    Public Property MyTag As String
    Public Property IsMeta As Boolean
    Public Property MyJson As Newtonsoft.Json.Linq.JProperty
    Public Property MyTagId As String
End Class
Public Class ItemTypes
    Public TypeName As String
    Public TypeIcon As Uri
    Public TypeTag As ItemTag.TagItemType
    Public CanMap As Boolean
    Public Sub New(ByVal name As String, ByVal iconLocation As String, ByVal tag As ItemTag.TagItemType, ByVal mapAllowed As Boolean)
        TypeName = name
        ' UriKind.Relative makes the constructor throw when iconLocation is an absolute URI string
        ' or null, so the icon path must be relative.
        TypeIcon = New Uri(iconLocation, UriKind.Relative)
        TypeTag = tag
        CanMap = mapAllowed
    End Sub
End Class
