' Builds a question grid from the JSON entry keyed by the id. Column titles fill a header row and
' row titles fill a header column, with a tagged TextBox at each row and column crossing. Title
' lists are filled first, then one pass lays out cells, and the top-left corner is added last. If
' default_value contains "true", nothing is built. Errors during building show a message box
' instead of being thrown.
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Newtonsoft.Json.Linq
Public Class GridItem

    ''' <summary>
    ''' Row titles in JSON order. Index i labels grid row i+1, because grid row 0 holds the column
    ''' headers.
    ''' </summary>
    Private _rows As New List(Of String)
    ''' <summary>
    ''' Column titles in JSON order. Index i labels grid column i+1, because grid column 0 holds the
    ''' row headers.
    ''' </summary>
    Private _Columns As New List(Of String)

    ''' <summary>
    ''' Stored from the constructor and not read anywhere in this class.
    ''' </summary>
    Property Required As Boolean

    Public Sub New(ByVal label As String, ByVal selectionJson As String, ByVal id As Integer, ByVal required As Boolean)
        InitializeComponent()

        Me.Required = required

        Dim choices As JObject = JObject.Parse(selectionJson)

        ' These lookups sit outside the Try. A bad JSON string or a missing id key fails here and
        ' reaches the caller rather than the message box.
        Dim defaultValue As JToken = choices(id.ToString)("default_value")

        ' Tests the token's text for the substring "true", so any default_value containing it
        ' leaves GrdContent empty.
        If defaultValue.ToString.Contains("true") Then
        Else
            Try

                ' Adds the header row and header column before the data rows and columns, so
                ' titles land at index 1 onward.
                GrdContent.RowDefinitions.Add(New RowDefinition With {.Height = GridLength.Auto})
                GrdContent.ColumnDefinitions.Add(New ColumnDefinition With {.Width = GridLength.Auto})

                ' Each property under "option" is read in turn. One named grid_rows fills rows,
                ' and any other name is treated as columns. A non-property item fails the cast and
                ' is caught below.
                For Each optionGroup As JToken In choices(id.ToString)("option")
                    If CType(optionGroup, JProperty).Name.Equals("grid_rows") Then
                        ' optionGroup.First is the property's value, an array of items that each
                        ' carry a title.
                        For Each rowItem As JToken In optionGroup.First
                            _rows.Add(rowItem("title"))
                            GrdContent.RowDefinitions.Add(New RowDefinition With {.Height = GridLength.Auto})
                        Next
                    Else
                        For Each columnItem As JToken In optionGroup.First
                            _Columns.Add(columnItem("title"))
                            GrdContent.ColumnDefinitions.Add(New ColumnDefinition With {.MinWidth = 120})
                        Next
                    End If
                Next

                ' Both loops run 0..Count inclusive, covering the header index plus every data
                ' index. With 2 rows and 3 columns this visits 4x3 positions. Position (0,0)
                ' matches no branch and is filled after the loops.
                For x As Integer = 0 To _Columns.Count
                    For y As Integer = 0 To _rows.Count
                        If x = 0 And y > 0 Then
                            Dim MyBorder As New Border
                            MyBorder.BorderBrush = Brushes.Black
                            MyBorder.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                            MyBorder.BorderThickness = New Thickness(1)
                            With MyBorder
                                ' Only the last row header gets a rounded bottom-left corner.
                                If y = _rows.Count Then
                                    .CornerRadius = New CornerRadius(0, 0, 0, 10)
                                End If
                                ' No column is set, so the header stays in column 0 by default.
                                .SetValue(Grid.RowProperty, y)
                            End With

                            GrdContent.Children.Add(MyBorder)

                            Dim Lab As New TextBlock
                            Lab.Text = _rows(y - 1)
                            Lab.Margin = New Thickness(5, 2, 5, 2)
                            Lab.Foreground = Brushes.White
                            Lab.FontWeight = FontWeights.Bold
                            Lab.SetValue(Grid.RowProperty, y)
                            GrdContent.Children.Add(Lab)

                        ElseIf x > 0 And y = 0 Then
                            Dim MyBorder As New Border
                            MyBorder.BorderBrush = Brushes.Black
                            MyBorder.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                            MyBorder.BorderThickness = New Thickness(1)
                            With MyBorder
                                ' Only the last column header gets a rounded top-right corner.
                                If x = _Columns.Count Then
                                    .CornerRadius = New CornerRadius(0, 10, 0, 0)
                                End If
                                .SetValue(Grid.ColumnProperty, x)
                            End With

                            GrdContent.Children.Add(MyBorder)

                            Dim Lab As New TextBlock
                            Lab.Text = _Columns(x - 1)
                            Lab.Margin = New Thickness(5, 2, 5, 2)
                            Lab.Foreground = Brushes.White
                            Lab.HorizontalAlignment = HorizontalAlignment.Center
                            Lab.FontWeight = FontWeights.Bold
                            Lab.SetValue(Grid.ColumnProperty, x)
                            GrdContent.Children.Add(Lab)
                        ElseIf y <> 0 And x <> 0 Then
                            Dim MyBorder As New Border
                            MyBorder.BorderBrush = Brushes.Black
                            MyBorder.BorderThickness = New Thickness(1)
                            With MyBorder
                                ' Only the bottom-right data cell gets a rounded corner.
                                If x = _Columns.Count And y = _rows.Count Then
                                    .CornerRadius = New CornerRadius(0, 0, 10, 0)
                                End If
                                .SetValue(Grid.ColumnProperty, x)
                                .SetValue(Grid.RowProperty, y)
                            End With

                            GrdContent.Children.Add(MyBorder)

                            Dim Txt As New TextBox
                            With Txt
                                .Margin = New Thickness(5, 2, 5, 2)
                                .SetValue(Grid.ColumnProperty, x)
                                .SetValue(Grid.RowProperty, y)
                                .Height = 20
                                ' Joins the row and column titles with spaces made underscores,
                                ' e.g. row "Day one" and column "Hours" give "Day_one_Hours".
                                .Tag = $"{_rows(y - 1).Replace(" ", "_")}_{_Columns(x - 1).Replace(" ", "_")}"
                            End With
                            GrdContent.Children.Add(Txt)

                        End If

                    Next
                Next

                ' With no row or column set, the border sits in cell (0,0) and gets a rounded
                ' top-left corner.
                Dim TopLeft As New Border
                TopLeft.BorderBrush = Brushes.Black
                TopLeft.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                TopLeft.CornerRadius = New CornerRadius(10, 0, 0, 0)
                TopLeft.BorderThickness = New Thickness(1)

                GrdContent.Children.Add(TopLeft)

                ' The grid's own label goes in the top-left corner cell.
                GrdContent.Children.Add(New TextBlock With {
                                        .Text = label,
                                        .Margin = New Thickness(5, 2, 5, 2),
                                        .FontWeight = FontWeights.Bold,
                                        .Foreground = Brushes.White})

            Catch ex As Exception
                ' Reached for errors thrown while building the cells, after some children may
                ' already have been added.
                MessageBox.Show("Error parsing " & label & " part of form.")
            End Try
        End If
    End Sub
End Class
