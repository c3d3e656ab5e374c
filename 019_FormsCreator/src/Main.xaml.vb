' Declares the named elements of a WPF user control that implements INotifyPropertyChanged: Button
' and Image pairs, Border elements with Btn names, and a Telerik busy indicator.
#Region " Imports "

Imports System.ComponentModel
Imports System.Windows.Controls

#End Region ' Imports

Partial Public Class MainWindow
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region " Controls "

    ''' <summary>
    ''' ImgSelection stands alone, with no Button field of the same suffix, unlike the Cmd and Img
    ''' pairs that follow.
    ''' </summary>
    Friend WithEvents ImgSelection As Image
    ''' <summary>
    ''' Being WithEvents, assigning a new instance to any of these fields moves every Handles-clause
    ''' event binding to that instance.
    ''' </summary>
    Friend WithEvents CmdStandardSelectDropdown As Button
    Friend WithEvents ImgStandardSelectDropdown As Image
    Friend WithEvents CmdMultiSelectDropdown As Button
    Friend WithEvents ImgMultiSelectDropdown As Image
    Friend WithEvents CmdPhoto As Button
    Friend WithEvents ImgPhoto As Image
    Friend WithEvents CmdAdvanced As Button
    Friend WithEvents ImgAdvanced As Image
    Friend WithEvents CmdAudio As Button
    Friend WithEvents ImgAudio As Image
    Friend WithEvents CmdSign As Button
    Friend WithEvents ImgSign As Image
    Friend WithEvents CmdVideo As Button
    Friend WithEvents ImgVideo As Image
    Friend WithEvents CmdPreImage As Button
    Friend WithEvents ImgPreImage As Image
    Friend WithEvents CmdPreDocument As Button
    Friend WithEvents ImgPreDocument As Image
    Friend WithEvents CmdDocumentUpload As Button
    Friend WithEvents ImgDocumentUpload As Image
    Friend WithEvents CmdSummaryNumeric As Button
    Friend WithEvents ImgSummaryNumeric As Image
    Friend WithEvents CmdSummaryText As Button
    Friend WithEvents ImgSummaryText As Image
    Friend WithEvents CmdCounter As Button
    Friend WithEvents ImgCounter As Image
    Friend WithEvents CmdHistory As Button
    Friend WithEvents ImgHistory As Image
    Friend WithEvents CmdTemplate As Button
    Friend WithEvents ImgTemplate As Image
    ''' <summary>
    ''' These are Border elements, not Buttons, and Border has no Click event, so any click handling
    ''' on them must use mouse or other input events.
    ''' </summary>
    Friend WithEvents BtnPreviewFormipad As Border
    Friend WithEvents BtnOpenJson As Border
    Friend WithEvents BtnSaveJson As Border
    Friend WithEvents BtnSaveDraft As Border
    Friend WithEvents BtnPublish As Border
    Friend WithEvents BtnSaveForm As Border
    Friend WithEvents BtnCancel As Border
    ''' <summary>
    ''' RadBusyIndicator shows a busy overlay over its content while its IsBusy property is True.
    ''' </summary>
    Friend WithEvents BusyIndicator As Telerik.Windows.Controls.RadBusyIndicator

#End Region ' Controls

End Class
