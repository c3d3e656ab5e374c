Imports System.ComponentModel
Imports UserManagementServiceConnector.UserManagementSvc

''' <summary>
''' The shell's Settings module. Each command of the shell's Settings tab opens its screen here,
''' with a fresh first bread crumb.
''' </summary>
Public Class Main
    Implements INotifyPropertyChanged

    Event CheckButtons(obj As Object)
    Sub RaiseCheckButtons()
        RaiseEvent CheckButtons(MainContentControl.Content)
    End Sub

    Private _userCredentials As UserClass

    Public Sub New(userCredentials As UserClass)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _userCredentials = userCredentials
        Me.DataContext = Me
    End Sub

    Private _myName As String = "Settings"
    Public Property MyName() As String
        Get
            Return _myName
        End Get
        Set(ByVal value As String)
            _myName = value
            RaisePropertyChanged("MyName")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shows screen as the first and only bread crumb.
    ''' </summary>
    Private Sub ShowScreen(name As String, screen As Object)
        BreadCrumbStackPanel.Children.Clear()
        MainContentControl.Content = screen
        AddBreadCrumb(name, screen, BreadCrumbStackPanel, True)
    End Sub

#Region "Datasets"
    ''' <summary>
    ''' Opens the datasets screen in settingsMain, the module showing in the shell.
    ''' </summary>
    Public Sub OpenDataset(userCredentials As UserClass, settingsMain As Main, newMain As Main)
        _userCredentials = userCredentials
        settingsMain.ShowScreen("Datasets", New DatasetDetails())
    End Sub

    ''' <summary>
    ''' The datasets screen when it is showing, else Nothing (the dataset commands do nothing).
    ''' </summary>
    Private ReadOnly Property CurrentDatasets As DatasetDetails
        Get
            Return TryCast(MainContentControl.Content, DatasetDetails)
        End Get
    End Property

    Public Sub NewDataSet()
        If CurrentDatasets Is Nothing Then Exit Sub
        Dim datasetName As String = InputBox("Please enter the name of the new Data Set", "New Data Set")
        If Not String.IsNullOrWhiteSpace(datasetName) Then CurrentDatasets.CreateNewDataset(RemoveBlanks(datasetName))
    End Sub

    Public Sub newDataTable()
        If CurrentDatasets Is Nothing Then Exit Sub
        Dim tableName As String = InputBox("Please enter the name of the new Data Table", "New Data Table")
        If Not String.IsNullOrWhiteSpace(tableName) Then CurrentDatasets.NewDatatable(RemoveBlanks(tableName))
    End Sub

    Public Sub DeleteSelectedData()
        If CurrentDatasets IsNot Nothing Then CurrentDatasets.DeleteSelectedData()
    End Sub

    Public Sub Assign()
        If CurrentDatasets IsNot Nothing Then CurrentDatasets.AssignToUser()
    End Sub

    Public Sub AssignToGroups()
        If CurrentDatasets IsNot Nothing Then CurrentDatasets.AssignToGroups()
    End Sub

    ''' <summary>
    ''' Imports a CSV file into the data table that is open, appending or replacing its rows.
    ''' </summary>
    Public Sub ImportDatabaseFromFile()
        Dim datasets As DatasetDetails = CurrentDatasets
        If datasets Is Nothing OrElse datasets.currentDataTable Is Nothing Then Exit Sub
        Dim importScreen As New ImportDataset(datasets.currentDataTable)
        If importScreen.ShowDialog() Then
            datasets.ImportDatasetFromFile(importScreen.myDatatable, importScreen.rdoReplace.IsChecked = True)
        End If
    End Sub

    ''' <summary>
    ''' Imports an integration dataset as a table of the import data set.
    ''' </summary>
    Public Sub ImportDatabaseFromDB()
        Dim datasets As DatasetDetails = CurrentDatasets
        If datasets Is Nothing Then Exit Sub
        Dim importScreen As New DBIntegration.ImportDatasetData()
        If importScreen.ShowDialog() Then
            datasets.FindDataSet_ByName("Str_DatabaseImport")
            datasets.ImportDataset(importScreen.selectedDatasetName, importScreen.currentDatasetData)
        End If
    End Sub
#End Region

    Public Sub OpenUserGuide()
        Process.Start("https://www.forms-product.example/user-guide")
    End Sub

#Region "DB Integration"
    Public Sub OpenDBIntegrationSettings()
        ShowScreen("Integration Settings", New DBIntegration.Settings())
    End Sub

    Public Sub OpenDBIntegrationDatasets()
        ShowScreen("Integration Datasets", New DBIntegration.Datasets())
    End Sub

    Public Sub OpenDBIntegrationSubmissions(companyId As Integer, userId As Integer)
        ShowScreen("Integration Submissions", New DBIntegration.SubmissionResults(companyId, userId))
    End Sub
#End Region

#Region "Document Export"
    Public Sub OpenDefaultExportDocumentSettings(companyId As Integer)
        ShowScreen("Export Document Settings", New DocumentUpload.DefaultExportDocumentSettings(companyId))
    End Sub

    Public Sub OpenCompanyDocumentExports(companyId As Integer)
        ShowScreen("Document Exports", New DocumentUpload.SubmissionsScreen(companyId))
    End Sub
#End Region

    Public Sub OpenEmailSubmissions()
        ShowScreen("Email Submissions", New EmailSubmissions())
    End Sub

    Public Sub OpenNotificationTemplates(userId As Integer, companyId As Integer)
        ShowScreen("Notification Templates", New NotificationTemplates(userId, companyId))
    End Sub

End Class
