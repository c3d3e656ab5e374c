''' <summary>
''' Breadcrumbs of the theme manager, as in the other parts' Globals, and the signed-in user's id
''' that Main sets. This Main raises no CheckButtons, so nothing is refreshed after a change.
''' </summary>
Public Module Globals

    Public Property UserId As Integer

    ''' <summary>
    ''' Appends a breadcrumb button whose Tag holds the screen it returns to. Each crumb after the
    ''' first is preceded by a "&gt;" separator, so the panel alternates between separators and
    ''' buttons.
    ''' </summary>
    Sub AddBreadCrumb(ByVal name As String, ByVal newObject As Object, ByVal stackPanel As StackPanel, ByVal isFirst As Boolean)
        Dim button As New Button With {
            .Content = name,
            .Background = New SolidColorBrush(Colors.Transparent),
            .FontWeight = FontWeights.ExtraBold,
            .BorderThickness = New Thickness(0),
            .Cursor = Cursors.Hand,
            .Tag = newObject
        }
        AddHandler button.Click, AddressOf BreadCrumbClick

        If isFirst = False Then
            stackPanel.Children.Add(New TextBlock With {
                .Text = ">",
                .VerticalAlignment = VerticalAlignment.Center,
                .Foreground = New SolidColorBrush(Color.FromRgb(37, 160, 218)),
                .FontWeight = FontWeights.Heavy,
                .FontSize = 14
            })
        End If
        stackPanel.Children.Add(button)
    End Sub

    ''' <summary>
    ''' Removes the newest button and its separator. With fewer than two children RemoveRange
    ''' throws, the error is swallowed, and the panel stays as it was.
    ''' </summary>
    Sub RemoveBreadCrumb(ByVal stackpanel As StackPanel)
        Try
            stackpanel.Children.RemoveRange(stackpanel.Children.Count - 2, 2)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first button whose Tag is sender (compared by reference) and removes every child
    ''' after it, making it the last crumb. If no button matches, nothing is removed.
    ''' </summary>
    Sub RemoveBreadCrumbs(ByVal sender As Object, ByVal stackpanel As StackPanel)
        For i As Integer = 0 To stackpanel.Children.Count - 1
            If TypeOf stackpanel.Children(i) Is Button AndAlso CType(stackpanel.Children(i), Button).Tag Is sender Then
                stackpanel.Children.RemoveRange(i + 1, stackpanel.Children.Count - (i + 1))
                Exit Sub
            End If
        Next
    End Sub

    Private Sub BreadCrumbClick(sender As Object, e As RoutedEventArgs)
        Dim stackpanel As StackPanel = sender.parent
        Dim recurParent As Object = stackpanel.Parent
        ' Walks up the Parent chain, through late binding, until the enclosing Main is reached.
        Do Until TypeOf (recurParent) Is Main
            recurParent = recurParent.parent
        Loop
        ' Clicking the crumb of the screen already shown does nothing and asks nothing.
        If CType(recurParent, Main).MainContentControl.Content Is sender.tag Then
            Exit Sub
        End If
        If MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exit") = MsgBoxResult.Yes Then
            CType(recurParent, Main).MainContentControl.Content = sender.tag
            RemoveBreadCrumbs(sender.Tag, stackpanel)
        End If
    End Sub

End Module
