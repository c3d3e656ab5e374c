' Displays one status as a coloured row, built from either a filled-form status or an instance
' status, and lets the user ask for its removal. Hovering reveals a delete button unless deletion
' was disabled. Clicking the button raises DeleteMe for the owner to act on, except when the
' default-status marker is visible.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class StatusItem

    ''' <summary>
    ''' Set only by the FilledFormStatus constructor and Nothing for instance-status rows;
    ''' InstanceStatusDetails is the reverse, so owners can tell the two kinds apart.
    ''' </summary>
    Public FormStatusDetails As FilledFormStatus

    Public InstanceStatusDetails As InstanceFormStatus

    ''' <summary>
    ''' ID copied from whichever details object built the row.
    ''' </summary>
    Public StatusID As Integer

    ''' <summary>
    ''' Carries this row so the owner can remove it; the row never removes itself.
    ''' </summary>
    Public Event DeleteMe(currRow As StatusItem)

    ''' <summary>
    ''' Stays False for instance-status rows because that constructor never sets it, so their delete
    ''' button always appears on hover.
    ''' </summary>
    Private _doNotDelete As Boolean

    Public Sub New(details As FilledFormStatus, Optional doNotDelete As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()
        _doNotDelete = doNotDelete
        ' Add any initialization after the InitializeComponent() call.
        StatusName.Text = details.StatusName
        StatusID = details.FrmFilledStatusID
        Dim statusColor As New Color
        ' Builds the colour from the status's red, green and blue parts, with alpha fixed at 255
        ' so the fill is always opaque.
        statusColor.R = details.StatusColor.Red
        statusColor.G = details.StatusColor.Green
        statusColor.B = details.StatusColor.Blue
        statusColor.A = 255
        StatusColour.Background = New SolidColorBrush(statusColor)
        Me.Background = New SolidColorBrush(statusColor)
        StatusName.Foreground = New SolidColorBrush(Globals.ReturnStatusTextColour(statusColor))
        FormStatusDetails = details

    End Sub
    Public Sub New(details As InstanceFormStatus)
        ' This call is required by the designer.
        InitializeComponent()

        StatusName.Text = details.StatusName
        StatusID = details.FrmInstanceStatusID
        Dim statusColor As New Color
        statusColor.R = details.StatusColor.Red
        statusColor.G = details.StatusColor.Green
        statusColor.B = details.StatusColor.Blue
        statusColor.A = 255
        StatusColour.Background = New SolidColorBrush(statusColor)
        Me.Background = New SolidColorBrush(statusColor)
        StatusName.Foreground = New SolidColorBrush(Globals.ReturnStatusTextColour(statusColor))
        InstanceStatusDetails = details
    End Sub

    Private Sub StatusItem_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If Not _doNotDelete Then
            DeleteButton.Visibility = Visibility.Visible
        End If

    End Sub

    Private Sub StatusItem_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        ' Hidden rather than Collapsed keeps the button's layout space, so the row does not resize
        ' as the pointer enters and leaves.
        DeleteButton.Visibility = Visibility.Hidden
    End Sub

    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        ' A visible default marker blocks deletion with an error toast, even though the button
        ' itself was shown.
        If DefaultFormSetStatus.Visibility = Visibility.Visible Then
            Themes.ToastMessage.ShowErrorToast("Delete Default Status", "Unable to delete the default status item.")
            Exit Sub
        End If
        RaiseEvent DeleteMe(Me)
    End Sub


End Class
