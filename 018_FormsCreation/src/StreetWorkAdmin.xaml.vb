' Admin view that lists contractors and regions from the company management service in two grids,
' and opens modal dialogs to add or delete either one. Each button builds a fixed 400 by 200
' window around a dialog control, hooks that window's Closing event to GetData and shows it with
' ShowDialog. The grids therefore reload whenever a dialog closes, whether it saved or was
' cancelled. The service client created in the constructor is used by every reload.
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView

Public Class StreetWorkAdmin

    Dim WithEvents newCompanyService As CompanyManagementClient
    Event CloseNewContractorDialog As EventHandler(Of EventArgs)
    ''' <summary>
    ''' These hold the last fetched results; GetData overwrites both on each reload, and the grids
    ''' bind to their lists.
    ''' </summary>
    Dim contractorresult As ContractorResult
    Dim regionresult As RegionResult

    Sub New()
        newCompanyService = CompanyManagementServiceInstance.GetNewInstance
        InitializeComponent()
        ' This runs after InitializeComponent because GetData sets ItemsSource on grids that the
        ' markup creates.
        GetData()
    End Sub


    ''' <summary>
    ''' Both lists are fetched before either grid is rebound, so an exception in either call leaves
    ''' both grids showing their previous data.
    ''' </summary>
    Public Sub GetData()
        contractorresult = newCompanyService.ListContractors()
        regionresult = newCompanyService.ListRegions()

        InstanceGridViews1.ItemsSource = contractorresult.ContractorList
        InstanceGridViews2.ItemsSource = regionresult.RegionList
    End Sub

    Private Sub AddContractorButton_KeyDown(sender As Object, e As MouseEventArgs) Handles AddContractorButton.MouseDown
        Dim NewContractorWindow As New Window()
        NewContractorWindow.Content = New AddContractor()

        NewContractorWindow.Width = 400
        NewContractorWindow.Height = 200
        NewContractorWindow.ResizeMode = ResizeMode.NoResize
        NewContractorWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
        NewContractorWindow.BorderThickness = New Thickness(0)
        NewContractorWindow.Title = "New Contractor"

        ' Closing fires for the child's Close, for its DialogResult and for the title bar, so the
        ' reload runs on save and on cancel alike.
        AddHandler NewContractorWindow.Closing, Sub()
                                                    GetData()
                                                End Sub

        ' ShowDialog blocks this handler until the dialog closes, and by then GetData has already
        ' run from Closing.
        NewContractorWindow.ShowDialog()
    End Sub
    Private Sub DeleteContractorButton_KeyDown(sender As Object, e As MouseEventArgs) Handles DeleteContractorButton.MouseDown
        Dim DeleteContractorWindow As New Window()
        DeleteContractorWindow.Content = New DeleteContractor()

        DeleteContractorWindow.Width = 400
        DeleteContractorWindow.Height = 200
        DeleteContractorWindow.ResizeMode = ResizeMode.NoResize
        DeleteContractorWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
        DeleteContractorWindow.BorderThickness = New Thickness(0)
        DeleteContractorWindow.Title = "Delete Contractor"

        AddHandler DeleteContractorWindow.Closing, Sub()
                                                       GetData()
                                                   End Sub

        DeleteContractorWindow.ShowDialog()
    End Sub

    Private Sub AddRegionButton_KeyDown(sender As Object, e As MouseEventArgs) Handles AddRegionButton.MouseDown
        Dim NewRegionWindow As New Window()
        NewRegionWindow.Content = New AddRegion()

        NewRegionWindow.Width = 400
        NewRegionWindow.Height = 200
        NewRegionWindow.ResizeMode = ResizeMode.NoResize
        NewRegionWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
        NewRegionWindow.BorderThickness = New Thickness(0)
        NewRegionWindow.Title = "New Region"

        AddHandler NewRegionWindow.Closing, Sub()
                                                GetData()
                                            End Sub

        NewRegionWindow.ShowDialog()
    End Sub

    Private Sub DeleteRegionButton_KeyDown(sender As Object, e As MouseEventArgs) Handles DeleteRegionButton.MouseDown
        Dim DeleteRegionWindow As New Window()
        DeleteRegionWindow.Content = New DeleteRegion()

        DeleteRegionWindow.Width = 400
        DeleteRegionWindow.Height = 200
        DeleteRegionWindow.ResizeMode = ResizeMode.NoResize
        DeleteRegionWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
        DeleteRegionWindow.BorderThickness = New Thickness(0)
        DeleteRegionWindow.Title = "Delete Region"

        ' As with the other three dialogs, the reload is hooked before ShowDialog; hooking it
        ' afterwards would miss the close, because ShowDialog returns only once the window is
        ' gone.
        AddHandler DeleteRegionWindow.Closing, Sub()
                                                   GetData()
                                               End Sub

        DeleteRegionWindow.ShowDialog()
    End Sub

End Class
