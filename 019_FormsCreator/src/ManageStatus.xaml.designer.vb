<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ManageStatus
    Inherits Global.System.Windows.Controls.UserControl
    Implements Global.System.Windows.Markup.IComponentConnector
    
    
    Friend WithEvents RadTreeView As Global.Telerik.Windows.Controls.RadTreeView
    
    Friend WithEvents PropertyControl As Global.Telerik.Windows.Controls.RadTransitionControl
    
    Friend WithEvents ControlStackPanel As Global.Telerik.Windows.Controls.RadListBox
    
    Friend WithEvents ButtonDelete As Global.System.Windows.Controls.Button
    
    Friend WithEvents ButtonNew As Global.System.Windows.Controls.Button
    
    Friend WithEvents MainScrollViewer As Global.System.Windows.Controls.ScrollViewer
    
    Friend WithEvents SelectedStackPanel As Global.System.Windows.Controls.ItemsControl
    
    Friend WithEvents StatusSelect As Global.FormsCreator.StatusCombo
    
    Friend WithEvents ChkAssignConditionMet As Global.System.Windows.Controls.CheckBox
    
    Friend WithEvents CboAssignConditionMet As Global.Telerik.Windows.Controls.RadComboBox
    
    Friend WithEvents ElseStatusSelect As Global.FormsCreator.StatusCombo
    
    Friend WithEvents ChkAssignConditionNotMet As Global.System.Windows.Controls.CheckBox
    
    Friend WithEvents CboAssignConditionNotMet As Global.Telerik.Windows.Controls.RadComboBox
    
    Friend WithEvents CancelButton As Global.System.Windows.Controls.Border
    
    Friend WithEvents RemoveButton As Global.System.Windows.Controls.Border
    
    Friend WithEvents SaveButton As Global.System.Windows.Controls.Border
    
    Friend WithEvents BusyIndicator As Global.Telerik.Windows.Controls.RadBusyIndicator
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements Global.System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As Global.System.Uri = New Global.System.Uri("/FormsCreator;component/subcontrols/managestatus.xaml", Global.System.UriKind.Relative)
        
        Global.System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>  _
    Sub System_Windows_Markup_IComponentConnector_Connect(ByVal connectionId As Integer, ByVal target As Global.System.Object) Implements Global.System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.RadTreeView = CType(target,Global.Telerik.Windows.Controls.RadTreeView)
            Return
        End If
        If (connectionId = 2) Then
            Me.PropertyControl = CType(target,Global.Telerik.Windows.Controls.RadTransitionControl)
            Return
        End If
        If (connectionId = 3) Then
            Me.ControlStackPanel = CType(target,Global.Telerik.Windows.Controls.RadListBox)
            Return
        End If
        If (connectionId = 4) Then
            Me.ButtonDelete = CType(target,Global.System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 5) Then
            Me.ButtonNew = CType(target,Global.System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 6) Then
            Me.MainScrollViewer = CType(target,Global.System.Windows.Controls.ScrollViewer)
            Return
        End If
        If (connectionId = 7) Then
            Me.SelectedStackPanel = CType(target,Global.System.Windows.Controls.ItemsControl)
            Return
        End If
        If (connectionId = 8) Then
            Me.StatusSelect = CType(target,Global.FormsCreator.StatusCombo)
            Return
        End If
        If (connectionId = 9) Then
            Me.ChkAssignConditionMet = CType(target,Global.System.Windows.Controls.CheckBox)
            AddHandler Me.ChkAssignConditionMet.Checked, New Global.System.Windows.RoutedEventHandler(AddressOf Me.ChkAssignConditionMet_OnChecked)
            AddHandler Me.ChkAssignConditionMet.Unchecked, New Global.System.Windows.RoutedEventHandler(AddressOf Me.ChkAssignConditionMet_OnUnchecked)
            Return
        End If
        If (connectionId = 10) Then
            Me.CboAssignConditionMet = CType(target,Global.Telerik.Windows.Controls.RadComboBox)
            AddHandler Me.CboAssignConditionMet.SelectionChanged, New Global.System.Windows.Controls.SelectionChangedEventHandler(AddressOf Me.CboAssignConditionMet_OnSelectionChanged)
            Return
        End If
        If (connectionId = 11) Then
            Me.ElseStatusSelect = CType(target,Global.FormsCreator.StatusCombo)
            Return
        End If
        If (connectionId = 12) Then
            Me.ChkAssignConditionNotMet = CType(target,Global.System.Windows.Controls.CheckBox)
            AddHandler Me.ChkAssignConditionNotMet.Checked, New Global.System.Windows.RoutedEventHandler(AddressOf Me.ChkAssignConditionNotMet_OnChecked)
            AddHandler Me.ChkAssignConditionNotMet.Unchecked, New Global.System.Windows.RoutedEventHandler(AddressOf Me.ChkAssignConditionNotMet_OnUnchecked)
            Return
        End If
        If (connectionId = 13) Then
            Me.CboAssignConditionNotMet = CType(target,Global.Telerik.Windows.Controls.RadComboBox)
            AddHandler Me.CboAssignConditionNotMet.SelectionChanged, New Global.System.Windows.Controls.SelectionChangedEventHandler(AddressOf Me.CboAssignConditionNotMet_OnSelectionChanged)
            Return
        End If
        If (connectionId = 14) Then
            Me.CancelButton = CType(target,Global.System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 15) Then
            Me.RemoveButton = CType(target,Global.System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 16) Then
            Me.SaveButton = CType(target,Global.System.Windows.Controls.Border)
            Return
        End If
        If (connectionId = 17) Then
            Me.BusyIndicator = CType(target,Global.Telerik.Windows.Controls.RadBusyIndicator)
            Return
        End If
        Me._contentLoaded = True
    End Sub
End Class
