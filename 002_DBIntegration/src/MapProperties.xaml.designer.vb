Partial Public Class MapProperties
    Inherits System.Windows.Controls.UserControl
    
    '''<summary>
    '''TxtTitle name.
    '''</summary>
    Friend WithEvents TxtTitle As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''lblMapRef name.
    '''</summary>
    Friend WithEvents lblMapRef As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''chkRollbackIsError name.
    '''</summary>
    Friend WithEvents chkRollbackIsError As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''grdDependencies name.
    '''</summary>
    Friend WithEvents grdDependencies As Global.Telerik.Windows.Controls.RadGridView
    
    '''<summary>
    '''btnDependencyDel name.
    '''</summary>
    Friend WithEvents btnDependencyDel As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''btnDependencyDelText name.
    '''</summary>
    Friend WithEvents btnDependencyDelText As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''btnDependencyAdd name.
    '''</summary>
    Friend WithEvents btnDependencyAdd As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''btnDependencyAddText name.
    '''</summary>
    Friend WithEvents btnDependencyAddText As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''grdDependents name.
    '''</summary>
    Friend WithEvents grdDependents As Global.Telerik.Windows.Controls.RadGridView
    
    '''<summary>
    '''btnDependentDel name.
    '''</summary>
    Friend WithEvents btnDependentDel As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''btnDependentDelText name.
    '''</summary>
    Friend WithEvents btnDependentDelText As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''btnDependentAdd name.
    '''</summary>
    Friend WithEvents btnDependentAdd As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''btnDependentAddText name.
    '''</summary>
    Friend WithEvents btnDependentAddText As Global.System.Windows.Controls.TextBlock
End Class
