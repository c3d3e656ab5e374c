' Helpers for name cleanup, breadcrumb navigation and deep copying. Breadcrumbs are Buttons in a
' StackPanel, separated by ">" TextBlocks, and each Button's Tag holds the content object to
' return to. Adding, removing or clicking a crumb climbs the Parent chain to the enclosing Main
' and calls RaiseCheckButtons, so the StackPanel must sit under a Main. The module constructor
' fills specialCharacters before any member is first used, which cleanValue relies on.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Windows.Controls
Imports System.Windows

Public Module Globals

    Public specialCharacters As List(Of String)

    ''' <summary>
    ''' Runs once, before the first use of any module member, so specialCharacters is filled before
    ''' cleanValue reads it.
    ''' </summary>
    Sub New()
        setupCharactersList()
    End Sub
    ''' <summary>
    ''' Trims first, so outer spaces are dropped rather than turned into underscores; for example "
    ''' a b/c " gives "a_bc".
    ''' </summary>
    Function RemoveBlanks(ByVal text As String) As String
        Dim returnValue As String
        returnValue = text.Trim()
        EscapeSpecialCharacters(returnValue)
        If returnValue.Contains(" ") Then
            returnValue = returnValue.Replace(" ", "_")
        End If
        If returnValue.Contains("/") Then
            returnValue = returnValue.Replace("/", "")
        End If
        If returnValue.Contains("\") Then
            returnValue = returnValue.Replace("\", "")
        End If

        Return returnValue
    End Function
    ''' <summary>
    ''' ByRef, so the caller's string is replaced with the result of the five replacements, applied
    ''' in the order listed.
    ''' </summary>
    Sub EscapeSpecialCharacters(ByRef inputString As String)
        inputString = inputString.Replace("Â", "")
        inputString = inputString.Replace("â‚¬", "€")
        inputString = inputString.Replace("â„¢", "™")
        inputString = inputString.Replace("Â©", "©")
        inputString = inputString.Replace("Â®", "®")
    End Sub

    ''' <summary>
    ''' isFirst suppresses the "&gt;" separator, so the first crumb has no leading arrow. The
    ''' newObject stored in Tag is what BreadCrumbClick later puts back into MainContentControl.
    ''' </summary>
    Sub AddBreadCrumb(ByVal name As String, ByVal newObject As Object, ByVal stackPanel As StackPanel, ByVal isFirst As Boolean)
        Dim button As Button, separator As TextBlock

        button = New Button()
        button.Content = name
        button.Background = New Media.SolidColorBrush(Media.Colors.Transparent)
        button.FontWeight = FontWeights.ExtraBold
        button.BorderThickness = New Thickness(0)
        button.Cursor = Input.Cursors.Hand
        AddHandler button.Click, AddressOf BreadCrumbClick

        ' RemoveBreadCrumbs matches crumbs by reference against this Tag.
        button.Tag = newObject

        separator = New TextBlock With {
            .Text = ">",
            .VerticalAlignment = VerticalAlignment.Center,
            .Foreground = New Media.SolidColorBrush(Media.Color.FromRgb(37, 160, 218)),
            .FontWeight = FontWeights.Heavy,
            .FontSize = 14
        }
        If isFirst = False Then
            stackPanel.Children.Add(separator)
        End If

        stackPanel.Children.Add(button)
        Dim recurParent As Object = stackPanel.Parent
        'Find the main screen
        Do Until TypeOf (recurParent) Is Main
            recurParent = recurParent.parent
        Loop
        CType(recurParent, Main).RaiseCheckButtons()
    End Sub

    ''' <summary>
    ''' Drops the last separator and button as a pair. With fewer than two children, RemoveRange
    ''' throws, the exception is swallowed, and RaiseCheckButtons is skipped.
    ''' </summary>
    Sub RemoveBreadCrumb(ByVal stackpanel As StackPanel)
        Try
            stackpanel.Children.RemoveRange(stackpanel.Children.Count - 2, 2)
            Dim recurParent As Object = stackpanel.Parent
            'Find the main screen
            Do Until TypeOf (recurParent) Is Main
                recurParent = recurParent.parent
            Loop
            CType(recurParent, Main).RaiseCheckButtons()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the crumb whose Tag is sender and removes everything after it. For [B0, &gt;, B1,
    ''' &gt;, B2] with a match at index 2, RemoveRange(3, 2) leaves [B0, &gt;, B1].
    ''' </summary>
    Sub RemoveBreadCrumbs(ByVal sender As Object, ByVal stackpanel As StackPanel)
        Dim recurParent
        For i As Integer = 0 To stackpanel.Children.Count - 1
            If TypeOf stackpanel.Children(i) Is Button Then
                If CType(stackpanel.Children(i), Button).Tag Is sender Then
                    stackpanel.Children.RemoveRange(i + 1, stackpanel.Children.Count - (i + 1))
                    ' Returns at once on a match, so the climb to Main below runs only when no
                    ' button matched.
                    Exit Sub
                End If
            End If
        Next

        recurParent = stackpanel.Parent
        'Find the main screen
        Do Until TypeOf (recurParent) Is Main
            recurParent = recurParent.parent
        Loop
        CType(recurParent, Main).RaiseCheckButtons()
    End Sub

    ''' <summary>
    ''' The sender's parent is the breadcrumb StackPanel itself, which RemoveBreadCrumbs then trims.
    ''' </summary>
    Private Sub BreadCrumbClick(sender As Object, e As RoutedEventArgs)
        Dim recurParent As Object = sender.parent
        Dim stackpanel As StackPanel

        stackpanel = sender.parent

        'Find the main screen
        Do Until TypeOf (recurParent) Is Main
            recurParent = recurParent.parent
        Loop
        ' Clicking the crumb for the content already shown does nothing and asks no question.
        If CType(recurParent, Main).MainContentControl.Content Is sender.tag Then
            Exit Sub
        End If
        ' Only a Yes answer swaps the content back and trims the trail; No leaves both unchanged.
        If MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exit") = MsgBoxResult.Yes Then
            CType(recurParent, Main).MainContentControl.Content = sender.tag
            CType(recurParent, Main).RaiseCheckButtons()
            RemoveBreadCrumbs(sender.Tag, stackpanel)

        End If

    End Sub

    ''' <summary>
    ''' Copies by XML round trip, so both types must be XML-serializable. newObject must be
    ''' non-null, because its runtime type chooses the deserializer.
    ''' </summary>
    Sub DeepCopy(ByRef newObject As Object, ByVal objecToCopy As Object)

        Dim memStream As New MemoryStream

        Dim serializer As New XmlSerializer(objecToCopy.GetType)

        serializer.Serialize(memStream, objecToCopy)

        ' Rewinds the stream so that deserialization reads from the start of the XML just written.
        memStream.Position = 0

        Dim objSerializer As New XmlSerializer(newObject.GetType)

        newObject = objSerializer.Deserialize(memStream)

    End Sub

    ''' <summary>
    ''' Order matters only for cleanValue's sequence of replacements; a repeated entry finds nothing
    ''' left to replace on its second pass.
    ''' </summary>
    Private Sub setupCharactersList()
        specialCharacters = New List(Of String)
        specialCharacters.Add("=")
        specialCharacters.Add("/")
        specialCharacters.Add("+")
        specialCharacters.Add("-")
        specialCharacters.Add("=")
        specialCharacters.Add("\")
        specialCharacters.Add(".")
        specialCharacters.Add(",")
        specialCharacters.Add(">")
        specialCharacters.Add("<")
        specialCharacters.Add("£")
        specialCharacters.Add("!")
        specialCharacters.Add("""")
        specialCharacters.Add("`")
        specialCharacters.Add("¬")
        specialCharacters.Add("$")
        specialCharacters.Add("%")
        specialCharacters.Add("^")
        specialCharacters.Add("&")
        specialCharacters.Add("*")
        specialCharacters.Add("(")
        specialCharacters.Add(")")
        specialCharacters.Add("~")
        specialCharacters.Add("#")
        specialCharacters.Add("'")
        specialCharacters.Add("@")
        specialCharacters.Add(":")
        specialCharacters.Add(";")
        specialCharacters.Add("}")
        specialCharacters.Add("{")
        specialCharacters.Add("]")
        specialCharacters.Add("[")
        specialCharacters.Add("-")
        specialCharacters.Add(" ")

    End Sub

    ''' <summary>
    ''' Replaces every listed character with "_", so "a.b c" becomes "a_b_c". Because "_" is not in
    ''' the list, running the result through again leaves it unchanged.
    ''' </summary>
    Public Function cleanValue(value As String) As String
        Dim newString As String = value

        For Each character As String In specialCharacters
            If newString.Contains(character) Then
                newString = newString.Replace(character, "_")
            End If

        Next

        Return newString
    End Function

End Module
