''' <summary>
''' What the users screens share, set by Main from the shell, and their breadcrumbs as in the
''' other parts' Globals.
''' </summary>
Public Module Globals

    ''' <summary>
    ''' The signed-in company's prefix, put before every new user name as "PREFIX-name".
    ''' </summary>
    Public CompanyPrefix As String
    ''' <summary>
    ''' Whether the company may customise tables; only then is the SQL table permission offered.
    ''' </summary>
    Public _canCustomiseTables As Boolean
    ''' <summary>
    ''' Security details for the forms creator service calls.
    ''' </summary>
    Public Security As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass

    ''' <summary>
    ''' Every crumb after the first is added as a separator then a button, so each takes two
    ''' children; RemoveBreadCrumb relies on that pairing.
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
        FindMain(stackPanel).RaiseCheckButtons()
    End Sub

    Sub RemoveBreadCrumb(ByVal stackpanel As StackPanel)
        Try
            stackpanel.Children.RemoveRange(stackpanel.Children.Count - 2, 2)
            FindMain(stackpanel).RaiseCheckButtons()
        Catch ex As Exception
        End Try
    End Sub

    Sub RemoveBreadCrumbs(ByVal sender As Object, ByVal stackpanel As StackPanel)
        For i As Integer = 0 To stackpanel.Children.Count - 1
            If TypeOf stackpanel.Children(i) Is Button AndAlso CType(stackpanel.Children(i), Button).Tag Is sender Then
                stackpanel.Children.RemoveRange(i + 1, stackpanel.Children.Count - (i + 1))
                Exit Sub
            End If
        Next
        FindMain(stackpanel).RaiseCheckButtons()
    End Sub

    Private Sub BreadCrumbClick(sender As Object, e As RoutedEventArgs)
        Dim stackpanel As StackPanel = sender.parent
        Dim main As Main = FindMain(stackpanel)
        If main.MainContentControl.Content Is sender.tag Then
            Exit Sub
        End If
        If MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exit") = MsgBoxResult.Yes Then
            main.MainContentControl.Content = sender.tag
            main.RaiseCheckButtons()
            RemoveBreadCrumbs(sender.Tag, stackpanel)
        End If
    End Sub

    ''' <summary>
    ''' Walks up from the breadcrumb panel to the Main that holds it.
    ''' </summary>
    Private Function FindMain(ByVal stackPanel As StackPanel) As Main
        Dim recurParent As Object = stackPanel.Parent
        Do Until TypeOf (recurParent) Is Main
            recurParent = recurParent.parent
        Loop
        Return CType(recurParent, Main)
    End Function

End Module
