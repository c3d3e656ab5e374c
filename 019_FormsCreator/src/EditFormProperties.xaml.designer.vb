Partial Public Class EditFormProperties
    
    '''<summary>
    '''TypeTextBlock control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TypeTextBlock As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''StatusSelect control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents StatusSelect As Global.FormsCreator.StatusCombo
    
    '''<summary>
    '''GridTriggerStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents GridTriggerStatus As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''SQLTrigger control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents SQLTrigger As Global.FormsCreator.StatusCombo
    
    '''<summary>
    '''cbxSubmissionLock control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents cbxSubmissionLock As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''TemplateComboBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TemplateComboBox As Global.System.Windows.Controls.ComboBox
    
    '''<summary>
    '''SaveButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents SaveButton As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''BusyIndicator control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents BusyIndicator As Global.Telerik.Windows.Controls.RadBusyIndicator
End Class
