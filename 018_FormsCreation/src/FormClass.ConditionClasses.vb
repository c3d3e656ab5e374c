' Declares data-only types describing conditional rules between form controls. A Conditional lists
' rule entries under a base control id, each with a Condition test. A ConditionGroup joins
' condition references with an And/Or operator.
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.DocumentObjectModel.Tables
Imports Newtonsoft.Json
Imports NCalc
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports TelerikRichTextBox

Partial Public Class FormClass
    Implements INotifyPropertyChanged


End Class
Public Class Conditional

    Public Property BaseControlId As Double
    ''' <summary>
    ''' New gives each instance an empty list rather than Nothing.
    ''' </summary>
    Public Property MyConditions As New List(Of Conditions)
    Public Class Conditions
        Public Property conditionGroupId As Integer
        Public Property conditionId As Integer
        Public Property controlId As Double
        Public Property goveningControlId As Double
        Public Property action As String
        ''' <summary>
        ''' A list of strings, unlike Condition.value, which is a nullable Double left Nothing when
        ''' unset.
        ''' </summary>
        Public Property value As New List(Of String)
        Public Property condition As New Condition
        Public Property defaultVisibility As String
        Public Property activateIfHidden As Boolean
    End Class

End Class
Public Class Condition
    Public Property type As String
    Public Property state As Integer
    Public Property contains As String
    Public Property value As Nullable(Of Double)
    Public Property controlA As String
    Public Property controlB As String
End Class
Public Class ConditionGroup
    Public Property ConditionGroupdId As Integer
    Public Property MyConditions As New Conditions
    Public Property Action As String
    Public Property ControlId As Double
    Public Class Conditions
        ''' <summary>
        ''' Unassigned, this defaults to CondAnd, the zero member.
        ''' </summary>
        Public Property [operator] As [Opera]
        Public Property conditions As New List(Of Condition)
        Public Enum [Opera]
            CondAnd = 0
            CondOr = 1
        End Enum
        ''' <summary>
        ''' Inside Conditions this name hides the top-level Condition, so the conditions list holds
        ''' these entries, and MyConditions, Nothing unless set, lets groups nest.
        ''' </summary>
        Public Class Condition
            Public Property conditionId As Nullable(Of Integer)
            Public Property MyConditions As Conditions
        End Class
    End Class
End Class
