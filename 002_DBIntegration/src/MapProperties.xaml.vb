' Shows one mapping's properties and two grids: the relationships the map holds and the
' relationships held by maps that depend on it. The constructor fetches the map and the
' structure's dependency list through the parent Relationships object, binds the map as
' DataContext and fills the grids through UpdateGrids. Button handlers fire on both mouse down and
' up, act only when the theme helper reports a click, and pass adding and removing to the parent.
' UpdateGrids rebuilds both row lists from scratch each time it runs.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Public Class MapProperties
    ''' <summary>
    ''' Row type shared by both grids, pairing a map reference with a database field name.
    ''' </summary>
    Private Class Relationship
        Public Property mapRef As String
        Public Property fieldName As String
    End Class
    ''' <summary>
    ''' Rows from maps that depend on this one, rebuilt by UpdateGrids.
    ''' </summary>
    Private dependentList As List(Of Relationship)
    ''' <summary>
    ''' Rows built from this map's own RelationshipsList, rebuilt by UpdateGrids.
    ''' </summary>
    Private dependencyList As List(Of Relationship)
    Private currentMap As DBIntegrationSvc.StructureMap.Mappings
    ''' <summary>
    ''' UpdateGrids removes entries from this list while building the dependent rows.
    ''' </summary>
    Private allDependencies As List(Of DBIntegrationSvc.StructureMap.Dependencies)
    Private parentObj As Relationships

    Public Sub New(mapReference As String, ByRef myParent As Relationships)
        ' This call is required by the designer.
        InitializeComponent()
        parentObj = myParent
        ' The lookup can yield Nothing; the add handlers and UpdateGrids check for it before use.
        currentMap = parentObj.GetMap_ByMapRef(mapReference)
        allDependencies = parentObj.currentStructureMap.DependenciesList
        'set events for buttons
        AddHandler btnDependencyAdd.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnDependencyAdd.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnDependentAdd.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnDependentAdd.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnDependencyDel.MouseEnter, AddressOf Themes.Functions.RedButton_MouseEnter
        AddHandler btnDependencyDel.MouseLeave, AddressOf Themes.Functions.RedButton_MouseLeave
        AddHandler btnDependentDel.MouseEnter, AddressOf Themes.Functions.RedButton_MouseEnter
        AddHandler btnDependentDel.MouseLeave, AddressOf Themes.Functions.RedButton_MouseLeave

        'Display the props of the current map
        DataContext = currentMap

        UpdateGrids()
    End Sub

    ''' <summary>
    ''' The body runs only when Themes.Functions.isClicked returns True for the MouseDown or MouseUp
    ''' event.
    ''' </summary>
    Private Sub btnDependencyAdd_Click(sender As Object, e As MouseButtonEventArgs) Handles btnDependencyAdd.MouseDown, btnDependencyAdd.MouseUp
        If Themes.Functions.isClicked(sender, e) Then
            If Not currentMap Is Nothing Then
                ' False marks the dependency side; the dependent handler passes True.
                parentObj.CreateNewRelationship(currentMap.MappingRef, False)
            End If
        End If
    End Sub

    Private Sub btnDependencyDel_Click(sender As Object, e As MouseButtonEventArgs) Handles btnDependencyDel.MouseUp, btnDependencyDel.MouseDown
        If Themes.Functions.isClicked(sender, e) Then
            Dim selectedRelationship As Relationship = CType(grdDependencies.SelectedItem, Relationship)
            If Not selectedRelationship Is Nothing Then
                ' Dependency rows belong to the current map, so the removal targets this map's
                ' reference and the row's field name.
                parentObj.RemoveRelationship(currentMap.MappingRef, selectedRelationship.fieldName)
            End If
        End If
    End Sub

    Private Sub btnDependentAdd_Click(sender As Object, e As MouseButtonEventArgs) Handles btnDependentAdd.MouseUp, btnDependentAdd.MouseDown
        If Themes.Functions.isClicked(sender, e) Then
            If Not currentMap Is Nothing Then
                parentObj.CreateNewRelationship(currentMap.MappingRef, True)
            End If
        End If
    End Sub

    Private Sub btnDependentDel_Click(sender As Object, e As MouseButtonEventArgs) Handles btnDependentDel.MouseUp, btnDependentDel.MouseDown
        If Themes.Functions.isClicked(sender, e) Then
            Dim selectedRelationship As Relationship = CType(grdDependents.SelectedItem, Relationship)
            If Not selectedRelationship Is Nothing Then
                ' Dependent rows belong to other maps, so the removal uses the row's own mapRef.
                parentObj.RemoveRelationship(selectedRelationship.mapRef, selectedRelationship.fieldName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Example: if this map A has a relationship (B, X), dependencyList gets the row (B, X); if a
    ''' dependency entry has A as its DependencyMappingRef and C as its DependentMappingRef, each of
    ''' C's relationships with field Y appears as the row (C, Y) in dependentList.
    ''' </summary>
    Private Sub UpdateGrids()
        dependentList = New List(Of Relationship)
        dependencyList = New List(Of Relationship)

        'Add mappings we have
        If Not currentMap Is Nothing Then
            For Each mapRelationship As DBIntegrationSvc.StructureMap.Mappings.Relationships In currentMap.RelationshipsList
                Dim newRelationship As New Relationship
                newRelationship.mapRef = mapRelationship.MappingRef
                newRelationship.fieldName = mapRelationship.DBFieldName
                dependencyList.Add(newRelationship)
            Next

            'Add any dependencies from structure
            If Not allDependencies Is Nothing Then
                ' ToList copies the matches, so removing entries from allDependencies inside the
                ' loop does not disturb the sequence being enumerated.
                Dim currentDependencies As List(Of DBIntegrationSvc.StructureMap.Dependencies) = allDependencies.Where(Function(myList) myList.DependencyMappingRef = currentMap.MappingRef).ToList
                For Each structureDependency As DBIntegrationSvc.StructureMap.Dependencies In currentDependencies
                    Dim mappingRef As String = structureDependency.DependentMappingRef

                    'Get from our relationsips that include the dependency
                    Dim existingList As List(Of DBIntegrationSvc.StructureMap.Mappings.Relationships) = parentObj.GetRelationshipsByMapRef(mappingRef)

                    ' Only a Nothing result removes the entry; an empty list keeps it and simply
                    ' adds no rows.
                    If Not existingList Is Nothing Then
                        'Add what we have
                        For Each existingRelationship As DBIntegrationSvc.StructureMap.Mappings.Relationships In existingList
                            Dim newRelationship As New Relationship
                            newRelationship.mapRef = mappingRef
                            newRelationship.fieldName = existingRelationship.DBFieldName
                            dependentList.Add(newRelationship)
                        Next
                    Else
                        ' A dependent map with no relationships is dropped from allDependencies,
                        ' so it never shows as a dependent row. The match is on
                        ' this dependency entry itself.
                        Dim structureDepToDelete As DBIntegrationSvc.StructureMap.Dependencies = allDependencies.Where(Function(myDependency) myDependency Is structureDependency).FirstOrDefault
                        allDependencies.Remove(structureDepToDelete)
                    End If
                Next
            End If

            ' The grids are assigned only when currentMap exists, so with no map they keep
            ' whatever ItemsSource they had before.
            grdDependencies.ItemsSource = dependencyList
            grdDependents.ItemsSource = dependentList
        End If
    End Sub
End Class
