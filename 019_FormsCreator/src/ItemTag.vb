' Pairs a form item's kind from the Type enum with a tag string and a Json.NET JProperty, and
' holds data only.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class ItemTag
    ''' <summary>
    ''' Members take implicit values from zero in declaration order, so inserting or reordering one
    ''' renumbers every later member.
    ''' </summary>
    Enum Type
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
        HeaderMeta
        HeaderName
        HeaderLocation
        HeaderDepartment
        HeaderDate
        HeaderFilledFormID
        SummaryNumeric
        SummaryText
        Null
        verticalGrid
        DatabaseItem
        DatabaseColumn
    End Enum

    ''' <summary>
    ''' An unassigned MyType reads as Formlabel, the zero member.
    ''' </summary>
    Public Property MyType As Type
    Public Property MyTag As String

    Public Property MyJson As JProperty
End Class
