' Shows a popup while the mouse is over the border and hides it when the mouse leaves, unless a
' left click on the border has pinned it open. The close button both hides the popup and unpins
' it.
Imports System.Windows
Imports System.Windows.Input

Public Class AdditionalInfoPopup

#Region "Property Members"
    ''' <summary>
    ''' Only a click on the border sets this, and only the close button clears it. While it is True,
    ''' leaving the border keeps the popup open.
    ''' </summary>
    Private _dontHidePopup As Boolean
#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region "Event Methods"
    Private Sub ClosePopup_Click(sender As Object, e As RoutedEventArgs) Handles ClosePopup.Click
        MyPopup.IsOpen = False
        _dontHidePopup = False
    End Sub

    Private Sub MyBorder_MouseEnter(sender As Object, e As MouseEventArgs) Handles MyBorder.MouseEnter
        MyPopup.IsOpen = True
    End Sub

    Private Sub MyBorder_MouseLeave(sender As Object, e As MouseEventArgs) Handles MyBorder.MouseLeave
        If _dontHidePopup = False Then MyPopup.IsOpen = False
    End Sub

    Private Sub MyBorder_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles MyBorder.MouseLeftButtonUp
        _dontHidePopup = True
        MyPopup.IsOpen = True
    End Sub
#End Region

End Class
