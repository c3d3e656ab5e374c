Option Strict On
Option Explicit On


Partial Public Class LoopupDropdownProperties
    Inherits System.Windows.Controls.UserControl
    
    '''<summary>
    '''SecurityRow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents SecurityRow As Global.System.Windows.Controls.RowDefinition
    
    '''<summary>
    '''RequiredRow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents RequiredRow As Global.System.Windows.Controls.RowDefinition
    
    '''<summary>
    '''TypeTextBlock control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TypeTextBlock As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''MyTypeImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents MyTypeImage As Global.System.Windows.Controls.Image
    
    '''<summary>
    '''LabelTextBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents LabelTextBox As Global.System.Windows.Controls.TextBox
    
    '''<summary>
    '''BulkCopyCheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents BulkCopyCheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''SecurityCheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents SecurityCheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''RequiredCheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents RequiredCheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''MyTooltip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents MyTooltip As Global.FormsCreator.Tooltip
    
    '''<summary>
    '''MyConditionalLogic control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents MyConditionalLogic As Global.FormsCreator.ConditionalLogic
    
    '''<summary>
    '''UserGroups control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents UserGroups As Global.FormsCreator.UserGroups
    
    '''<summary>
    '''IncludeIfNotVisible control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents IncludeIfNotVisible As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''IncludeShowAsDefaultLabel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents IncludeShowAsDefaultLabel As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''ShowByDefaultCheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents ShowByDefaultCheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''SelectCsvButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents SelectCsvButton As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''CompanyListView control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents CompanyListView As Global.Telerik.Windows.Controls.RadGridView
    
    '''<summary>
    '''HideCheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents HideCheckBox As Global.System.Windows.Controls.CheckBox
End Class
