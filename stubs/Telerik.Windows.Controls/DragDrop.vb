' Stand-in for Telerik UI for WPF: drag and drop on top of the WPF DragDrop, carrying a payload from the
' drag-initialize handler to the drag-over and drop handlers.
Namespace Telerik.Windows.DragDrop

    Public Delegate Sub DragInitializeEventHandler(sender As Object, e As DragInitializeEventArgs)
    Public Delegate Sub DragEventHandler(sender As Object, e As DragEventArgs)

    Public Class DragInitializeEventArgs
        Inherits EventArgs

        Public Sub New(originalSource As Object)
            Me.OriginalSource = originalSource
        End Sub

        Public ReadOnly Property OriginalSource As Object
        Public Property AllowedEffects As DragDropEffects = DragDropEffects.All
        Public Property Data As Object
    End Class

    Public Class DragEventArgs
        Inherits EventArgs

        Private ReadOnly _inner As System.Windows.DragEventArgs

        Public Sub New(inner As System.Windows.DragEventArgs)
            _inner = inner
        End Sub

        Public ReadOnly Property Data As Object
            Get
                Return _inner.Data
            End Get
        End Property

        Public Function GetPosition(relativeTo As IInputElement) As Point
            Return _inner.GetPosition(relativeTo)
        End Function
    End Class

    Public Interface IDragPayload
        Sub SetData(format As String, data As Object)
    End Interface

    ''' <summary>The dragged data, handed to WPF as a DataObject.</summary>
    Friend Class DragPayload
        Implements IDragPayload

        ''' <summary>Format that marks a data object as a payload made here.</summary>
        Friend Const Marker As String = "Telerik.Windows.DragDrop.Payload"

        Friend ReadOnly Property DataObject As New DataObject()

        Public Sub New()
            DataObject.SetData(Marker, True)
        End Sub

        Public Sub SetData(format As String, data As Object) Implements IDragPayload.SetData
            DataObject.SetData(format, data)
        End Sub
    End Class

    Public NotInheritable Class DragDropPayloadManager

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The converter is ignored here, so a payload offers only the formats put on it with
        ''' SetData. In Telerik, the payload asks the DataConverter for the formats it lists when a
        ''' drop target requests data.
        ''' </summary>
        Public Shared Function GeneratePayload(converter As Object) As IDragPayload
            Return New DragPayload()
        End Function

        Public Shared Function GetDataFromObject(draggedObject As Object, format As String) As Object
            Dim payload = TryCast(draggedObject, DragPayload)
            Dim data = If(payload Is Nothing, TryCast(draggedObject, IDataObject), payload.DataObject)
            If data Is Nothing OrElse Not data.GetDataPresent(format) Then Return Nothing
            Return data.GetData(format)
        End Function
    End Class

    Public NotInheritable Class DragDropManager

        Private Sub New()
        End Sub

        ''' <summary>
        ''' AllowDrag defaults to True in this stub, so any element that has an initialize handler
        ''' can start a drag. In Telerik it defaults to False and must be set on the element before
        ''' it drags.
        ''' </summary>
        Public Shared ReadOnly AllowDragProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("AllowDrag", GetType(Boolean), GetType(DragDropManager), New PropertyMetadata(True))

        Public Shared Sub SetAllowDrag(element As DependencyObject, value As Boolean)
            element.SetValue(AllowDragProperty, value)
        End Sub

        Public Shared Function GetAllowDrag(element As DependencyObject) As Boolean
            Return CBool(element.GetValue(AllowDragProperty))
        End Function

        Private Shared ReadOnly InitializeHandlersProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("InitializeHandlers", GetType(List(Of DragInitializeEventHandler)), GetType(DragDropManager))

        Private Shared ReadOnly DragStartProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("DragStart", GetType(Point?), GetType(DragDropManager))

        ''' <summary>Starts a WPF drag from the element once the left button moves beyond the drag distance; the handler fills in the payload.</summary>
        Public Shared Sub AddDragInitializeHandler(element As DependencyObject, handler As DragInitializeEventHandler)
            Dim ui = TryCast(element, UIElement)
            If ui Is Nothing Then Return
            Dim handlers = TryCast(ui.GetValue(InitializeHandlersProperty), List(Of DragInitializeEventHandler))
            If handlers Is Nothing Then
                handlers = New List(Of DragInitializeEventHandler)
                ui.SetValue(InitializeHandlersProperty, handlers)
                AddHandler ui.PreviewMouseLeftButtonDown, AddressOf OnPreviewMouseDown
                AddHandler ui.PreviewMouseMove, AddressOf OnPreviewMouseMove
            End If
            handlers.Add(handler)
        End Sub

        Public Shared Sub AddDragOverHandler(element As DependencyObject, handler As DragEventHandler)
            Dim ui = TryCast(element, UIElement)
            If ui Is Nothing Then Return
            ui.AllowDrop = True
            ui.AddHandler(UIElement.DragOverEvent, New System.Windows.DragEventHandler(Sub(s, e)
                                                                                         AcceptPayload(e)
                                                                                         handler(s, New DragEventArgs(e))
                                                                                     End Sub), True)
        End Sub

        Public Shared Sub AddDropHandler(element As DependencyObject, handler As DragEventHandler)
            Dim ui = TryCast(element, UIElement)
            If ui Is Nothing Then Return
            ui.AllowDrop = True
            ui.AddHandler(UIElement.DragEnterEvent, New System.Windows.DragEventHandler(AddressOf AcceptPayload), True)
            ui.AddHandler(UIElement.DragOverEvent, New System.Windows.DragEventHandler(AddressOf AcceptPayload), True)
            ui.AddHandler(UIElement.DropEvent, New System.Windows.DragEventHandler(Sub(s, e) handler(s, New DragEventArgs(e))), True)
        End Sub

        ''' <summary>Lets a payload made here be dropped even on controls (such as text boxes) that refuse data they do not know.</summary>
        Private Shared Sub AcceptPayload(sender As Object, e As System.Windows.DragEventArgs)
            AcceptPayload(e)
        End Sub

        Private Shared Sub AcceptPayload(e As System.Windows.DragEventArgs)
            If Not e.Data.GetDataPresent(DragPayload.Marker) Then Return
            e.Effects = If(e.AllowedEffects.HasFlag(DragDropEffects.Copy), DragDropEffects.Copy, e.AllowedEffects)
            e.Handled = True
        End Sub

        Private Shared Sub OnPreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
            Dim ui = DirectCast(sender, UIElement)
            ui.SetValue(DragStartProperty, CType(e.GetPosition(ui), Point?))
        End Sub

        Private Shared Sub OnPreviewMouseMove(sender As Object, e As MouseEventArgs)
            Dim ui = DirectCast(sender, UIElement)
            Dim start = CType(ui.GetValue(DragStartProperty), Point?)
            If e.LeftButton <> MouseButtonState.Pressed OrElse Not start.HasValue OrElse Not GetAllowDrag(ui) Then Return
            Dim delta = e.GetPosition(ui) - start.Value
            If Math.Abs(delta.X) < SystemParameters.MinimumHorizontalDragDistance AndAlso
               Math.Abs(delta.Y) < SystemParameters.MinimumVerticalDragDistance Then Return
            ui.ClearValue(DragStartProperty)
            Dim args As New DragInitializeEventArgs(e.OriginalSource)
            For Each handler In DirectCast(ui.GetValue(InitializeHandlersProperty), List(Of DragInitializeEventHandler)).ToList()
                handler(ui, args)
            Next
            If args.Data Is Nothing Then Return
            Dim payload = TryCast(args.Data, DragPayload)
            System.Windows.DragDrop.DoDragDrop(ui, If(payload Is Nothing, args.Data, payload.DataObject), args.AllowedEffects)
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.DragDrop.Behaviors

    ''' <summary>Turns dragged data into other formats; subclasses name the formats and do the conversion.</summary>
    Public MustInherit Class DataConverter

        Public MustOverride Function GetConvertToFormats() As String()

        Public MustOverride Function ConvertTo(data As Object, format As String) As Object
    End Class

    Public NotInheritable Class DataObjectHelper

        Private Sub New()
        End Sub

        ''' <summary>The data of the given type held by a drag payload or data object, or Nothing.</summary>
        Public Shared Function GetData(draggedData As Object, type As Type, autoConvert As Boolean) As Object
            Dim payload = TryCast(draggedData, Telerik.Windows.DragDrop.DragPayload)
            Dim data = If(payload Is Nothing, TryCast(draggedData, IDataObject), payload.DataObject)
            If data Is Nothing Then Return If(type.IsInstanceOfType(draggedData), draggedData, Nothing)
            If Not data.GetDataPresent(type.FullName, autoConvert) Then Return Nothing
            Return data.GetData(type.FullName, autoConvert)
        End Function
    End Class

End Namespace
