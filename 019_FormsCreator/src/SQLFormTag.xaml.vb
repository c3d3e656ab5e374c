' Shows the form name passed to the constructor in FormNameBlock.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class SQLFormTag
    Inherits UserControl


    Public Sub New(formName As String)
        InitializeComponent()
        FormNameBlock.Text = formName
    End Sub


End Class
