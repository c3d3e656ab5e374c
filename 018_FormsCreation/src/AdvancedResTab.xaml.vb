' A tab header for a search condition that shows "Search Number" plus the given name. It swaps
' blue and white between its background and its text to look selected or deselected. It also
' reports selection and confirmed closing through events that carry its TabId.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media

Public Class AdvancedResTab

#Region "Properties"

    ''' <summary>
    ''' Both events carry this value, so listeners tell tabs apart by it, not by the displayed name.
    ''' </summary>
    Public Property TabId() As Integer

    Private Property TabName() As String
#End Region

#Region "Constructors"
    Public Sub New(nameOfTab As String, idOfTab As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TabId = idOfTab

        TabName = "Search Number " + nameOfTab

        txtTabName.Text = TabName

        ' Only the tab created with id 1 starts in the selected colours; every other tab starts
        ' deselected.
        If idOfTab = 1 Then

            SelectTabUi()
        Else
            DeselectTabUi()
        End If
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' This is the mirror of SelectTabUi, with a white background and blue text and close button.
    ''' </summary>
    Public Sub DeselectTabUi()
        brdContent.Background = Brushes.White
        txtTabName.Foreground =
            New SolidColorBrush(DirectCast(ColorConverter.ConvertFromString("#FF25A0DA"), Color))
        btnCloseTab.Foreground =
            New SolidColorBrush(DirectCast(ColorConverter.ConvertFromString("#FF25A0DA"), Color))
    End Sub

    Public Sub SelectTabUi()
        brdContent.Background =
            New SolidColorBrush(DirectCast(ColorConverter.ConvertFromString("#FF25A0DA"), Color))
        txtTabName.Foreground = Brushes.White
        btnCloseTab.Foreground = Brushes.White
    End Sub
#End Region

#Region "Events"
    Public Event SelectedTabEvent As EventHandler(Of TabEventsClass.TabSelectedEventArgs)
    ''' <summary>
    ''' This raises on every left button release over the border, even if the tab already looks
    ''' selected. It does not recolour the tab itself.
    ''' </summary>
    Private Sub BrdContent_OnMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        RaiseEvent SelectedTabEvent(Me, New TabEventsClass.TabSelectedEventArgs(Me.TabId))
    End Sub

    Public Event CloseTabEvent As EventHandler(Of TabEventsClass.TabClosedEventArgs)
    ''' <summary>
    ''' The close event is raised only when the user answers Yes; answering No leaves the tab and
    ''' its condition untouched.
    ''' </summary>
    Private Sub BtnCloseTab_OnClick(sender As Object, e As RoutedEventArgs)
        Dim closeTab As MessageBoxResult = MessageBox.Show("Do you wish to close this tab? This will remove the condition from the search as well. Do you wish to continue?", "Are you sure?", MessageBoxButton.YesNo, MessageBoxImage.Question)
        If closeTab = MessageBoxResult.Yes Then
            RaiseEvent CloseTabEvent(Me, New TabEventsClass.TabClosedEventArgs(Me.TabId))
        End If
    End Sub
#End Region
End Class
