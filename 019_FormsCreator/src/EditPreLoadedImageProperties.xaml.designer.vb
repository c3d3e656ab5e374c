Partial Public Class EditPreLoadedImageProperties
    Inherits System.Windows.Controls.UserControl
    
    '''<summary>
    '''TypeTextBlock name field.
    '''</summary>
    Friend WithEvents TypeTextBlock As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''MyTypeImage name field.
    '''</summary>
    Friend WithEvents MyTypeImage As System.Windows.Controls.Image
    
    '''<summary>
    '''LabelTextBox name field.
    '''</summary>
    Friend WithEvents LabelTextBox As System.Windows.Controls.TextBox
    
    '''<summary>
    '''BulkCopyCheckBox name field.
    '''</summary>
    Friend WithEvents BulkCopyCheckBox As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''SecurityCheckBox name field.
    '''</summary>
    Friend WithEvents SecurityCheckBox As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''RequiredCheckBox name field.
    '''</summary>
    Friend WithEvents RequiredCheckBox As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''MyTooltip name field.
    '''</summary>
    Friend WithEvents MyTooltip As Tooltip
    
    '''<summary>
    '''MyConditionalLogic name field.
    '''</summary>
    Friend WithEvents MyConditionalLogic As ConditionalLogic
    
    '''<summary>
    '''UserGroups name field.
    '''</summary>
    Friend WithEvents UserGroups As UserGroups
    
    '''<summary>
    '''SaveImageButton name field.
    '''</summary>
    Friend WithEvents SaveImageButton As System.Windows.Controls.Border
    
    '''<summary>
    '''SelectImageButton name field.
    '''</summary>
    Friend WithEvents SelectImageButton As System.Windows.Controls.Border
    
    '''<summary>
    '''EditImage name field.
    '''</summary>
    Friend WithEvents EditImage As System.Windows.Controls.Image
    
    '''<summary>
    '''BtnDownload name field.
    '''</summary>
    Friend WithEvents BtnDownload As System.Windows.Controls.Border
    
    '''<summary>
    '''BusyIndicator name field.
    '''</summary>
    Friend WithEvents BusyIndicator As Telerik.Windows.Controls.RadBusyIndicator
    
    '''<summary>
    '''HideCheckBox name field.
    '''</summary>
    Friend WithEvents HideCheckBox As System.Windows.Controls.CheckBox
End Class
