Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging
Imports System.Windows.Controls
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class SingleSelectionItem
    ''' <summary>
    ''' GDI DeleteObject frees the HBITMAP that GetHbitmap creates, since that handle is not
    ''' released by the garbage collector.
    ''' </summary>
    <DllImport("gdi32")>
    Private Shared Function DeleteObject(ByVal o As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' The item does not remove itself, so the parent list must handle this event.
    ''' </summary>
    Public Event DeleteMe(ByVal currRow As SingleSelectionItem)

    Public Property MyBitmap As Bitmap

    Public Sub New(includeImage As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If includeImage = False Then
            'There is no MyImage object
            MyImage.Visibility = Visibility.Collapsed
            xColorPicker.Visibility = Visibility.Collapsed
        Else
            'Create MyBitmap
            Dim tmpBitmap As New Bitmap(32, 32)
            Using g As Graphics = Graphics.FromImage(tmpBitmap)
                'Fill the graphics object With myy backfround color
                Using brush As New SolidBrush(System.Drawing.Color.Gray)
                    g.FillRectangle(brush, 0, 0, 32, 32)
                End Using
            End Using
            'Put the new nmpa intothe control
            MyImage.Source = LoadBitmap(tmpBitmap)

            MyBitmap = tmpBitmap

        End If

    End Sub

    Private Function BitmapToImageSource(bitmap As Bitmap) As BitmapImage
        Using memory As MemoryStream = New MemoryStream()
            bitmap.Save(memory, ImageFormat.Bmp)
            ' Save leaves the stream at its end, so it must be rewound before the decoder reads
            ' it.
            memory.Position = 0
            Dim bitmapImage As BitmapImage = New BitmapImage()
            bitmapImage.BeginInit()
            bitmapImage.StreamSource = memory
            ' OnLoad decodes the pixels during EndInit, which lets the Using block dispose the
            ' stream before the image is shown.
            bitmapImage.CacheOption = BitmapCacheOption.OnLoad
            bitmapImage.EndInit()
            Return bitmapImage
        End Using
    End Function
    Public Shared Function LoadBitmap(source As Bitmap) As BitmapSource
        ' GetHbitmap makes a new GDI handle on every call, so each call here must be paired with
        ' the DeleteObject below.
        Dim ip As IntPtr = source.GetHbitmap()
        Dim bs As BitmapSource
        Try
            bs = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(ip, IntPtr.Zero, Int32Rect.Empty, System.Windows.Media.Imaging.BitmapSizeOptions.FromEmptyOptions())
        Finally
            ' This runs in Finally so the handle is freed even when the conversion throws;
            ' otherwise every image load leaks a GDI handle.
            DeleteObject(ip)
        End Try
        Return bs
    End Function

    Private Sub SelectionItem_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        'Show Delete item
        DeleteButton.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub SelectionItem_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        'Hide delete item
        DeleteButton.Visibility = Windows.Visibility.Collapsed
    End Sub

    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        'Ask the parent to delete this item
        RaiseEvent DeleteMe(Me)
    End Sub

    Public Sub SetAsDefault()

    End Sub

    Public Sub SetAsLanguage()

    End Sub

    Private Sub MyImage_OnMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        'Ask user for picture
        Dim myDialog As New System.Windows.Forms.OpenFileDialog()
        myDialog.Filter = "Bitmap|*.bmp|JPEG|*.jpg|PNG|*.png"
        Dim result As System.Windows.Forms.DialogResult = myDialog.ShowDialog
        If result = Windows.Forms.DialogResult.Cancel Then Return
        Try
            'Try to load the new image
            Dim newImage As Bitmap = New Bitmap(myDialog.FileName)
            'if all good
            Dim oldImage As Bitmap = MyBitmap
            MyBitmap = newImage 'set the global bitmap
            If oldImage IsNot Nothing AndAlso oldImage IsNot newImage Then oldImage.Dispose()
            'Load the bitmap
            'resize the new bitmap
            Using tmpBitMap As Bitmap = ResizeImage(newImage)
                ' Only the display uses the resized copy, while MyBitmap keeps the full-size file.
                MyImage.Source = LoadBitmap(tmpBitMap)
            End Using
        Catch
            MsgBox("Not a valid image file.")
        End Try
    End Sub

    Public Shared Function ResizeImage(inputImage As System.Drawing.Image) As System.Drawing.Image
        Dim value As Integer = 64
        ' The width is always 64 and the height keeps the aspect ratio, so 640x480 gives 64x48.
        Return New System.Drawing.Bitmap(inputImage, New System.Drawing.Size(value, CInt((inputImage.Height / inputImage.Width) * value)))
    End Function
    Public Sub HideShowImage(value As Boolean)
        'Use to hide or show the image property
        If value = True Then 'The image property is needed
            MyImage.Visibility = Windows.Visibility.Visible
        Else
            MyImage.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub
    Public Sub HideShowColour(value As Boolean)
        'Use to hide or show the colour property
        If value = True Then 'The colour property is needed
            xColorPicker.Visibility = Windows.Visibility.Visible
        Else
            xColorPicker.Visibility = Windows.Visibility.Collapsed
            ' The editor is collapsed too, so it cannot stay open without its picker.
            xExpander.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub
    ''' <summary>
    ''' This needs MyBitmap to be set, which the constructor does only when includeImage is True.
    ''' </summary>
    Public Sub SetBitMapSource()
        MyImage.Source = LoadBitmap(MyBitmap)
    End Sub
    Private Sub RadButton_Click(sender As Object, e As RoutedEventArgs)
        'User wants to add a new colour
        xColorPicker.IsDropDownOpen = False
        xExpander.Opacity = 1
        xExpander.Visibility = Windows.Visibility.Visible
        xExpander.IsExpanded = True
    End Sub

    Private Sub OK_RadButton_Click(sender As Object, e As RoutedEventArgs)
        'User OKd a new colour
        xColorPicker.SelectedColor = xColorEditor.SelectedColor
        xExpander.IsExpanded = False
        xExpander.Opacity = 0
        xExpander.Visibility = Windows.Visibility.Collapsed
        ' The dropdown is reopened so the user sees the newly chosen colour.
        xColorPicker.IsDropDownOpen = True
    End Sub
End Class
