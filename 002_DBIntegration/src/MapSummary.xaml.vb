Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports Themes
Public Class MapSummary
    Private Class FieldsMapped
        Public Property FieldName As String
        Public Property Mapping As String
    End Class

    Private FieldsMappedList As New List(Of FieldsMapped)
    Private parentObj As Relationships
    Public CurrentMap As DBIntegrationSvc.StructureMap.Mappings
    Public Sub New(ByRef myMap As DBIntegrationSvc.StructureMap.Mappings, ByRef myParent As Relationships)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        parentObj = myParent
        If myMap Is Nothing Then Return
        ' Reached only with a map. A Nothing map leaves CurrentMap unset and the
        ' grid empty.
        CurrentMap = myMap
        DataContext = CurrentMap
        UpdateGrid()
    End Sub

    Private Sub MapSummary_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseDown
        parentObj.draggedObj = Me
        parentObj.isDragging = True
        ' Two origins are kept for the drag: the press point on parentObj.canMain, and the offset
        ' of that point inside this card.
        parentObj.startPoint = e.GetPosition(parentObj.canMain)
        parentObj.startPointLocal = e.GetPosition(Me)
        If CurrentMap IsNot Nothing Then parentObj.HighlightMap(CurrentMap.MappingRef)
    End Sub
    Private Sub MapSummary_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseUp
        ' Only the dragging flag is cleared, and draggedObj keeps pointing at this card.
        parentObj.isDragging = False
    End Sub

    Public Sub UpdateGrid()
        FieldsMappedList = New List(Of FieldsMapped)

        ' Add in the Fields from Mapping relationships
        For Each r As DBIntegrationSvc.StructureMap.Mappings.Relationships In CurrentMap.RelationshipsList
            Dim newFieldsMapped As New FieldsMapped
            newFieldsMapped.FieldName = r.DBFieldName
            newFieldsMapped.Mapping = r.MappingRef
            FieldsMappedList.Add(newFieldsMapped)
        Next

        ' Add in the fields from the actual Form
        For Each f As DBIntegrationSvc.StructureMap.Mappings.Fields In CurrentMap.FieldsList
            Dim newFieldsMapped As New FieldsMapped
            newFieldsMapped.FieldName = f.DBFieldName
            newFieldsMapped.Mapping = f.FormFieldID
            FieldsMappedList.Add(newFieldsMapped)
        Next

        grdMappings.ItemsSource = FieldsMappedList
    End Sub

End Class
