' List item control that wraps one DesignOutput. It exposes the DesignOutput through a Design
' property that raises PropertyChanged, so bindings refresh when the design is replaced. The
' constructor builds the visual tree before assigning Design. IsGenerated is a plain flag without
' change notification.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports System.Windows.Threading
Imports System.ServiceModel
Imports UserManagementServiceConnector.UserManagementSvc
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc

Public Class OutputListItem
    Inherits UserControl
    Implements INotifyPropertyChanged

    Private _design As DesignOutput
    Public Property Design As DesignOutput
        Get
            Return _design
        End Get
        Set(value As DesignOutput)
            _design = value
            ' Raised on every set, even when the same instance is assigned again.
            RaisePropertyChanged("Design")
        End Set

    End Property
    Public Property IsGenerated As Boolean = False
    Public Sub New(design As DesignOutput)
        InitializeComponent()
        Me.Design = design
    End Sub

#Region "Binding"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub
#End Region

End Class
