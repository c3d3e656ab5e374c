' Builds a table of text boxes from a JSON description of a form field. Row titles come from the
' grid_rows option and column titles from every other option, and an extra total row and total
' column are then appended. Row 0 and column 0 of GrdContent hold gray header cells, and the
' top-left cell is labelled after the main loop. Every other cell gets a TextBox whose Tag joins
' its row and column titles. All layout is done once in the constructor, and no code here reads or
' sums the boxes afterwards.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Newtonsoft.Json.Linq

Public Class CalculationGrid
    Inherits System.Windows.Controls.UserControl

    Private _rows As New List(Of String)
    Private _Columns As New List(Of String)
    Public Property Required As Boolean
    Dim dataGridTable As Grid
    Dim gridRowTotals As List(Of Integer)
    Dim gridColumnTotals As List(Of Integer)

    ''' <summary>
    ''' selectionJson must be an object keyed by the decimal id. The entry under that key holds an
    ''' option object, and a missing id makes the next lookup fail with an exception before any
    ''' layout is built.
    ''' </summary>
    Sub New(label As String, selectionJson As String, id As Integer, required As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Required = required
        Dim json = JObject.Parse(selectionJson)

        Dim defaultValues = json(id.ToString())("default_value")

        Try
            ' Row 0 and column 0 are kept for headers, so every grid index below is one more than
            ' the matching index in _rows or _Columns.
            GrdContent.RowDefinitions.Add(New RowDefinition With {
                .Height = GridLength.Auto
            })
            GrdContent.ColumnDefinitions.Add(New ColumnDefinition With {
                .Width = GridLength.Auto
            })

            ' Every property other than grid_rows is read as columns. Each value must hold items
            ' with a title; otherwise construction ends and the exception reaches the caller.
            For Each rowcol As JToken In json(id.ToString())("option")
                ' Iterating a JObject yields JProperty items, so the cast gives each option's
                ' name, and rowcol.First is that property's value, which holds the titled items.
                If CType(rowcol, JProperty).Name.Equals("grid_rows") Then

                    For Each row As JToken In rowcol.First
                        _rows.Add(row("title"))
                        GrdContent.RowDefinitions.Add(New RowDefinition With {
                            .Height = GridLength.Auto
                        })
                    Next
                Else
                    ' Data columns get a minimum width so they stay wide enough for input, while
                    ' the header column sizes itself to its labels.
                    For Each Column As JToken In rowcol.First
                        _Columns.Add(Column("title"))
                        GrdContent.ColumnDefinitions.Add(New ColumnDefinition With {
                            .MinWidth = 120
                        })
                    Next
                End If
            Next
            ' The totals row and column are appended last, so they sit at the bottom and right
            ' edges; their placeholder names appear only inside the Tags of total cells.
            GrdContent.RowDefinitions.Add(New RowDefinition With {
                            .Height = GridLength.Auto
                        })
            _rows.Add("rowTotal")
            GrdContent.ColumnDefinitions.Add(New ColumnDefinition With {
                            .MinWidth = 120
                        })
            _Columns.Add("columnTotal")

            ' Both loops are inclusive because the grid has one more row and column than the
            ' lists. For example, rows Week 1 and Week 2 with one column Cost give _rows [Week 1,
            ' Week 2, rowTotal] and _Columns [Cost, columnTotal], a grid of 4 rows by 3 columns,
            ' with j running 0 to 3 and i running 0 to 2.
            For i As Integer = 0 To _Columns.Count()
                For j As Integer = 0 To _rows.Count()
                    ' The total headers are tested first, and the general header branches also
                    ' exclude the last index, so these cells read Row Total and Column Total
                    ' rather than the placeholder names.
                    If i = 0 And j = _rows.Count Then
                        Dim myBorder As New Border()
                        myBorder.BorderBrush = Brushes.Black
                        myBorder.Background = Brushes.Gray
                        myBorder.BorderThickness = New Thickness(1)
                        With myBorder
                            .CornerRadius = New CornerRadius(0, 0, 0, 10)
                            .SetValue(Grid.RowProperty, j)
                        End With
                        ' Each border is added before its text, so the later child draws on top of
                        ' it in the same cell; the text sets no column and so stays in column 0.
                        GrdContent.Children.Add(myBorder)
                        Dim myText As New TextBlock()
                        myText.Text = "Row Total"
                        myText.Margin = New Thickness(5, 2, 5, 2)
                        myText.Foreground = Brushes.White
                        myText.FontWeight = FontWeights.Bold
                        myText.SetValue(Grid.RowProperty, j)
                        GrdContent.Children.Add(myText)

                    ElseIf j = 0 And i = _Columns.Count() Then
                        Dim myBorder As New Border()
                        myBorder.BorderBrush = Brushes.Black
                        myBorder.Background = Brushes.Gray
                        myBorder.BorderThickness = New Thickness(1)
                        With myBorder
                            .CornerRadius = New CornerRadius(0, 10, 0, 0)
                            .SetValue(Grid.ColumnProperty, i)
                        End With
                        GrdContent.Children.Add(myBorder)
                        Dim myText As New TextBlock()
                        myText.Text = "Column Total"
                        myText.Margin = New Thickness(5, 2, 5, 2)
                        myText.Foreground = Brushes.White
                        myText.HorizontalAlignment = HorizontalAlignment.Center
                        myText.FontWeight = FontWeights.Bold
                        myText.SetValue(Grid.ColumnProperty, i)
                        GrdContent.Children.Add(myText)
                    ElseIf i = 0 And j > 0 And j <> _rows.Count() Then
                        Dim myBorder As New Border()
                        myBorder.BorderBrush = Brushes.Black
                        myBorder.Background = Brushes.Gray
                        myBorder.BorderThickness = New Thickness(1)
                        With myBorder
                            .SetValue(Grid.RowProperty, j)
                        End With
                        GrdContent.Children.Add(myBorder)
                        Dim myText As New TextBlock()
                        myText.Text = _rows(j - 1)
                        myText.Margin = New Thickness(5, 2, 5, 2)
                        myText.Foreground = Brushes.White
                        myText.FontWeight = FontWeights.Bold
                        myText.SetValue(Grid.RowProperty, j)
                        GrdContent.Children.Add(myText)
                    ElseIf j = 0 And i > 0 And i <> _Columns.Count() Then
                        Dim myBorder As New Border()
                        myBorder.BorderBrush = Brushes.Black
                        myBorder.Background = Brushes.Gray
                        myBorder.BorderThickness = New Thickness(1)
                        With myBorder
                            .SetValue(Grid.ColumnProperty, i)
                        End With
                        GrdContent.Children.Add(myBorder)
                        Dim myText As New TextBlock()
                        myText.Text = _Columns(i - 1)
                        myText.Margin = New Thickness(5, 2, 5, 2)
                        myText.Foreground = Brushes.White
                        myText.HorizontalAlignment = HorizontalAlignment.Center
                        myText.FontWeight = FontWeights.Bold
                        myText.SetValue(Grid.ColumnProperty, i)
                        GrdContent.Children.Add(myText)
                    ElseIf j <> 0 And i <> 0 Then

                        Dim myBorder As New Border()
                        myBorder.BorderBrush = Brushes.Black
                        myBorder.BorderThickness = New Thickness(1)
                        With myBorder
                            ' Only the bottom-right cell rounds its corner, which completes the
                            ' rounded outline begun by the three corner header cells.
                            If i = _Columns.Count And j = _rows.Count Then
                                .CornerRadius = New CornerRadius(0, 0, 10, 0)
                            End If
                            .SetValue(Grid.ColumnProperty, i)
                            .SetValue(Grid.RowProperty, j)
                        End With
                        GrdContent.Children.Add(myBorder)
                        Dim myTextBox = New TextBox()
                        myTextBox.Margin = New Thickness(5, 2, 5, 2)
                        myTextBox.SetValue(Grid.ColumnProperty, i)
                        myTextBox.SetValue(Grid.RowProperty, j)
                        myTextBox.Height = 20
                        myTextBox.Tag = _rows(j - 1).Replace(" ", "_") & "_" & _Columns(i - 1).Replace(" ", "_")
                        GrdContent.Children.Add(myTextBox)
                    End If

                Next
            Next
            ' Cell (0, 0) matches none of the loop branches, so its header is added here. Neither
            ' element sets a row or column, which leaves both at index 0.
            Dim myBorder2 As New Border()
            myBorder2.BorderBrush = Brushes.Black
            myBorder2.Background = Brushes.Gray
            myBorder2.CornerRadius = New CornerRadius(10, 0, 0, 0)
            myBorder2.BorderThickness = New Thickness(1)
            GrdContent.Children.Add(myBorder2)
            GrdContent.Children.Add(New TextBlock With {
                            .Text = "Calculation Grid",
                            .Margin = New Thickness(5, 2, 5, 2),
                            .FontWeight = FontWeights.Bold,
                            .Foreground = Brushes.White
                        })
            GrdContent.ShowGridLines = True
        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class
