' Hosts a drawing editor that wires menu items, toolbar buttons and property controls to a
' DrawingCanvas. It loads and saves drawings as XML through file dialogs, keeps a recent-files
' list, exports a canvas to PNG and inserts pictures as canvas children.
' SettingsManager.ApplicationSettings seeds the canvas pen, colour and font at construction, and
' every later property change is written back to it. New, Open, recent-file selection and window
' closing all pass through PromptToSave first, so unsaved work can be kept or the action
' abandoned. The parameterized constructor must build the controls, attach handlers and apply
' settings to the canvas before the line-width combo reads the canvas.
Imports System.Globalization
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Windows.Input
Imports Petzold.ChooseFont
Imports DrawToolsLib
Imports Utilities
Imports FormsCreation.DrawTools
Imports System.Windows
Imports System.IO

Public Class AdvancedDrawingField
    ''' <summary>
    ''' Recent-files list: a path is added after each successful load or save and removed when
    ''' loading it throws a DrawingCanvasException.
    ''' </summary>
    Private mruManager As New MruManager
    ''' <summary>
    ''' Path of the drawing last loaded or saved successfully; FileNewCommand resets it to an empty
    ''' string.
    ''' </summary>
    Private fileName As String

    ''' <summary>
    ''' Both flags are set only by the parameterized constructor.
    ''' </summary>
    Public Property MySecurity As Boolean
    Public Property [Required] As Boolean
    Public Property ImagesList As New List(Of String)
    ''' <summary>
    ''' The order matters: InitializeComponent creates the named controls the later calls use, and
    ''' InitializeDrawingCanvas must run before InitializePropertiesControls because the combo
    ''' selection is derived from the canvas LineWidth that the settings supply.
    ''' </summary>
    Public Sub New(ByVal label As String, ByVal security As Boolean, ByVal required As Boolean, ByVal jSon As String)
        Me.InitializeComponent()
        Dim parsedJson = Newtonsoft.Json.Linq.JToken.Parse(jSon)
        Me.MySecurity = security
        Me.Required = required
        Me.TxtTitle.Text = label
        Me.SubscribeToEvents()
        Me.UpdateTitle()
        InitializeDrawingCanvas()
        Me.InitializePropertiesControls()
    End Sub
    ''' <summary>
    ''' Builds the visual tree only; no handlers are attached and no settings are applied to the
    ''' canvas.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub
#Region "Command Handlers"

    Private Sub FileNewCommand(ByVal sender As Object, ByVal args As ExecutedRoutedEventArgs)
        ' If the user cancels the save prompt, the canvas and current file name stay untouched.
        If Not Me.PromptToSave() Then
            Return
        End If
        Me.drawingCanvas.Clear()
        Me.fileName = ""
    End Sub

    Private Sub FileOpenCommand(ByVal sender As Object, ByVal args As ExecutedRoutedEventArgs)
        If Not Me.PromptToSave() Then
            Return
        End If
        Dim dlg As New OpenFileDialog()
        dlg.Filter = "XML files (*.xml)|*.xml|All Files|*.*"
        dlg.DefaultExt = "xml"
        ' Opens in the folder of the last successful open or save-as.
        dlg.InitialDirectory = (SettingsManager.ApplicationSettings.InitialDirectory)
        dlg.RestoreDirectory = True
        Dim result As Boolean? = dlg.ShowDialog()
        ' A closed or cancelled dialog returns False or Nothing, and both read as False here.
        If Not result.GetValueOrDefault() Then
            Return
        End If
        Try
            Me.drawingCanvas.Load(dlg.FileName)
        Catch ex As DrawingCanvasException
            Me.ShowError(ex.Message)
            Me.mruManager.Delete(dlg.FileName)
            Return
        End Try
        Me.fileName = dlg.FileName
        Me.mruManager.Add(Me.fileName)
        SettingsManager.ApplicationSettings.InitialDirectory = System.IO.Path.GetDirectoryName(dlg.FileName)

    End Sub

    Private Sub FileSaveCommand(ByVal sender As Object, ByVal args As ExecutedRoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Renders the surface at its unscaled size to a PNG file at the local path of the URI; a
    ''' Nothing path does nothing.
    ''' </summary>
    Sub ExportToPng(ByVal path As System.Uri, ByVal surface As Canvas)
        If path Is Nothing Then Return

        ' Save current canvas transform
        Dim transform As Transform = surface.LayoutTransform
        ' reset current transform (in case it is scaled or rotated)
        surface.LayoutTransform = Nothing

        ' Get the size of canvas
        surface.Width = drawingCanvas.ActualWidth
        ' The size comes from drawingCanvas, not from the surface passed in, so the image matches
        ' the canvas's laid-out size.
        surface.Height = drawingCanvas.ActualHeight
        Dim size As New Size(surface.Width, surface.Height)
        ' Measure and arrange the surface
        ' VERY IMPORTANT
        surface.Measure(size)
        ' Without a fresh measure and arrange at this size, the render would use the layout
        ' computed while the transform was still applied.
        surface.Arrange(New Rect(size))

        ' Create a render bitmap and push the surface to it
        Dim renderBitmap As New RenderTargetBitmap(CInt(size.Width), CInt(size.Height), 96.0, 96.0, PixelFormats.Pbgra32)
        renderBitmap.Render(surface)
        ' Create a file stream for saving image
        Using outStream As New FileStream(path.LocalPath, FileMode.Create)
            ' Use png encoder for our data
            Dim encoder As PngBitmapEncoder = New PngBitmapEncoder()
            ' push the rendered bitmap to it
            encoder.Frames.Add(BitmapFrame.Create(renderBitmap))
            ' save the data to the stream
            encoder.Save(outStream)
        End Using

        ' Restore previously saved layout
        surface.LayoutTransform = transform
    End Sub
    ''' <summary>
    ''' Writes the drawing to a chosen XML path; the overwrite prompt asks before an existing file
    ''' is replaced.
    ''' </summary>
    Private Sub FileSaveAsCommand(ByVal sender As Object, ByVal args As ExecutedRoutedEventArgs)
        Dim dlg As New SaveFileDialog()
        dlg.Filter = "XML files (*.xml)|*.xml|All Files|*.*"
        dlg.OverwritePrompt = True
        dlg.DefaultExt = "xml"
        dlg.InitialDirectory = (SettingsManager.ApplicationSettings.InitialDirectory)
        dlg.RestoreDirectory = True
        Dim result As Boolean? = dlg.ShowDialog()
        If Not result.GetValueOrDefault() Then
            Return
        End If
        ' Save shows its own error message; the remembered directory changes only when the write
        ' succeeds.
        If Not Me.Save(dlg.FileName) Then
            Return
        End If
        SettingsManager.ApplicationSettings.InitialDirectory = (System.IO.Path.GetDirectoryName(dlg.FileName))
    End Sub

    Private Sub EditUndoCommand(ByVal sender As Object, ByVal args As ExecutedRoutedEventArgs)
        Me.drawingCanvas.Undo()
    End Sub

    Private Sub EditRedoCommand(ByVal sender As Object, ByVal args As ExecutedRoutedEventArgs)
        Me.drawingCanvas.Redo()
    End Sub

#End Region

#Region "Tool Event Handlers"

    Private Sub ToolMenuItem_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The MenuItem Tag must hold the exact name of a ToolType member, such as Rectangle;
        ' Enum.Parse is case-sensitive and throws for any other text.
        Me.drawingCanvas.Tool = (CType([Enum].Parse(GetType(ToolType), CType(sender, MenuItem).Tag.ToString), ToolType))
    End Sub

    Private Sub ToolButton_PreviewMouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        ' Same Tag rule as the menu items. Marking the tunnelling PreviewMouseDown as handled
        ' keeps the button's own mouse-down handling from running, so the click selects the tool
        ' only.
        Me.drawingCanvas.Tool = (CType([Enum].Parse(GetType(ToolType), CType(sender, ButtonBase).Tag.ToString), ToolType))
        e.Handled = True
    End Sub

#End Region
#Region "EditMenuEventHandlers"

    Private Sub menuEditSelectAll_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        drawingCanvas.SelectAll()
    End Sub

    Private Sub menuEditUnselectAll_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        drawingCanvas.UnselectAll()
    End Sub

    Private Sub menuEditDelete_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        drawingCanvas.Delete()
    End Sub

    Private Sub menuEditDeleteAll_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The background is reset to white only when one is set; all drawn objects are then
        ' removed.
        If drawingCanvas.Background IsNot Nothing Then drawingCanvas.Background = New SolidColorBrush(Colors.White)
        drawingCanvas.DeleteAll()
    End Sub

#End Region

#Region "Properties Event Handlers"

    ''' <summary>
    ''' Opens the font dialog on the canvas's current text font and applies the choice to the canvas
    ''' and the saved settings; cancelling changes nothing.
    ''' </summary>
    Private Sub PropertiesFont_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim dlg As New FontDialog()
        dlg.Background = SystemColors.ControlBrush
        dlg.Title = "Select Font"
        dlg.FaceSize = drawingCanvas.TextFontSize
        dlg.Typeface = New System.Windows.Media.Typeface(New System.Windows.Media.FontFamily(drawingCanvas.TextFontFamilyName), drawingCanvas.TextFontStyle, drawingCanvas.TextFontWeight, drawingCanvas.TextFontStretch)
        If Not dlg.ShowDialog().GetValueOrDefault() Then Return

        Me.drawingCanvas.TextFontSize = dlg.FaceSize
        Me.drawingCanvas.TextFontFamilyName = dlg.Typeface.FontFamily.ToString
        Me.drawingCanvas.TextFontStyle = dlg.Typeface.Style
        Me.drawingCanvas.TextFontWeight = dlg.Typeface.Weight
        Me.drawingCanvas.TextFontStretch = dlg.Typeface.Stretch

        ' Style, weight and stretch are stored as strings through FontConversions;
        ' InitializeDrawingCanvas converts them back on the next start.
        SettingsManager.ApplicationSettings.TextFontSize = dlg.FaceSize
        SettingsManager.ApplicationSettings.TextFontFamilyName = dlg.Typeface.FontFamily.ToString
        SettingsManager.ApplicationSettings.TextFontStyle = (FontConversions.FontStyleToString(dlg.Typeface.Style))
        SettingsManager.ApplicationSettings.TextFontWeight = (FontConversions.FontWeightToString(dlg.Typeface.Weight))
        SettingsManager.ApplicationSettings.TextFontStretch = (FontConversions.FontStretchToString(dlg.Typeface.Stretch))
    End Sub

    Private Sub PropertiesColor_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim dlg As New ColorDialog()
        dlg.Color = Me.drawingCanvas.ObjectColor
        If Not dlg.ShowDialog().GetValueOrDefault() Then Return
        Me.drawingCanvas.ObjectColor = dlg.Color
        ' The colour is read back from the canvas after assignment, so the settings hold exactly
        ' what the canvas accepted.
        SettingsManager.ApplicationSettings.ObjectColor = drawingCanvas.ObjectColor
    End Sub

    Private Sub PropertiesLineWidth_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
        ' Combo items are the invariant-culture strings 1 to 10, so parsing with the invariant
        ' culture returns the same whole numbers on any locale.
        Dim width As Double = Double.Parse(Me.comboPropertiesLineWidth.SelectedValue.ToString, CultureInfo.InvariantCulture)
        Me.drawingCanvas.LineWidth = width
        SettingsManager.ApplicationSettings.LineWidth = width
    End Sub

#End Region

#Region "MRU List Event Handlers"

    ''' <summary>
    ''' Follows the same load path as FileOpenCommand, but the remembered initial directory is not
    ''' changed.
    ''' </summary>
    Private Sub mruManager_FileSelected(ByVal sender As Object, ByVal e As MruFileOpenEventArgs)
        If Not Me.PromptToSave() Then Return
        Try
            Me.drawingCanvas.Load(e.FileName)
        Catch ex As DrawingCanvasException
            Me.ShowError(ex.Message)
            Me.mruManager.Delete(e.FileName)
            Return
        End Try
        Me.fileName = e.FileName
        Me.mruManager.Add(Me.fileName)
    End Sub

#End Region

#Region "General Event Handlers"

    Private Sub drawingCanvas_IsDirtyChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)

    End Sub

#End Region

    Private Sub menuTools_SubmenuOpened(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Each item is checked when its ToolType equals the current tool, so at most one of the
        ' six is checked.
        Me.menuToolsPointer.IsChecked = (Me.drawingCanvas.Tool = ToolType.Pointer)
        Me.menuToolsRectangle.IsChecked = (Me.drawingCanvas.Tool = ToolType.Rectangle)
        Me.menuToolsEllipse.IsChecked = (Me.drawingCanvas.Tool = ToolType.Ellipse)
        Me.menuToolsLine.IsChecked = (Me.drawingCanvas.Tool = ToolType.Line)
        Me.menuToolsPencil.IsChecked = (Me.drawingCanvas.Tool = ToolType.PolyLine)
        Me.menuToolsText.IsChecked = (Me.drawingCanvas.Tool = ToolType.Text)
    End Sub

    Private Sub menuEdit_SubmenuOpened(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The clip is refreshed before the Can properties are read, so the enabled states reflect
        ' the canvas as it is now.
        Me.drawingCanvas.RefreshClip()
        Me.menuEditDelete.IsEnabled = Me.drawingCanvas.CanDelete
        Me.menuEditDeleteAll.IsEnabled = Me.drawingCanvas.CanDeleteAll
        Me.menuEditSelectAll.IsEnabled = Me.drawingCanvas.CanSelectAll
        Me.menuEditUnselectAll.IsEnabled = Me.drawingCanvas.CanUnselectAll
        Me.menuEditUndo.IsEnabled = Me.drawingCanvas.CanUndo
        Me.menuEditRedo.IsEnabled = Me.drawingCanvas.CanRedo
    End Sub

    ''' <summary>
    ''' Returning False from PromptToSave means the user cancelled, so the close is cancelled too.
    ''' </summary>
    Private Sub MainWindow_Closing(ByVal sender As Object, ByVal e As CancelEventArgs)
        If Not Me.PromptToSave() Then
            e.Cancel = True
        End If
    End Sub

    Private Sub MainWindow_SizeChanged(ByVal sender As Object, ByVal e As SizeChangedEventArgs)
        ' When no element is named imageBackground, only the canvas clip is refreshed and the
        ' scale is left alone.
        Dim element As Object = Me.FindName("imageBackground")
        If element Is Nothing Then
            Me.drawingCanvas.RefreshClip()
            Return
        End If
        Dim background As Image = TryCast(element, Image)
        If background Is Nothing Then Return
        element = Me.FindName("viewBoxContainer")
        If element Is Nothing Then Return
        Dim container As Viewbox = TryCast(element, Viewbox)
        If container Is Nothing Then Return
        Dim ctrW As Double = container.ActualWidth
        Dim ctrH As Double = container.ActualHeight
        Dim w As Double
        Dim h As Double
        ' The reference size is the background picture when one is loaded, otherwise the canvas's
        ' own Width and Height.
        If background.Source IsNot Nothing Then
            w = background.Source.Width
            h = background.Source.Height
        Else
            w = drawingCanvas.Width
            h = drawingCanvas.Height
        End If
        Dim scale As Double
        ' Takes the larger of the two ratios, so the content fills the container in both
        ' directions. A container of 800 by 600 with a 400 by 400 source gives ratios 2 and 1.5,
        ' and the scale becomes 2.
        If (ctrW / w) > (ctrH / h) Then
            scale = ctrW / w
        Else
            scale = ctrH / h
        End If
        Me.drawingCanvas.ActualScale = scale
    End Sub

#Region "Form Management"

    ''' <summary>
    ''' Returns True when the caller may go on discarding the current drawing, and False when the
    ''' user chose Cancel.
    ''' </summary>
    Private Function PromptToSave() As Boolean
        If Not Me.drawingCanvas.IsDirty Then Return True
        Select Case MessageBox.Show("Do you want to save changes?", "Conformation", MessageBoxButton.YesNoCancel)
            Case MessageBoxResult.Yes
                Me.FileSaveCommand(Nothing, Nothing)
                ' After the save handler runs, the caller proceeds only if the canvas is no longer
                ' dirty.
                Return (Not Me.drawingCanvas.IsDirty)
            Case MessageBoxResult.No
                Return True
            Case MessageBoxResult.Cancel
                Return False
        End Select
        ' Reached only for a MessageBoxResult outside the three cases above.
        Return True
    End Function

    ''' <summary>
    ''' Attaches every handler in one place; the constructor calls it only once, so no handler is
    ''' attached twice.
    ''' </summary>
    Private Sub SubscribeToEvents()
        AddHandler Me.SizeChanged, AddressOf MainWindow_SizeChanged
        AddHandler drawingCanvas.IsDirtyChanged, AddressOf drawingCanvas_IsDirtyChanged
        AddHandler menuTools.SubmenuOpened, AddressOf menuTools_SubmenuOpened
        AddHandler menuEdit.SubmenuOpened, AddressOf menuEdit_SubmenuOpened
        AddHandler menuToolsPointer.Click, AddressOf ToolMenuItem_Click
        AddHandler menuToolsRectangle.Click, AddressOf ToolMenuItem_Click
        AddHandler menuToolsEllipse.Click, AddressOf ToolMenuItem_Click
        AddHandler menuToolsLine.Click, AddressOf ToolMenuItem_Click
        AddHandler menuToolsPencil.Click, AddressOf ToolMenuItem_Click
        AddHandler menuToolsText.Click, AddressOf ToolMenuItem_Click
        AddHandler buttonToolPointer.PreviewMouseDown, AddressOf ToolButton_PreviewMouseDown
        AddHandler buttonToolRectangle.PreviewMouseDown, AddressOf ToolButton_PreviewMouseDown
        AddHandler buttonToolEllipse.PreviewMouseDown, AddressOf ToolButton_PreviewMouseDown
        AddHandler buttonToolLine.PreviewMouseDown, AddressOf ToolButton_PreviewMouseDown
        AddHandler buttonToolPencil.PreviewMouseDown, AddressOf ToolButton_PreviewMouseDown
        AddHandler buttonToolText.PreviewMouseDown, AddressOf ToolButton_PreviewMouseDown
        AddHandler menuEditSelectAll.Click, AddressOf menuEditSelectAll_Click
        AddHandler menuEditUnselectAll.Click, AddressOf menuEditUnselectAll_Click
        AddHandler menuEditDelete.Click, AddressOf menuEditDelete_Click
        AddHandler menuEditDeleteAll.Click, AddressOf menuEditDeleteAll_Click
    End Sub

    ''' <summary>
    ''' Fills the combo with widths 1 to 10 and selects the entry nearest the canvas LineWidth.
    ''' </summary>
    Private Sub InitializePropertiesControls()
        Dim n As Integer
        ' Fill combo box with line widths
        For n = 1 To 10
            Me.comboPropertiesLineWidth.Items.Add(n.ToString(CultureInfo.InvariantCulture))
        Next

        ' Set width combo box selection
        n = CInt(Fix(Me.drawingCanvas.LineWidth + 0.5))
        If (n < 1) Then
            n = 1
        End If
        If (n > 10) Then
            n = 10
        End If
        Me.comboPropertiesLineWidth.SelectedIndex = (n - 1)

        ' Add event handlers for properties controls
        AddHandler Me.buttonPropertiesFont.Click, AddressOf PropertiesFont_Click
        AddHandler Me.buttonPropertiesColor.Click, AddressOf PropertiesColor_Click
        AddHandler Me.comboPropertiesLineWidth.SelectionChanged, AddressOf PropertiesLineWidth_SelectionChanged
    End Sub

    ''' <summary>
    ''' Copies the stored pen width, colour and text font into the canvas so new objects use the
    ''' last saved choices.
    ''' </summary>
    Private Sub InitializeDrawingCanvas()
        Me.drawingCanvas.LineWidth = SettingsManager.ApplicationSettings.LineWidth
        Me.drawingCanvas.ObjectColor = SettingsManager.ApplicationSettings.ObjectColor
        Me.drawingCanvas.TextFontSize = SettingsManager.ApplicationSettings.TextFontSize
        Me.drawingCanvas.TextFontFamilyName = SettingsManager.ApplicationSettings.TextFontFamilyName
        Me.drawingCanvas.TextFontStyle = FontConversions.FontStyleFromString(SettingsManager.ApplicationSettings.TextFontStyle)
        Me.drawingCanvas.TextFontWeight = FontConversions.FontWeightFromString(SettingsManager.ApplicationSettings.TextFontWeight)
        Me.drawingCanvas.TextFontStretch = FontConversions.FontStretchFromString(SettingsManager.ApplicationSettings.TextFontStretch)
    End Sub

    Private Sub ShowError(ByVal message As String)
        ' MessageBoxImage.Hand shows the stop or error icon with a single OK button.
        MessageBox.Show(message, "Error", MessageBoxButton.OK, MessageBoxImage.Hand)
    End Sub

    Private Sub UpdateTitle()
    End Sub

    ''' <summary>
    ''' Returns False after showing the message when the canvas throws a DrawingCanvasException;
    ''' fileName and the recent-files list change only on success.
    ''' </summary>
    Private Function Save(ByVal file As String) As Boolean
        Try
            Me.drawingCanvas.Save(file)
        Catch ex As DrawingCanvasException
            Me.ShowError(ex.Message)
            Return False
        End Try
        Me.fileName = file
        Me.mruManager.Add(Me.fileName)
        Return True
    End Function

    ''' <summary>
    ''' Inserts a chosen JPEG or PNG as a new Image child of the canvas, using the Windows Forms
    ''' file dialog.
    ''' </summary>
    Private Sub mnuOpen_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        drawingCanvas.RefreshClip()
        ' The Finally block clears the busy indicator even when the dialog or bitmap loading
        ' throws.
        BusyIndicator.IsBusy = True
        Try
        Dim ofdDialog As New Forms.OpenFileDialog
        With ofdDialog
            .Title = "Select a picture"
            .Filter = "All supported graphics|*.jpg;*.jpeg;*.png|" & "JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|Portable Network Graphic (*.png)|*.png"
        End With
        Dim answer As Forms.DialogResult = ofdDialog.ShowDialog
        If answer = Forms.DialogResult.OK Then
            Dim newImage As Image
            newImage = New Image
            ' The BitmapImage is built from a URI made from the full path the dialog returned.
            newImage.Source = New BitmapImage(New Uri(ofdDialog.FileName))
            drawingCanvas.Children.Add(newImage)
        End If
        Finally
            BusyIndicator.IsBusy = False
        End Try
    End Sub

    Private Sub menuEditUndo_Click(sender As Object, e As RoutedEventArgs)
        drawingCanvas.Undo()
    End Sub

    Private Sub menuEditRedo_Click(sender As Object, e As RoutedEventArgs)
        drawingCanvas.Redo()
    End Sub

    ''' <summary>
    ''' Only the background is reset to white; drawn objects are left in place.
    ''' </summary>
    Private Sub menuEditClear_Click(sender As Object, e As RoutedEventArgs)
        drawingCanvas.Background = New SolidColorBrush(Colors.White)
    End Sub
#End Region
End Class
