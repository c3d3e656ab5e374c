Imports Telerik.Windows.Controls

''' <summary>
''' Designer tile for a subform. The subform is a form of its own (SubFid) under the form being
''' designed (ParentFid); double-clicking the tile opens it in a designer of its own, which writes
''' the stored subform's id back here when it is saved.
''' </summary>
Public Class SubFormControl
    Inherits UserControl

    Public Property ElementId As Integer
    Public Property SubFid As Integer
    Public Property ParentFid As Integer
    Public Property MainParentID As Integer
    Public Property ForLanguages As Boolean
    ''' <summary>
    ''' This is the shared Simple panel. The constructor hides, by zero heights, the rows a subform
    ''' does not use and shows SubformRow.
    ''' </summary>
    Public Property MyProperties As New Simple

    Private ReadOnly _mainWindow As MainWindow
    Private ReadOnly _sp As RadListBox
    Private ReadOnly _tag As String

    ''' <summary>
    ''' The tag is not used by this tile itself. It is passed unchanged to the designer that opens
    ''' on double-click.
    ''' </summary>
    Public Sub New(mainWindow As MainWindow, sp As RadListBox, tag As String)
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _mainWindow = mainWindow
        _sp = sp
        _tag = tag
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Subform.png"))
        MyProperties.TypeTextBlock.Text = "Subform"
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        MyProperties.RequiredRow.Height = New GridLength(0)
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.SubformRow.Height = GridLength.Auto
        MyProperties.GridText.Height = 0
        IconImage.Source = MyProperties.MyTypeImage.Source
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Parent)
        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseDoubleClick
        ' Nothing opens in language mode, or when there is no host window or content area to place
        ' the nested designer in.
        If ForLanguages OrElse _mainWindow Is Nothing OrElse _mainWindow.ContentControl Is Nothing Then Exit Sub
        ' The new designer gets this tile and the parent designer. This lets it write the saved
        ' subform's id back into SubFid and lets the breadcrumb return to the parent. It also
        ' inherits the parent form's StatusID.
        Dim subDesigner As New MainWindow(MyProperties.MyLabel, SubFid, ParentFid, MainParentID, _mainWindow, _mainWindow.ContentControl, _mainWindow.BreadCrumbStackPanel, Me, _mainWindow.FormProperties.StatusID, Nothing, False, 0, _tag)
        ' The designer is placed in the host's content area before LoadFormStructure runs. Only
        ' after that is a breadcrumb entry added, named after the subform's label.
        _mainWindow.ContentControl.Content = subDesigner
        subDesigner.LoadFormStructure()
        Globals.AddBreadCrumb("Subform (" & MyProperties.MyLabel & ")", subDesigner, _mainWindow.BreadCrumbStackPanel, False)
    End Sub

End Class
