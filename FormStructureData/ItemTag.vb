''' <summary>
''' Kind of a form-structure tree item. The members up to missingField keep the order of the
''' copy in DocumentUpload's ItemTag; HeaderMetaId and FormId come after so those numbers stay.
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
    HeaderMetaId
    FormId
End Enum

''' <summary>
''' The Tag of a form-structure tree item: the field's id path, its display path, its kind and
''' its JSON definition.
''' </summary>
Public Class ItemTag
    Public Property MyType As TagItemType
    Public Property MyTag As String
    Public Property MyJson As Newtonsoft.Json.Linq.JProperty
    Public Property MyTagId As String
End Class
