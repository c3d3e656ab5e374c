' Describes one selectable item of a form summary: a kind from the Type enum, a caption, and
' position numbers that are turned into spreadsheet-style letter codes for display. Id and SubId
' derive letters from Index and SubIndex. CellId joins SubId with CellRow, and MyText builds the
' bracketed line shown for the item, choosing its layout by MyType. Only the MyButton setter
' raises PropertyChanged; every other settable property changes without notifying listeners.
Imports System.ComponentModel
Imports System.Windows.Controls

Public Class SummaryItem
    Implements INotifyPropertyChanged
    Property MyType As Type

    Enum Type
        Numeric = 0
        Currency = 1
        Text = 2
        Memo = 3
        Calculator = 4
        ConfigGridTotal = 5
        LookUpDropDown = 6
        Address = 7
        [Date] = 8
        DateTime = 9
        Time = 10
        RadioSelection = 11
        DropdownList = 12
        ConfigGridCell = 13
        DatabaseItem = 14
        NumericSummary = 15
        MultiSelectGroup = 16
        TextSummary = 17

    End Enum
    Property Label As String
    Property Index As Integer

    Public ReadOnly Property Id As String
        Get
            Dim result As String = ""
            Dim input As Integer = Index

            ' Index 0 to 25 gives A to Z, 26 gives AA and 27 gives AB: col supplies a leading
            ' letter and the loop leaves the remainder. For example, 701 gives col 26 and
            ' remainder 25, which is ZZ.
            Dim col As Integer = Math.Floor(input / 26)
            If col > 0 Then result = Chr(65 + col - 1)
            Do While input >= 26
                input -= 26
            Loop

            Return result & Chr(input + 65)

        End Get
    End Property
    Public Property SubIndex As Integer 'SUB INDEX IS USED TO IDENTIFY THE GRID COLUMN LETTER

    Public ReadOnly Property SubId As String
        Get
            Dim result As String = ""
            Dim input As Integer = SubIndex

            ' Same conversion as Id, applied to SubIndex: SubIndex 2 gives C, so CellId with
            ' CellRow 3 is C_3.
            Dim col As Integer = Math.Floor(input / 26)
            If col > 0 Then result = Chr(65 + col - 1)
            Do While input >= 26
                input -= 26
            Loop

            Return result & Chr(input + 65)

        End Get
    End Property
    Public Property CellRow As Integer
    Public ReadOnly Property CellId As String
        Get
            Return SubId & "_" & CellRow
        End Get
    End Property
    Public Property SubLabel As String
    Public Property RowLabel As String

    Public Property DbColumnID As Integer


    Public ReadOnly Property MyText As String
        Get
            ' For ConfigGridTotal with Index 1, SubIndex 0 and Label Total, the text is
            ' (B)(A)Total. Every kind not tested here falls to the last branch, which would give
            ' (B) Total.
            If MyType = Type.ConfigGridTotal Then
                Return "(" & Id & ")(" & SubId & ")" & Label
            ElseIf MyType = Type.ConfigGridCell Then
                Return "(" & Id & ")(" & SubId & ")(COLUMN: " & SubLabel & ")(ROW: " & RowLabel & ") " & Label
            ElseIf MyType = Type.DatabaseItem Then
                Return "(" & Id & ")(" & DbColumnID & ")" & Label
            Else
                Return "(" & Id & ") " & Label
            End If
        End Get
    End Property
    Private WithEvents _myButton As New Button
    Public Property MyButton As Button
        Get
            Return _myButton
        End Get
        Set(value As Button)
            _myButton = value
            RaisePropertyChanged("MyButton")
        End Set
    End Property

    Public Property SubFormItem As Boolean
    Public Property SubformID As Double
    Public Property Tag As String

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
