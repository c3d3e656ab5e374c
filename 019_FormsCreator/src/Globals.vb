' Holds program-wide state in public fields and provides helpers for a breadcrumb trail and for
' status colours. Every breadcrumb helper works on a StackPanel laid out as button, ">", button,
' and so on, where each button's Tag holds the content to return to. After the trail changes, the
' helpers climb the Parent chain to the enclosing Main and call RaiseCheckButtons. The colour
' helpers pick black or white text for a background by its weighted brightness. They also look up
' a status colour by ID, either in the shared FormStatuses list or in a list passed in.
Imports System.Windows.Media
Imports System.Data.SqlClient
Imports System.Windows.Media.Animation
Imports System.Printing
Imports Telerik.Windows.Documents.Fixed.Model
Imports Telerik.Windows.Documents.Fixed.Model.Editing
Imports Telerik.Windows.Controls.Navigation
Imports System.Windows.Documents
Imports UserManagementServiceConnector
Imports CompanyManagementServiceConnector
Imports Telerik.Windows.Data
Imports Telerik.Windows.Controls.Grid
Imports Telerik.Windows.Controls.FilterExpressions
Imports System.Linq.Expressions
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports FormsCreatorServiceConnector
Imports Telerik.Windows.Controls.RichTextBoxUI
Imports System.Collections.ObjectModel

Module Globals

    Public CompanyCredentials As New CompanyManagementServiceConnector.CompanyManagementSvc.CompanyClass() ' our company's data
    Public UserCredentials As UserManagementServiceConnector.UserManagementSvc.UserClass  'user who logs in
    Public Property UserId As Integer
    Public Property CompanyId As Integer
    Public Property CompanyDepartments As ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult)
    Public Property MyDepartments As List(Of Integer)
    Public getID As Integer = 0
    Public PID As Integer = 0
    Public FormStatuses As New List(Of FilledFormStatus)
    Public MainWindow As MainWindow
    Public Tag As String
    Public addMainFormBool As Boolean = False
    Public editMainFormBool As Boolean = False
    Public saveAsWindowBool As Boolean = False
    Public viewListOfFormsWindowBool As Boolean = False
    Public addGroupBool As Boolean = False
    Public editGroupBool As Boolean = False
    Public addSubGroupBool As Boolean = False
    Public groupFormsBool As Boolean = False
    Public assignUserBool As Boolean = False
    Public unassignUserBool As Boolean = False
    Public setPermissions As Boolean = False
    Public ControlStackPanel As Telerik.Windows.Controls.RadListBox
    ''' <summary>
    ''' This is declared as Object and starts with a Boolean False, so code that reads it uses late
    ''' binding.
    ''' </summary>
    Public formIsLoading As Object = False
    Public SubFid As Integer
    Public _objConfigGridClassGlobal As New ControlsClass.GridColumns
    Public gridColumnsStackPanel As New StackPanel
    Public gridColumnsListGlobal As New List(Of ControlsClass.GridColumns)
    Public Property DropdownDatatable As DataTable
    Public isDropdownDatatable As Boolean
    Public selectedDropdownColumns As List(Of String)
    Public isStandardSelectDropdown As Boolean
    Public checkNewControl As Boolean = False
    Public checkNewControlMainForm As Boolean = False
    Public _setMainWindowGL As MainWindow
    Public setMWStackPanel As New StackPanel
    Public mybusyindicator As New Telerik.Windows.Controls.RadBusyIndicator
    Public ShowingDrafts As Boolean
    Public isNewGlobal As Boolean
    Public setOpacityObj
    Public IsLabelChanged As Boolean = False
    Public gridSubformIDs As New Dictionary(Of Double, Integer)
    Public isPreUploadSuc As Boolean = True
    Public isGroupChanged As String

    ''' <summary>
    ''' Each crumb button keeps newObject in its Tag so that a click can put that object back as the
    ''' page content. Every crumb except the first is preceded by a "&gt;" separator.
    ''' </summary>
    Public Sub AddBreadCrumb(ByVal name As String, ByVal newObject As Object, ByVal stackPanel As StackPanel, ByVal isFirst As Boolean)
        Dim button As New Button With {
            .Content = name,
            .Background = New SolidColorBrush(Colors.Transparent),
            .FontWeight = FontWeights.ExtraBold,
            .BorderThickness = New Thickness(0),
            .Cursor = Cursors.Hand,
            .Tag = newObject
        }

        Dim arrow As New TextBlock With {
            .Text = ">",
            .VerticalAlignment = VerticalAlignment.Center,
            .Foreground = New SolidColorBrush(System.Windows.Media.Color.FromRgb(0, 178, 169)),
            .FontWeight = FontWeights.Heavy,
            .FontSize = 14
        }

        ' All crumbs share one handler, which tells them apart only by their Tag.
        AddHandler button.Click, AddressOf BreadCrumbClick

        If isFirst = False Then stackPanel.Children.Add(arrow)
        stackPanel.Children.Add(button)

        ' The stack panel must sit inside a Main. If it does not, the walk reaches Nothing and the
        ' late-bound .parent call throws.
        Dim parentobj As Object = stackPanel.Parent
        Do While (TypeOf (parentobj) IsNot Main)
            parentobj = parentobj.parent
        Loop
        CType(parentobj, Main).RaiseCheckButtons()
    End Sub

    Public Sub RemoveBreadCrumb(ByVal stackPanel As StackPanel)
        Try
            ' This removes the last separator and button pair; for example, [A, >, B] becomes [A].
            ' With fewer than two children the index is negative, the exception is swallowed,
            ' nothing is removed and RaiseCheckButtons is not called.
            stackPanel.Children.RemoveRange(stackPanel.Children.Count - 2, 2)

            Dim parentobj As Object = stackPanel.Parent
            Do While (TypeOf (parentobj) IsNot Main)
                parentobj = parentobj.parent
            Loop
            CType(parentobj, Main).RaiseCheckButtons()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub RemoveBreadCrumbs(ByVal sender As Object, ByVal stackpanel As StackPanel)
        For i = 0 To stackpanel.Children.Count - 1
            If TypeOf stackpanel.Children(i) Is Button Then
                ' Is compares references, so a match needs the same object that was stored as the
                ' Tag. For example, in [A, >, B, >, C] with sender equal to B's Tag, i = 2 and
                ' RemoveRange(3, 2) leaves [A, >, B].
                If CType(stackpanel.Children(i), Button).Tag Is sender Then
                    stackpanel.Children.RemoveRange(i + 1, stackpanel.Children.Count - (i + 1))
                    ' Returning here means the ancestor walk and RaiseCheckButtons below run only
                    ' when no crumb matches.
                    Return
                End If
            End If
        Next
        Dim parentobj As Object = stackpanel.Parent
        Do While (TypeOf (parentobj) IsNot Main)
            parentobj = parentobj.parent
        Loop
        CType(parentobj, Main).RaiseCheckButtons()
    End Sub

    ''When breadcrumb is clicked to alert user that they want to exit the current form
    Private Sub BreadCrumbClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim parentobj As Object = sender.parent
        ' The sender is the crumb button, so its parent is the breadcrumb panel that gets trimmed.
        Dim catStackPanel = CType(sender.parent, StackPanel)

        Do While (TypeOf (parentobj) IsNot Main)
            parentobj = parentobj.parent
        Loop

        ' Clicking the crumb for the page already shown does nothing. Otherwise, after
        ' confirmation, the content is swapped, the buttons are refreshed and the trail is cut so
        ' that the clicked crumb is last.
        If Not CType(parentobj, Main).MainContentControl.Content Is sender.tag Then

            If MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exit") = MsgBoxResult.Yes Then
                CType(parentobj, Main).MainContentControl.Content = sender.tag
                CType(parentobj, Main).RaiseCheckButtons()
                RemoveBreadCrumbs(sender.Tag, catStackPanel)
            End If
        End If
    End Sub


#Region "ColourChanges"

    Public Function ReturnStatusTextColour(ByVal FormationColor As FormationColor) As System.Windows.Media.Color
        Dim r As Integer = FormationColor.Red
        Dim g As Integer = FormationColor.Green
        Dim b As Integer = FormationColor.Blue
        ' This uses the weighted brightness 0.299R + 0.587G + 0.114B. The Double result is rounded
        ' into the Integer, and 128 or more means black text. Pure red gives 76.245, rounded to
        ' 76, so the text is white; pure green gives 149.685, rounded to 150, so it is black; grey
        ' 128,128,128 gives exactly 128, so it is black.
        Dim bg As Integer = ((r * 299) + (g * 587) + (b * 114)) / 1000
        Dim StatusTextColor As New System.Windows.Media.Color

        If bg >= 128 Then
            ' Bright colors - black font
            StatusTextColor = System.Windows.Media.Colors.Black
        Else
            ' Dark colors - white font
            StatusTextColor = System.Windows.Media.Colors.White
        End If

        Return StatusTextColor

    End Function

    Public Function ReturnStatusTextColour(ByVal Color As System.Windows.Media.Color) As System.Windows.Media.Color
        Dim r As Integer = Color.R
        Dim g As Integer = Color.G
        Dim b As Integer = Color.B
        Dim bg As Integer = ((r * 299) + (g * 587) + (b * 114)) / 1000
        Dim StatusTextColor As New System.Windows.Media.Color

        If bg >= 128 Then
            ' Bright colors - black font
            StatusTextColor = System.Windows.Media.Colors.Black
        Else
            ' Dark colors - white font
            StatusTextColor = System.Windows.Media.Colors.White
        End If

        Return StatusTextColor

    End Function

    ''' <summary>
    ''' A new brush is returned each time; the brush passed in is only read.
    ''' </summary>
    Public Function ReturnStatusTextColour(ByVal solidColorBrush As System.Windows.Media.SolidColorBrush) As SolidColorBrush
        Dim r As Integer = solidColorBrush.Color.R
        Dim g As Integer = solidColorBrush.Color.G
        Dim b As Integer = solidColorBrush.Color.B
        Dim bg As Integer = ((r * 299) + (g * 587) + (b * 114)) / 1000
        Dim StatusTextColor As New System.Windows.Media.SolidColorBrush

        If bg >= 128 Then
            ' Bright colors - black font
            StatusTextColor.Color = System.Windows.Media.Colors.Black
        Else
            ' Dark colors - white font
            StatusTextColor.Color = System.Windows.Media.Colors.White
        End If

        Return StatusTextColor

    End Function

    ''Can take the Status ID and return the wanted Color
    Public Function GetFormStatusColour(ByVal StatusID As Integer) As System.Windows.Media.Color

        ' The first status with a matching ID wins, and its colour is made fully opaque. If no
        ' status matches, the function ends without a Return and yields the default Color with all
        ' channels zero, which is fully transparent.
        For Each Status As FilledFormStatus In FormStatuses
            If StatusID = Status.FrmFilledStatusID Then
                Dim StatusBackColor As New System.Windows.Media.Color()
                StatusBackColor.R = Status.StatusColor.Red
                StatusBackColor.G = Status.StatusColor.Green
                StatusBackColor.B = Status.StatusColor.Blue
                StatusBackColor.A = 255

                Return StatusBackColor

            End If
        Next

    End Function

    ''Can take the Status ID and a CreatorFormStatuses list and return the wanted Color
    Public Function GetFormStatusColour(ByVal StatusID As Integer, ByVal creatorFormStatuses As List(Of FilledFormStatus)) As System.Windows.Media.Color


        ' This runs the same first-match search over the list passed in instead of the shared
        ' FormStatuses, with the same transparent default when nothing matches.
        For Each Status As FilledFormStatus In creatorFormStatuses
            If StatusID = Status.FrmFilledStatusID Then
                Dim StatusBackColor As New System.Windows.Media.Color()
                StatusBackColor.R = Status.StatusColor.Red
                StatusBackColor.G = Status.StatusColor.Green
                StatusBackColor.B = Status.StatusColor.Blue
                StatusBackColor.A = 255

                Return StatusBackColor
            End If
        Next

    End Function

#End Region

End Module
