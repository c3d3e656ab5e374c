' Describes one form control that can feed a status: its IDs, kind, condition, options and source
' JSON property.
Imports Newtonsoft.Json.Linq

Public Class StatusControl

    Public Enum Type
        Subform
        Numeric
        Currency
        SummaryNumeric
        Radio
        Check
        DropDown
    End Enum

    Public Property FormId As Integer
    Public Property ID As Integer
    Public Property SubFormId As Integer
    Public Property Name As String
    Public Property MyType As Type
    ''' <summary>
    ''' `Condition` and `SelectionList` start as new empty instances, so they are not `Nothing`
    ''' unless reassigned.
    ''' </summary>
    Public Property Condition As New StatusCondition
    Public Property MyTag As String
    Public Property SelectionList As New List(Of String)
    Public Property MyJson As JProperty


End Class
