' Stand-in for Telerik UI for WPF: the check states of RadTreeViewItem are the WPF automation ToggleState values.
' Code that spells them Telerik.Windows.Controls.ToggleState.On/Off/Indeterminate reaches them through this module
' member; a module member, unlike a second type, does not clash with System.Windows.Automation.ToggleState in files
' that import both namespaces.
Namespace Telerik.Windows.Controls

    Public Module ToggleStateNames

        Public ReadOnly Property ToggleState As System.Windows.Automation.ToggleState
            Get
                Return System.Windows.Automation.ToggleState.Off
            End Get
        End Property
    End Module

End Namespace
