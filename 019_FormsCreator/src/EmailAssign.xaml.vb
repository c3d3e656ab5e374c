' Lets a tree view item be dragged into a rich text box so that its text is inserted where it is
' dropped. Drag start stores the selected item's Tag in the payload under the key "DragData". Drag
' over reads that key and moves the caret to the pointer. Drop reads it again and inserts the text
' at that caret. Nothing happens unless the payload holds an ItemTag.
Imports System.Windows.Threading
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports Telerik.Windows.Controls
Imports Telerik.Windows.DragDrop
Imports Telerik.Windows.DragDrop.Behaviors

Partial Public Class EmailAssign
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DragDropManager.AddDragInitializeHandler(RadTreeView, New DragInitializeEventHandler(AddressOf OnDragInitialize))
        DragDropManager.AddDragOverHandler(RadRichTextBox, New DragEventHandler(AddressOf MyOnDragOver))
        DragDropManager.AddDropHandler(Me.RadRichTextBox, New DragEventHandler(AddressOf OnDropNow))
    End Sub
    Private Sub MyOnDragOver(ByVal sender As Object, ByVal args As DragEventArgs)

        Dim dragTag As ItemTag = TryCast(DragDropPayloadManager.GetDataFromObject(args.Data, "DragData"), ItemTag)

        ' Other drag data leaves the caret where it is.
        If dragTag Is Nothing Then
            Return
        End If
        Dim editor = TryCast(sender, RadRichTextBox)
        Dim radEditor = TryCast(editor.ActiveDocumentEditor, RadRichTextBox)

        Dim position = args.GetPosition(radEditor)
        ' Turns the pointer's screen point into a document position so the caret can follow the
        ' pointer during the drag.
        Dim documentPosition = radEditor.ActiveEditorPresenter.GetDocumentPositionFromViewPoint(position)

        radEditor.Focus()
        radEditor.Document.CaretPosition.MoveToPosition(documentPosition)

        radEditor.Focus()
    End Sub
    Private Sub OnDragInitialize(ByVal sender As Object, ByVal args As DragInitializeEventArgs)
        ' Allow all drag effects
        args.AllowedEffects = System.Windows.DragDropEffects.All

        Dim selectedElement = TryCast(sender, RadTreeView)
        Dim payload = DragDropPayloadManager.GeneratePayload(Nothing)

        ' The selected item is cast to RadTreeViewItem. Its Tag must be an ItemTag for the other
        ' handlers to act on it.
        payload.SetData("DragData", CType(selectedElement.SelectedItem, RadTreeViewItem).Tag)

        args.Data = payload
    End Sub

    Private Sub OnDropNow(ByVal sender As Object, ByVal args As DragEventArgs)

        Dim dragOperation As ItemTag = TryCast(DragDropPayloadManager.GetDataFromObject(args.Data, "DragData"), ItemTag)

        Dim tagText As String = ""
        If dragOperation Is Nothing Then Return
        ' Subform items can be dragged but are never inserted.
        If dragOperation.MyType = ItemTag.Type.Subform Then Return
        tagText = dragOperation.MyTag

        If String.IsNullOrEmpty(tagText) Then Return
        Dim editor = TryCast(sender, RadRichTextBox)
        Dim radEditor = TryCast(editor.ActiveDocumentEditor, RadRichTextBox)
        'Insert the text at the caret position set while dragging over.
        radEditor.Focus()
        ' Inserts at the caret that MyOnDragOver last moved.
        radEditor.Insert(tagText)
    End Sub

End Class
