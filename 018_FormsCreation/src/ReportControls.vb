' Turns a list of form item descriptions into simple display elements for a report. Each item's
' type selects a drawing routine, which builds a text block or an image from the item's title or
' picture and appends it to one shared list. CreateItems returns that list. A subform item calls
' CreateItems again on its nested items, so their elements land in the same flat list after the
' parent's earlier ones.
Imports Telerik.Windows.Controls
Imports FormsCreation.FormsCreator
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports FormationBackgroundWorkerNamespace

Public Class ReportControls
    ''' <summary>
    ''' Created on first use and never cleared, so a second CreateItems call on the same instance
    ''' returns elements from both calls together.
    ''' </summary>
    Dim FormControls As List(Of UIElement)
    ''' <summary>
    ''' Items are handled in list order, so the returned elements follow the form's order, with
    ''' subform contents inserted where the subform appears.
    ''' </summary>
    Public Function CreateItems(items As List(Of ItemClass)) As List(Of UIElement)
        If FormControls Is Nothing Then
            FormControls = New List(Of UIElement)
        End If

        For Each b As ItemClass In items
            Select Case b.ItemType
                Case ItemClass.Type.Formlabel
                    DrawLabel(b.ItemOption)
                Case ItemClass.Type.Input
                    DrawTextInput(b.ItemOption)
                Case ItemClass.Type.TextArea
                    DrawTextArea(b.ItemOption)
                Case ItemClass.Type.Address
                    DrawAddress(b.ItemOption)
                Case ItemClass.Type.SelectGroup
                    DrawSelectionItem(b.ItemOption)
                Case ItemClass.Type.CheckGroup
                    DrawCheckGroup(b.ItemOption)
                Case ItemClass.Type.RadioGroup
                    DrawRadioGroup(b.ItemOption)
                Case ItemClass.Type.DateGroup
                    DrawDatePicker(b.ItemOption)
                Case ItemClass.Type.Image
                    DrawImageControl(b.ItemOption)
                Case ItemClass.Type.EditableImage
                    DrawImageControl(b.ItemOption)
                Case ItemClass.Type.Docusign
                    DrawDocusign(b.ItemOption)
                Case ItemClass.Type.Sketch
                    DrawDocusign(b.ItemOption)
                Case ItemClass.Type.Video
                    DrawVideoItem(b.ItemOption)
                Case ItemClass.Type.Grid
                    DrawGridItem(b.ItemOption)
                Case ItemClass.Type.Calculator
                    DrawCalculatorItem(b.ItemOption)
                ' This case adds nothing to the list.
                Case ItemClass.Type.AdvancedDrawing
                Case ItemClass.Type.Subform
                    DrawSubFormItem(b.ItemOption)
            End Select
        Next

        Return FormControls
    End Function

    Private Sub DrawLabel(label As FormLabel)
        Dim TXtLabel As New TextBlock
        ' Only the text is copied; unlike the input items, the label leaves Tag unset.
        TXtLabel.Text = label.TxtLabel.Text
        TXtLabel.Name = "lbl" & GetRandomName()
        FormControls.Add(TXtLabel)
    End Sub

    Private Sub DrawTextInput(textInput As TextInput)
        Dim TxtInput As New TextBlock
        TxtInput.Name = "txt" & GetRandomName()
        ' The title goes into Tag as well as Text, so a reader of the list can identify the
        ' element by its source title.
        TxtInput.Tag = textInput.TxtTitle.Text
        TxtInput.Text = textInput.TxtTitle.Text
        FormControls.Add(TxtInput)
    End Sub

    Private Sub DrawTextArea(textArea As TextArea)
        Dim TxtInput As New TextBlock
        TxtInput.Name = "txt" & GetRandomName()
        TxtInput.Tag = textArea.TxtTitle.Text
        TxtInput.Text = textArea.TxtTitle.Text
        FormControls.Add(TxtInput)
    End Sub
    Private Sub DrawAddress(address As Address)
        Dim TxtInput As New TextBlock
        TxtInput.Name = "txt" & GetRandomName()
        TxtInput.Tag = address.TxtTitle.Text
        TxtInput.Text = address.TxtTitle.Text
        FormControls.Add(TxtInput)
    End Sub

    Private Sub DrawSelectionItem(selectionItem As SelectionItem)

    End Sub

    Private Sub DrawCheckGroup(checkGroup As CheckGroup)

    End Sub

    Private Sub DrawRadioGroup(radioGroup As RadioGroup)

    End Sub

    Private Sub DrawDatePicker(datePicker As DateItemClass)
        Dim TxtInput As New TextBlock
        TxtInput.Name = "txt" & GetRandomName()
        TxtInput.Tag = datePicker.TxtTitle.Text
        TxtInput.Text = datePicker.TxtTitle.Text
        FormControls.Add(TxtInput)
    End Sub
    Private Sub DrawImageControl(imageControl As NewImageControl)
        Dim Img As New Image
        Img.Tag = imageControl.TxtTitle.Text
        Img.Source = imageControl.MyImage.Source
        ' Images are scaled to a fixed 50 by 50, whatever the source size.
        Img.Width = 50
        Img.Height = 50
        FormControls.Add(Img)
    End Sub

    Private Sub DrawDocusign(docusign As Docusign)
        Dim Img As New Image
        ' Both signature and sketch items use this routine and are shown at a fixed 100 by 100.
        Img.Source = docusign.ImgImage.Source
        Img.Tag = docusign.TxtTitle.Text
        Img.Width = 100
        Img.Height = 100
        FormControls.Add(Img)
    End Sub

    Private Sub DrawVideoItem(videoItem As VideoItem)

    End Sub

    Private Sub DrawGridItem(gridItem As GridItem)

    End Sub

    Private Sub DrawCalculatorItem(calculatorItem As CalculatorItem)

    End Sub

    Private Sub DrawAdvancedDrawingItem(AdvancedDrawingItem As AdvancedDrawingField)

    End Sub

    Private Sub DrawSubFormItem(subFormItem As SubFormItem)
        Try
            ' Recurses into the nested form's items, appending to the same FormControls list. If
            ' the content is not a MainView or any step throws, the exception is swallowed;
            ' elements added before the failure stay in the list.
            CreateItems(CType(subFormItem.ExpMain.Content, MainView).FormDetails.Items)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A single Random shared by all instances, so successive names continue one sequence instead
    ''' of each call seeding a new generator.
    ''' </summary>
    Private Shared ReadOnly SharedRandom As New Random()

    ''' <summary>
    ''' Builds a 9-letter name: the loop runs from 0 to 8, and each pass picks Next(26), which gives
    ''' an index 0 to 25 into the alphabet. For example, a result might be "QWERTYUIO", giving 26^9
    ''' possible names with no check for repeats.
    ''' </summary>
    Function GetRandomName() As String
        Dim builder = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim stringValue As New List(Of Char)
        For i As Integer = 0 To 8
            stringValue.Add(builder(SharedRandom.Next(builder.Length)))
        Next
        Return New String(stringValue.ToArray())
    End Function

End Class
