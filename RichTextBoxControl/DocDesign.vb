''' <summary>
''' The document editor of the form designer: a RadRichTextBox filling the control. The designer
''' windows (DocumentDesign, EmailDesign, HtmlEditor) show it as their content and read or replace
''' the document through RadRichTextBoxExternal.
''' </summary>
Public Class DocDesign
    Inherits UserControl

    Private ReadOnly _richTextBox As New Telerik.Windows.Controls.RadRichTextBox

    Public Sub New()
        Content = _richTextBox
    End Sub

    ''' <summary>The hosted editor; its Document is the design being edited.</summary>
    Public ReadOnly Property RadRichTextBoxExternal As Telerik.Windows.Controls.RadRichTextBox
        Get
            Return _richTextBox
        End Get
    End Property

End Class
