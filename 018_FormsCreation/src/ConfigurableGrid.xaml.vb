' Holds the per-instance state of a WPF user control split across partial class files: Boolean
' flags, integer counters, a JSON string, form lists, a language setting, an image reference, a
' forms-manager service client and a summary event, all declared here without logic of their own.
Imports Telerik.Windows.Documents.FormatProviders.Xaml
Imports System.Windows.Controls.Primitives
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Windows.Markup
Imports System.Windows.Controls
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports UserManagementServiceConnector.UserManagementSvc
Imports ViewerSpecNS
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.Windows.Media
Imports System.Xaml
Imports System.Drawing
Imports Telerik.Windows.Input
Imports Telerik.Windows.Controls.ImageEditor
Imports Telerik.Windows.Controls.Diagram
Imports System.Windows.Ink
Imports Telerik.Windows.Calculations
Imports Color = System.Drawing.Color
Imports DrawTool = DrawToolsLib.DrawTool
Imports System.ServiceModel
Imports System.Windows.Shapes
Imports System.ComponentModel.Design
Imports System.Windows.Media.Media3D
Imports UserManagementServiceConnector
Imports Utilities
Imports Path = System.IO.Path
Imports NAudio.Wave
Imports System.Timers
Imports System.Net.Http.Handlers
Imports System.Media
Imports NCalc
Imports Newtonsoft.Json
Imports CompanyManagementServiceConnector
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls.Charting

Partial Public Class ConfigurableGrid
    Inherits System.Windows.Controls.UserControl

#Region "Class Variables"

    Public Property Required As Boolean

    ''' <summary>
    ''' Integers such as this and _noofMinRows start at 0 until assigned.
    ''' </summary>
    Private ID As Integer


    Private _itemJson As String

    Private _calculation As Boolean

    Public SumRow As Boolean

    Private _noofMinRows As Integer

    Private _alwaysinclude As Boolean

    Private Property _formTreeView As List(Of FormClass)
    ''' <summary>
    ''' Nullable so that an unset position (Nothing) stays distinct from position 0.
    ''' </summary>
    Private _position As Nullable(Of Integer)
    Private Property _formsReturn As FormsReturn
    Private Property _main As Main
    ''' <summary>
    ''' Field initializers run when the control is constructed, so each control gets its own client;
    ''' WithEvents lets Handles clauses in other partial files bind to its events.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()


    Public Property Lang As LanguageClass.LangSetting

#End Region
#Region "Events"

    ''' <summary>
    ''' RaiseEvent on this does nothing when no handler is attached.
    ''' </summary>
    Public Event SetSummary As SetSummaryEventHandler

#End Region

    Private _currImage As System.Windows.Controls.Image


End Class
