<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Datasets
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector
    Friend WithEvents grdParent As System.Windows.Controls.Grid
    Friend WithEvents TxtTitle As System.Windows.Controls.TextBlock
    Friend WithEvents grdDatasets As Telerik.Windows.Controls.RadGridView
    Friend WithEvents myBusyIndicator As Telerik.Windows.Controls.RadBusyIndicator
    Friend WithEvents pnlMainContent As System.Windows.Controls.Grid
    Friend WithEvents txtDatasetRef As System.Windows.Controls.TextBox
    Friend WithEvents cboConnection As System.Windows.Controls.ComboBox
    Friend WithEvents cboTable As System.Windows.Controls.ComboBox
    Friend WithEvents grdTableFields As Telerik.Windows.Controls.RadGridView
    Friend WithEvents lblAdd As System.Windows.Controls.Label
    Friend WithEvents lblRemove As System.Windows.Controls.Label
    Friend WithEvents grdSelectedFields As Telerik.Windows.Controls.RadGridView
    Friend WithEvents txtFormula As System.Windows.Controls.TextBox
    Friend WithEvents grdParameters As Telerik.Windows.Controls.RadGridView
    Friend WithEvents btnNewParam As System.Windows.Controls.Border
    Friend WithEvents btnNewParamText As System.Windows.Controls.TextBlock
    Friend WithEvents btnDelParam As System.Windows.Controls.Border
    Friend WithEvents btnDelParamText As System.Windows.Controls.TextBlock
    Friend WithEvents btnDelDataset As System.Windows.Controls.Border
    Friend WithEvents btnDelDatasetText As System.Windows.Controls.TextBlock
    Friend WithEvents btnNewDataset As System.Windows.Controls.Border
    Friend WithEvents btnNewDatasetText As System.Windows.Controls.TextBlock
    Friend WithEvents chkShowDeleted As System.Windows.Controls.CheckBox
    Friend WithEvents btnSaveDataset As System.Windows.Controls.Border
    Friend WithEvents btnSaveDatasetText As System.Windows.Controls.TextBlock

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/DBIntegration;component/settings/datasets.xaml", System.UriKind.Relative)

        Global.System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.grdParent = CType(target, System.Windows.Controls.Grid)
            Return
        End If
        If (connectionId = 2) Then
            Me.TxtTitle = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 3) Then
            Me.grdDatasets = CType(target, Telerik.Windows.Controls.RadGridView)
            Return
        End If
        If (connectionId = 4) Then
            Me.myBusyIndicator = CType(target, Telerik.Windows.Controls.RadBusyIndicator)
            Return
        End If
        If (connectionId = 5) Then
            Me.pnlMainContent = CType(target, System.Windows.Controls.Grid)
            Return
        End If
        If (connectionId = 6) Then
            Me.txtDatasetRef = CType(target, System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 7) Then
            Me.cboConnection = CType(target, System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 8) Then
            Me.cboTable = CType(target, System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 9) Then
            Me.grdTableFields = CType(target, Telerik.Windows.Controls.RadGridView)
            Return
        End If
        If (connectionId = 10) Then
            Me.lblAdd = CType(target, System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 11) Then
            Me.lblRemove = CType(target, System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 12) Then
            Me.grdSelectedFields = CType(target, Telerik.Windows.Controls.RadGridView)
            Return
        End If
        If (connectionId = 13) Then
            Me.txtFormula = CType(target, System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 14) Then
            Me.grdParameters = CType(target, Telerik.Windows.Controls.RadGridView)
            Return
        End If
        If (connectionId = 15) Then
            Me.btnNewParam = CType(target, System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 16) Then
            Me.btnNewParamText = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 17) Then
            Me.btnDelParam = CType(target, System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 18) Then
            Me.btnDelParamText = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 19) Then
            Me.btnDelDataset = CType(target, System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 20) Then
            Me.btnDelDatasetText = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 21) Then
            Me.btnNewDataset = CType(target, System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 22) Then
            Me.btnNewDatasetText = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 23) Then
            Me.chkShowDeleted = CType(target, System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 24) Then
            Me.btnSaveDataset = CType(target, System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 25) Then
            Me.btnSaveDatasetText = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        Me._contentLoaded = True
    End Sub
End Class
