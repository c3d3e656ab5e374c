Option Strict On
Option Explicit On


Partial Public Class GroupPermissions

    '''<summary>
    '''DepartmenTreeView control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents DepartmenTreeView As Global.Telerik.Windows.Controls.RadTreeView

    '''<summary>
    '''AdvancedRow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents AdvancedRow As Global.System.Windows.Controls.RowDefinition

    '''<summary>
    '''cbxSQLPermission control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents cbxSQLPermission As Global.System.Windows.Controls.CheckBox

    '''<summary>
    '''ShowAdvanced control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents ShowAdvanced As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''HideAdvanced control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents HideAdvanced As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''SaveButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents SaveButton As Global.System.Windows.Controls.Border

    '''<summary>
    '''CancelButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents CancelButton As Global.System.Windows.Controls.Border

    '''<summary>
    '''BusyIndicator control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents BusyIndicator As Global.Telerik.Windows.Controls.RadBusyIndicator
End Class
