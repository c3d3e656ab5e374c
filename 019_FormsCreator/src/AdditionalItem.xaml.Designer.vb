Option Strict On
Option Explicit On


Partial Public Class AdditionalItem
    Inherits System.Windows.Controls.UserControl
    
    '''<summary>
    '''IncludeAdditionalQuestion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents IncludeAdditionalQuestion As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''SelectedItem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents SelectedItem As Global.Telerik.Windows.Controls.RadComboBox
End Class
