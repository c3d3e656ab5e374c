Partial Public Class MapSummary
    Inherits System.Windows.Controls.UserControl
    
    '''<summary>
    '''TxtTitle name.
    '''</summary>
    Friend WithEvents TxtTitle As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''lblTableName name.
    '''</summary>
    Friend WithEvents lblTableName As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblSaveOrder name.
    '''</summary>
    Friend WithEvents lblSaveOrder As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblKeyValue name.
    '''</summary>
    Friend WithEvents lblKeyValue As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''grdMappings name.
    '''</summary>
    Friend WithEvents grdMappings As Global.Telerik.Windows.Controls.RadGridView
End Class
