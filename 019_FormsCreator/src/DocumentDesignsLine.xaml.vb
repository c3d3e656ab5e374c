' A WPF row control that shows one document design and reports delete and edit requests to its
' owner through events. The owner passes in the email designs and file details, which are kept and
' read only when a delete is requested. A delete goes ahead only if no email design lists this
' design among its assigned outputs and no document output of the file details carries its
' FormDocId. Otherwise a message names the blocking use and no event is raised. Hover handlers
' recolour the two button borders.
Imports DocumentUploadConnector.DocUploadSvc
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class DocumentDesignsLine
    Inherits UserControl
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Holds the design shown by this row; its FormDocId is the key that every usage check compares
    ''' against.
    ''' </summary>
    Private _design As DesignOutput
    Private _emailDesigns As ObservableCollection(Of DesignOutput)

    Private _fileDetails As FileDetailsClass

    Public Event DeleteDesign(myDesign As DesignOutput, designLine As DocumentDesignsLine)
    Public Event EditDesign(myDesign As DesignOutput)

    Sub New(emailDesigns As ObservableCollection(Of DesignOutput), fileDetails As FileDetailsClass)
        _emailDesigns = New ObservableCollection(Of DesignOutput)
        ' This call is required by the designer.
        InitializeComponent()
        _emailDesigns = emailDesigns
        _fileDetails = fileDetails
    End Sub

    Property Design() As DesignOutput
        Get
            Return _design
        End Get
        Set(value As DesignOutput)
            _design = value
            ' Notifies bindings that read Design so the row refreshes when a new design is
            ' assigned.
            RaisePropertyChanged("Design")
        End Set
    End Property

    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' Design must be set before this runs, because its FormDocId and DocumentName are read for the
    ''' checks and the prompt.
    ''' </summary>
    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        Dim isUsedInEmail As Boolean = False
        Dim emailIsUsedInNames As New List(Of String)
        If Not _emailDesigns Is Nothing Then
            For Each emailDesign In _emailDesigns
                If Not emailDesign.AssignedOutputs Is Nothing Then
                    For Each output In emailDesign.AssignedOutputs
                        If output.FormDocId.Equals(Me.Design.FormDocId) Then
                            isUsedInEmail = True
                            ' A name is added once per matching output, so an email design that
                            ' assigns this document twice is listed twice.
                            emailIsUsedInNames.Add(emailDesign.DocumentName)
                        End If
                    Next
                End If
            Next
        End If

        Dim isUsedInDocTrans As Boolean = False

        ' Document outputs are matched on ValueID against the same FormDocId used for the email
        ' check.
        If Not _fileDetails Is Nothing AndAlso Not _fileDetails.DocumentOutputs Is Nothing Then
            For Each fileOut In _fileDetails.DocumentOutputs
                If fileOut.ValueID.Equals(Me.Design.FormDocId) Then
                    isUsedInDocTrans = True
                End If
            Next
        End If


        ' The message shape depends on which of the two usages was found; each blocked case
        ' returns before the event is raised.
        If isUsedInEmail AndAlso Not isUsedInDocTrans Then
            ' The Aggregate call starts from a line break and adds a new line plus "  -" before
            ' each name, so names A and B give a blank line, then "  -A", then "  -B".
            MsgBox("Please note this document is being used in the following email template(s)" &
                   emailIsUsedInNames.Aggregate(vbNewLine, Function(current, item) current & vbNewLine & "  -" & item) &
                   vbNewLine & vbNewLine & "Deleting this document is not allowed until it is removed from being an email attachment!", vbOKOnly & vbCritical, "Document Deletion")
            Return
        ElseIf Not isUsedInEmail And isUsedInDocTrans Then
            MsgBox("Please note this document is included as a generated document that is processed for document transfer." & vbNewLine & "Deleting this document is not allowed until it is removed from being used within the automated transfer procedure!", vbOKOnly & vbCritical, "Document Deletion")
            Return
        ElseIf isUsedInDocTrans And isUsedInEmail Then
            MsgBox("Please note this document is being used in the following email template(s) and is also included as a generated document that is processed for document transfer." &
                   emailIsUsedInNames.Aggregate(vbNewLine, Function(current, item) current & vbNewLine & "  -" & item) & vbNewLine & vbNewLine &
                   "Deleting this document is not allowed until it is removed from being an email attachment and from being used within the automated transfer procedure!", vbOKOnly & vbCritical, "Document Deletion")
            Return
        Else
            ' Only a Yes answer lets the delete go on; any other answer cancels it.
            If MsgBox("Are you sure you want delete '" & Me.Design.DocumentName & "'?", vbQuestion + vbYesNo, "Exit") <> MsgBoxResult.Yes Then
                Return
            End If

        End If
        ' Removing the design is left to the event handler; passing this row lets the handler also
        ' remove the row itself.
        RaiseEvent DeleteDesign(Me.Design, Me)
    End Sub

    Private Sub EditButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles EditButton.MouseLeftButtonUp
        RaiseEvent EditDesign(Me.Design)
    End Sub

    Private Sub Delete_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles DeleteButton.MouseEnter
        ' The cast assumes the delete button is a Border; a lighter red marks the hover state.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub


    Private Sub Delete_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles DeleteButton.MouseLeave
        ' Restores the resting dark red once the pointer leaves.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles EditButton.MouseEnter
        ' Same hover pattern for the edit button, with a lighter blue.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles EditButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
End Class
