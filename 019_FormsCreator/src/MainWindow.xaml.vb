' Declares the state of a WPF user control that raises property-change notifications. It holds the
' form and subform controls, the parsed JSON, the target stack panels, the condition lists, the
' publish or draft status, and two form service clients. It also declares three events and several
' auto-implemented properties. Nothing here runs on its own; these members only store values and
' expose events.
#Region "Imports"

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports System.Data.SqlClient
Imports CompanyManagementServiceConnector.ApplicationsSvc.Company
Imports Telerik.Windows.Controls.Navigation
Imports FormsManagerServiceConnector.FormsManagerSvc.Forms

Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls.ImageEditor

Imports Telerik.Windows
Imports Newtonsoft.Json


#End Region

Partial Public Class MainWindow
    Inherits UserControl
    Implements INotifyPropertyChanged

    Private _conditions As List(Of Conditional)

    Public _formObj As FormsControls
    Public _ItemOption As Object 'control, subform, labels, Subform items, Subform Label, Subform Repeater
    Public controlCount As Integer

    Public _jsonObj As JObject

    Public setMWStackPanelOld As StackPanel 'for adding SubForm

#Region "New Variables"
    Private _currStructure As String
    Private result As String
    Private _value As String
    Private _formDetails As ControlsClass.FormDetails
    Public ItemType As Object
    Public MainFid As Integer
    Public counterPho As Object
    Private Items As List(Of ControlsClass)
    Public id As Long
    Public oldControlStr As List(Of String)
    Public myLabel As TextBox
    Private _mainfname As String
    Private _parentfId As Integer

    ''' <summary>
    ''' Declares two fields on one line: ext is typed Object, so it accepts any value, while newSP
    ''' can only hold a StackPanel.
    ''' </summary>
    Private ext As Object, newSP As StackPanel
    Private fileXT As String
    Private resultname As String
    Public _mwstackPanel As StackPanel
    Private currencyResult As String
    Private _parentControl As Object

    Private _readJSON As FormDesignReadJSON
    Private _SqlStatusID As Integer
    Private _subFormControl As SubFormControl
    Private _status As Integer '1=Publish; 0=Save Draft 
    Private _areSubformControlsNeeded As Boolean
    ''' <summary>
    ''' ObservableCollection raises CollectionChanged on each add or remove, so anything bound to it
    ''' sees those changes.
    ''' </summary>
    Private dataTableList As ObservableCollection(Of Integer)
    Public MainParentID As Integer
    Private _listOfControlToCopy As List(Of ControlsClass)


    Public _tempByteUpload As Byte()

#End Region

    'New Tag variable to hold some extra values such as size if needed
    Public Property _tag As String

#Region "Events"
    ''' <summary>
    ''' Declared to meet INotifyPropertyChanged; WPF bindings subscribe to it and refresh whenever a
    ''' property name is raised through it.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event controlItemChanged As controlItemChangedEventHandler
    Public Event ControlOrderChanged As ControlOrderChangedEventHandler


#End Region

#Region "Form properties"
    ''' <summary>
    ''' Auto-implemented, so setting it does not itself raise PropertyChanged.
    ''' </summary>
    Public Property SavingDraft As Boolean

    ''' <summary>
    ''' Declared with no access modifier, so in a class these properties default to Public.
    ''' </summary>
    Property _myConditionGroups As List(Of ConditionGroup)
    Property _conditionCount As Integer

    Public Property disableEditing As Boolean

    Private Property _languageJson As JObject

    Private Property MaxJsonLength As Integer

    Private Property Label As String

    Public Property BreadCrumbStackPanel As StackPanel

    Public Property ContentControl As System.Windows.Controls.ContentControl

#End Region


#Region "Services"

    ''' <summary>
    ''' WithEvents lets methods attach to the client's events through Handles clauses; assigning a
    ''' new client moves those handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents newFormsCreatorService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient
    Friend WithEvents formsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient
    Private serviceAction As FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm

#End Region




End Class
