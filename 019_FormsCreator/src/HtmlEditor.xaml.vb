' Hosts a RichTextBoxControl.DocDesign editor in a dialog and reports the user's choice through
' the parent Window's DialogResult, True for save and False for cancel. The editor instance is
' exposed through the public DocDesign field.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class HtmlEditor

    ''' <summary>
    ''' Created with the control and placed into ContentControl by the constructor, so the shown
    ''' editor and the exposed field are one instance.
    ''' </summary>
    Public DocDesign As New RichTextBoxControl.DocDesign()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ContentControl.Content = DocDesign
    End Sub

    ''' <summary>
    ''' Wired to MouseUp; the cast fails if Parent is not a Window.
    ''' </summary>
    Private Sub CancelButton_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles CancelButton.MouseUp
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromArgb(255, 101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromArgb(255, 37, 160, 218))
    End Sub

    ''' <summary>
    ''' Only sets the success result, which closes the window; nothing is saved here.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        CType(Me.Parent, Window).DialogResult = True
    End Sub

End Class
