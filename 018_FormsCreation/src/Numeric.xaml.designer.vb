Option Strict On
Option Explicit On


Partial Public Class Numeric
    Inherits System.Windows.Controls.UserControl

    '''<summary>
    '''DescriptionTextBox name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents DescriptionTextBox As Global.Telerik.Windows.Controls.RadWatermarkTextBox

    '''<summary>
    '''NumericUpDown name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents NumericUpDown As Global.Telerik.Windows.Controls.RadNumericUpDown

    '''<summary>
    '''RemoveMeButton name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents RemoveMeButton As Global.System.Windows.Controls.Border
End Class
