' Shows a structure map's mappings as draggable summary boxes on a canvas, linked by lines that
' stand for entries in the map's DependenciesList, and lets the user select, add and remove those
' links and mappings. Each mapping's RelationshipsList and the map-wide DependenciesList are kept
' in step: the constructor first reconciles them, then draws every dependency's two end mappings
' and the line between them. Selecting a box or a line recolours the canvas and puts a single
' properties control in stkProperties, and the Remove button reads that control to decide what to
' delete. Adding or removing a relationship edits the shared StructureMap, redraws the affected
' parts and raises UpdateMainScreen.
Imports DBIntegration.DBIntegrationSvc
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Themes

Public Class Relationships

    ''' <summary>
    ''' Drag state read by the MouseMove handler: startPoint is where the drag began in canvas
    ''' coordinates, and startPointLocal is the grab offset inside the dragged box, which is
    ''' subtracted so the box does not jump to the cursor. All four must be set before isDragging is
    ''' True.
    ''' </summary>
    Public draggedObj As MapSummary
    Public isDragging As Boolean
    Public startPoint As Windows.Point
    Public startPointLocal As Windows.Point

    ''' <summary>
    ''' Held by reference, so every add or remove made in this window changes the StructureMap
    ''' object the caller passed in.
    ''' </summary>
    Public currentStructureMap As StructureMap

    'Events
    Public Event UpdateMainScreen()

    ''' <summary>
    ''' The constructor reconciles the dependency list before drawing anything, so only dependencies
    ''' that survive the check get boxes and lines.
    ''' </summary>
    Public Sub New(ByRef structureMap As DBIntegrationSvc.StructureMap)
        InitializeComponent()

        Me.Icon = New Windows.Media.Imaging.BitmapImage(New System.Uri(System.Windows.Forms.Application.StartupPath & "\Images\Formationicon.png"))

        'Add mosue events to control the look of the buttons
        AddHandler btnClose.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler btnClose.MouseLeave, AddressOf Functions.BlueButton_MouseLeave
        AddHandler btnRemove.MouseEnter, AddressOf Functions.RedButton_MouseEnter
        AddHandler btnRemove.MouseLeave, AddressOf Functions.RedButton_MouseLeave

        currentStructureMap = structureMap
        ' SetupOnTopButton flips the current state rather than setting one, so this call toggles
        ' from whatever the button text starts as.
        SetupOnTopButton()

        'Set up all the children for the map that has been selected
        If currentStructureMap.DependenciesList Is Nothing Then currentStructureMap.DependenciesList = New List(Of StructureMap.Dependencies)
        updateDependenciesList()
        'Loop through and add all the children
        For Each relationship In currentStructureMap.DependenciesList
            ' AddMapping ignores a mapping that is already on the canvas, so a mapping shared by
            ' several dependencies gets only one box.
            AddMapping(relationship.DependencyMappingRef)
            AddMapping(relationship.DependentMappingRef)
            ' Drawn after both AddMapping calls because AddRelationship needs both boxes on the
            ' canvas to place the line, and draws nothing otherwise.
            AddRelationship(relationship)
        Next
    End Sub

    ''' <summary>
    ''' Runs in two passes. The first drops any dependency whose dependent mapping is no longer in
    ''' MappingsList or has an empty RelationshipsList, and removes its line from the canvas too.
    ''' The second adds a dependency for every mapping relationship that has none yet.
    ''' </summary>
    Public Sub updateDependenciesList()
        'Make sure that there are no dependencies that don't have a mapping to associate with
        Dim removeList As New List(Of StructureMap.Dependencies)

        If currentStructureMap.DependenciesList Is Nothing Then currentStructureMap.DependenciesList = New List(Of StructureMap.Dependencies)

        'Check each mapping exits
        For Each check In currentStructureMap.DependenciesList
            Dim remove As Boolean = False
            'Check if the current mapping exists
            Dim mapCheck = (From myList In currentStructureMap.MappingsList
                         Where myList.MappingRef = check.DependentMappingRef).FirstOrDefault
            ' A dependency is kept whenever its dependent mapping exists and has at least one
            ' relationship.
            If mapCheck IsNot Nothing Then
                If mapCheck.RelationshipsList.Count <> 0 Then
                    Dim relationshipCheck = (From myList In mapCheck.RelationshipsList
                                             Where myList.MappingRef = check.DependentMappingRef).FirstOrDefault
                Else
                    remove = True
                End If
            Else
                remove = True
            End If
            If remove Then removeList.Add(check)
        Next

        'Remove

        For Each removeItem In removeList
            'Find out what type it is and remove it from the screen
            Dim removeLine As Windows.Shapes.Line = FindLine_ByRelationship(removeItem)
            ' Removals are gathered first and applied here, because removing from DependenciesList
            ' inside the loop that walks it would break the enumeration.
            If removeLine IsNot Nothing Then canMain.Children.Remove(removeLine)

            'Remove from the Structure Map
            currentStructureMap.DependenciesList.Remove(removeItem)
        Next

        'get any mapping relationships which do not exist in the dependencies list

        Dim allMappingsList As List(Of StructureMap.Mappings) = (From myList In currentStructureMap.MappingsList
                                                       Where myList.RelationshipsList.Count > 0).ToList
        ' The mapping that owns a relationship becomes the dependent and the mapping the
        ' relationship points to becomes the dependency. For example, if mapping B holds a
        ' relationship to A, the entry added is DependencyMappingRef A and DependentMappingRef B,
        ' and it is added only once even if B is checked again.
        For Each mapItem In allMappingsList

            For Each relationshipItem In mapItem.RelationshipsList
                'Check if there is a relationship in the dependency list
                Dim dependency = (From myList In currentStructureMap.DependenciesList
                                 Where (myList.DependencyMappingRef = relationshipItem.MappingRef) And (myList.DependentMappingRef = mapItem.MappingRef)).FirstOrDefault
                If dependency Is Nothing Then
                    Dim newDependency = New StructureMap.Dependencies
                    newDependency.DependencyMappingRef = relationshipItem.MappingRef
                    newDependency.DependentMappingRef = mapItem.MappingRef
                    currentStructureMap.DependenciesList.Add(newDependency)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' An unknown mappingRef is silently skipped, and any later AddRelationship that needs it will
    ''' then draw nothing.
    ''' </summary>
    Public Sub AddMapping(ByVal mappingRef As String)
        'Check that we do not already have the mapping as a child
        If FindChild_ByMapRef(mappingRef) Is Nothing Then
            'Create a map summary control and add it to a map relationship
            Dim mapping = GetMap_ByMapRef(mappingRef)
            If mapping Is Nothing Then Exit Sub
            Dim summary As New MapSummary(mapping, Me)
            canMain.Children.Add(summary)
            ' Offsets each new box diagonally by its position among all canvas children, lines
            ' included. For example, a box added as the third child is placed at 30,30, so boxes
            ' start out staggered instead of stacked.
            Dim pos As Integer = 10 * canMain.Children.Count
            Canvas.SetLeft(summary, pos)
            Canvas.SetTop(summary, pos)
        End If
    End Sub

    ''' <summary>
    ''' Only removes the box from the canvas. The mapping stays in MappingsList and its lines are
    ''' not touched here.
    ''' </summary>
    Public Sub RemoveMapping(ByVal mappingRef As String)
        Dim summary As MapSummary = FindChild_ByMapRef(mappingRef)
        If summary IsNot Nothing Then
            canMain.Children.Remove(summary)
        End If
    End Sub

    ''' <summary>
    ''' Draws one dependency as a thick black line between the two mapping boxes, based on their
    ''' current canvas positions. It exits without drawing if either box is missing.
    ''' </summary>
    Public Sub AddRelationship(ByVal relationship As StructureMap.Dependencies)

        Dim l As New Windows.Shapes.Line
        'Find the source
        Dim dependent = FindChild_ByMapRef(relationship.DependentMappingRef)
        If dependent Is Nothing Then Exit Sub
        Dim dependency = FindChild_ByMapRef(relationship.DependencyMappingRef)
        If dependency Is Nothing Then Exit Sub

        Dim mapTop As Double = Canvas.GetTop(dependent)
        Dim mapLeft As Double = Canvas.GetLeft(dependent)
        l.X1 = mapTop + 15
        l.Y1 = mapLeft + 50

        'Find the dependency to draw a line to
        mapTop = Canvas.GetTop(dependency)
        mapLeft = Canvas.GetLeft(dependency)
        l.X2 = mapTop + 15
        l.Y2 = mapLeft + 50

        l.Stroke = Windows.Media.Brushes.Black
        l.StrokeThickness = 4
        l.Cursor = Cursors.Hand
        'Save the relationship in the line
        l.Tag = relationship

        ' add the mouse down event to select, the mouse up is for tabbing (in)
        AddHandler l.MouseDown, AddressOf lineClicked
        ' Both button events go to lineClicked, which lets isClicked decide when a press counts as
        ' a click.
        AddHandler l.MouseUp, AddressOf lineClicked

        canMain.Children.Add(l)
        ' set the zindex so it'll map below everything else
        Panel.SetZIndex(l, -1)

    End Sub

    ''' <summary>
    ''' A click on a line selects the dependency stored in the line's Tag.
    ''' </summary>
    Private Sub lineClicked(sender As Object, e As MouseEventArgs)

        If isClicked(sender, e) Then

            Dim line As Windows.Shapes.Line = sender
            With line
                HighlightLine(.Tag)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Moves the dragged box with the mouse, keeps it inside the canvas, and then re-routes every
    ''' line attached to it.
    ''' </summary>
    Private Sub Relationships_MouseMove(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseMove
        If isDragging Then
            Dim posCurrent As Point = e.GetPosition(canMain)
            Dim diff As Vector = startPoint - posCurrent
            ' The box does not move until the mouse has gone past the system drag distance from
            ' startPoint, so a plain click does not shift it.
            If (Math.Abs(diff.X) > SystemParameters.MinimumHorizontalDragDistance Or Math.Abs(diff.Y) > SystemParameters.MinimumVerticalDragDistance) Then
                ' Clamping example: canvas width 800, box width 200, mouse X 750, grab offset 20
                ' gives 730, which is at least 800 - 200, so X becomes 800 - 200 - 15 = 585. Mouse
                ' X 10 with offset 30 gives -20, so X becomes 5. Y is clamped in the same way.
                Dim newPosX As Double = posCurrent.X - startPointLocal.X
                If newPosX <= 0 Then newPosX = 5
                If newPosX >= (canMain.ActualWidth - draggedObj.ActualWidth) Then newPosX = canMain.ActualWidth - draggedObj.ActualWidth - 15
                Dim newPosY As Double = posCurrent.Y - startPointLocal.Y
                If newPosY <= 0 Then newPosY = 5
                If newPosY >= (canMain.ActualHeight - draggedObj.ActualHeight) Then newPosY = canMain.ActualHeight - draggedObj.ActualHeight - 15

                Canvas.SetLeft(draggedObj, newPosX)
                Canvas.SetTop(draggedObj, newPosY)

                SetRelationshipPosition(draggedObj.CurrentMap.MappingRef)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Re-places both ends of every line whose dependency names mapRef on either side, each end
    ''' offset 15 across and 50 down from its box's top-left corner. Dependencies with no line or a
    ''' missing box are skipped.
    ''' </summary>
    Private Sub SetRelationshipPosition(ByVal mapRef As String)
        'Move any relationships to and from this object
        Dim dependencyRelationships = (From myList In currentStructureMap.DependenciesList
                                     Where (myList.DependencyMappingRef = mapRef) Or (myList.DependentMappingRef = mapRef)).ToList
        For Each relationship In dependencyRelationships
            'Find the matching line
            Dim line As Windows.Shapes.Line = FindLine_ByRelationship(relationship)
            If line IsNot Nothing Then
                'Find the summary for the lines
                Dim dependency As MapSummary = FindChild_ByMapRef(relationship.DependentMappingRef)
                Dim dependent As MapSummary = FindChild_ByMapRef(relationship.DependencyMappingRef)
                If dependency IsNot Nothing And dependent IsNot Nothing Then
                    'Get the start of the line defined by dependent
                    Dim lineLeft = Canvas.GetLeft(dependency)
                    Dim lineTop = Canvas.GetTop(dependency)
                    line.X1 = lineLeft + 15
                    line.Y1 = lineTop + 50

                    'Get the end of the line defined by dependency
                    lineLeft = Canvas.GetLeft(dependent)
                    lineTop = Canvas.GetTop(dependent)
                    line.X2 = lineLeft + 15
                    line.Y2 = lineTop + 50
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds a line by comparing its Tag with the given dependency object. Only lines made by
    ''' AddRelationship are expected on the canvas, since each one's Tag is read.
    ''' </summary>
    Private Function FindLine_ByRelationship(ByVal myRelationship As StructureMap.Dependencies) As Windows.Shapes.Line
        If canMain.Children IsNot Nothing Then
            For Each item In canMain.Children
                If TypeOf (item) Is Windows.Shapes.Line Then
                    Dim line As Windows.Shapes.Line = item
                    If line.Tag.Equals(myRelationship) Then Return line
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first MapSummary on the canvas whose mapping has this ref, or Nothing. The
    ''' canvas is the only record of which mappings are displayed.
    ''' </summary>
    Private Function FindChild_ByMapRef(ByVal mapRef As String) As MapSummary
        If canMain.Children IsNot Nothing Then
            For Each item In canMain.Children
                If TypeOf item Is MapSummary Then
                    Dim summary As MapSummary = item
                    If summary.CurrentMap.MappingRef = mapRef Then
                        Return summary
                    End If
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing when no mapping has this ref. Callers check for Nothing before use.
    ''' </summary>
    Public Function GetMap_ByMapRef(ByVal mapRef As String) As StructureMap.Mappings
        Dim mapItem As StructureMap.Mappings = (From myList In currentStructureMap.MappingsList
                                                Where myList.MappingRef = mapRef).FirstOrDefault
        Return mapItem
    End Function

    ''' <summary>
    ''' Single selection: the matching box turns light blue and every other box turns white. Every
    ''' line goes back to black, and the properties panel is rebuilt for the selected map.
    ''' </summary>
    Public Sub HighlightMap(ByVal mapRef As String)
        'Get the child
        For Each child In canMain.Children
            If TypeOf (child) Is MapSummary Then
                Dim summary As MapSummary = child
                If summary.CurrentMap.MappingRef = mapRef Then
                    summary.Background = Windows.Media.Brushes.LightSteelBlue
                    GetProperties(mapRef)
                Else
                    summary.Background = Windows.Media.Brushes.White
                End If
            ElseIf TypeOf (child) Is Windows.Shapes.Line Then
                Dim line As Windows.Shapes.Line = child
                line.Stroke = Windows.Media.Brushes.Black
            End If
        Next
    End Sub

    ''' <summary>
    ''' The counterpart of HighlightMap: every box turns white, only the line tagged with this
    ''' dependency turns blue, and the panel shows the relationship's properties.
    ''' </summary>
    Public Sub HighlightLine(ByRef relationship As StructureMap.Dependencies)
        'Get the child
        For Each child In canMain.Children
            If TypeOf (child) Is MapSummary Then
                Dim summary As MapSummary = child
                summary.Background = Windows.Media.Brushes.White
            ElseIf TypeOf (child) Is Windows.Shapes.Line Then
                Dim line As Windows.Shapes.Line = child
                If line.Tag.Equals(relationship) Then
                    line.Stroke = Windows.Media.Brushes.Blue
                    GetRelationshipProperties(relationship)
                Else
                    line.Stroke = Windows.Media.Brushes.Black
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The panel is cleared before adding, so stkProperties always holds exactly one control.
    ''' btnRemove depends on this when it reads child 0.
    ''' </summary>
    Private Sub GetProperties(ByVal mapRef As String)
        stkProperties.Children.Clear()
        Dim property_ As New MapProperties(mapRef, Me)
        stkProperties.Children.Add(property_)
    End Sub

    Private Sub GetRelationshipProperties(ByRef relationship As StructureMap.Dependencies)
        stkProperties.Children.Clear()
        Dim control As New RelationshipProperties(relationship)
        stkProperties.Children.Add(control)
    End Sub

    ''' <summary>
    ''' Refreshes the grid of one box after its mapping's relationships change. A mapping that is
    ''' not on the canvas is ignored.
    ''' </summary>
    Public Sub UpdateSummary(ByVal mapRef As String)
        Dim summary = FindChild_ByMapRef(mapRef)
        If summary IsNot Nothing Then
            summary.UpdateGrid()
        End If
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the window is only hidden, so the same instance, with its canvas
    ''' layout, can be shown again. btnClose therefore hides the window as well.
    ''' </summary>
    Private Sub Relationships_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Me.Hide()
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' After the dialog succeeds, the new dependency is taken to be the last entry of
    ''' DependenciesList, so the dialog must have appended it there. It is then drawn and re-routed
    ''' against the box's current position.
    ''' </summary>
    Public Sub CreateNewRelationship(ByVal mapReference As String, ByVal dependent As Boolean)
        Dim dialog As New CreateRelationship(Me, mapReference, dependent)
        If dialog.ShowDialog Then
            'Update the display
            UpdateSummary(mapReference)
            GetProperties(mapReference)
            ' Throws if the list is empty, since Count - 1 is then -1.
            Dim newRelationship = currentStructureMap.DependenciesList(currentStructureMap.DependenciesList.Count - 1)
            AddRelationship(newRelationship)
            SetRelationshipPosition(mapReference)
            RaiseEvent UpdateMainScreen()
        End If
    End Sub

    ''' <summary>
    ''' Removes the first relationship of this mapping with the given DBFieldName, then the
    ''' dependency running from this mapping to the relationship's target, along with that
    ''' dependency's line. The summary and panel are refreshed even if nothing matched.
    ''' </summary>
    Public Sub RemoveRelationship(ByVal mapReference As String, ByVal fieldName As String)
        'Remove the relationship automatically
        Dim map = GetMap_ByMapRef(mapReference)
        If map IsNot Nothing Then
            Dim relationship = (From myList In map.RelationshipsList
                                Where myList.DBFieldName = fieldName).FirstOrDefault
            If relationship IsNot Nothing Then map.RelationshipsList.Remove(relationship)

            'Remove the dependency from the map
            Dim dependency As StructureMap.Dependencies = Nothing
            ' The dependency can only be found through the removed relationship's MappingRef, so
            ' when no field matches, DependenciesList is left alone.
            If relationship IsNot Nothing Then
                dependency = (From myList In currentStructureMap.DependenciesList
                              Where (myList.DependentMappingRef = mapReference) And (myList.DependencyMappingRef = relationship.MappingRef)).FirstOrDefault
            End If
            If dependency IsNot Nothing Then
                'Remove the line from the canvas
                Dim removeLine As Windows.Shapes.Line = FindLine_ByRelationship(dependency)
                canMain.Children.Remove(removeLine)

                'Remove from the Structure Map
                currentStructureMap.DependenciesList.Remove(dependency)
            End If

            'Update the summary
            UpdateSummary(mapReference)
            GetProperties(mapReference)
            RaiseEvent UpdateMainScreen()
        End If
    End Sub

    ''' <summary>
    ''' Both button events go here, and isClicked picks out the click that toggles the on-top state.
    ''' </summary>
    Private Sub btnOnTop_Click(sender As Object, e As MouseButtonEventArgs) Handles btnOnTop.MouseDown, btnOnTop.MouseUp
        If isClicked(sender, e) Then SetupOnTopButton()
    End Sub

    ''' <summary>
    ''' Keys the toggle off the button text and swaps the hover handlers, so hovering shows blue
    ''' while the window is topmost and grey while it is not. Removing a handler that was never
    ''' attached does nothing, so the first call is fine.
    ''' </summary>
    Sub SetupOnTopButton()
        If btnOnTopText.Text = "Always On Top" Then
            btnOnTopText.Text = "Not Always On Top"
            RemoveHandler btnOnTop.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
            RemoveHandler btnOnTop.MouseLeave, AddressOf Functions.BlueButton_MouseLeave
            AddHandler btnOnTop.MouseEnter, AddressOf Functions.GreyButton_MouseEnter
            AddHandler btnOnTop.MouseLeave, AddressOf Functions.GreyButton_MouseLeave
            Topmost = False
        Else
            btnOnTopText.Text = "Always On Top"
            RemoveHandler btnOnTop.MouseEnter, AddressOf Functions.GreyButton_MouseEnter
            RemoveHandler btnOnTop.MouseLeave, AddressOf Functions.GreyButton_MouseLeave
            AddHandler btnOnTop.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
            AddHandler btnOnTop.MouseLeave, AddressOf Functions.BlueButton_MouseLeave
            Topmost = True
        End If
    End Sub

    ''' <summary>
    ''' Close is turned into Hide by Relationships_Closing.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As MouseButtonEventArgs) Handles btnClose.MouseUp, btnClose.MouseDown
        If isClicked(sender, e) Then
            Me.Close()
        End If
    End Sub

    Private Sub btnRemove_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles btnRemove.MouseDown, btnRemove.MouseUp
        If isClicked(sender, e) Then
            ' Child 0 is whatever was last selected, because the panel holds one control at a
            ' time. The control's type decides whether a whole mapping or one dependency link is
            ' removed.
            If stkProperties.Children IsNot Nothing AndAlso stkProperties.Children.Count > 0 Then
                Dim control = stkProperties.Children(0)
                If TypeOf control Is MapProperties Then
                    'Remove the Mapping
                    Dim properties As MapProperties = control
                    RemoveMap(properties.lblMapRef.Content)
                ElseIf TypeOf control Is RelationshipProperties Then
                    'Remove the relationship
                    Dim properties As RelationshipProperties = control
                    RemoveMapRelationships(properties.lblDependencyMapRef.Content, properties.lblDependentMapRef.Content)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes a mapping from the view in three steps: its own relationships and their
    ''' dependencies, then the relationships other mappings hold that point at it, then its box. The
    ''' mapping itself stays in MappingsList.
    ''' </summary>
    Public Sub RemoveMap(ByVal mapRef As String)
        'Remove all child and parent relationships from the structure map
        'Get each unique relationship for this Map
        Dim allRelationships = GetRelationshipsByMapRef(mapRef)
        'Get each distinct relationship
        Dim dependentRelationships As New List(Of StructureMap.Mappings.Relationships)
        DeepCopy(dependentRelationships, allRelationships)

        'Remove this map from all relationships
        For Each relationship In dependentRelationships
            ' RemoveRelationship removes entries from this mapping's RelationshipsList, so the
            ' loop walks the separate dependentRelationships list rather than the live one.
            RemoveRelationship(mapRef, relationship.DBFieldName)
        Next

        ' Dependencies where this map is the dependency name the child mappings whose
        ' relationships point at it. They are collected before any removal changes
        ' DependenciesList.
        Dim dependencies = (From myList In currentStructureMap.DependenciesList
                            Where myList.DependencyMappingRef = mapRef).ToList
        Dim distinctDependencies As New List(Of StructureMap.Dependencies)
        DeepCopy(distinctDependencies, dependencies)

        ' For each child, only the relationships whose MappingRef is this map are removed, so the
        ' child's links to other mappings stay.
        For Each relationship In distinctDependencies
            Dim childMapRef = relationship.DependentMappingRef
            Dim mapChildRelationships = GetRelationshipsByMapRef(childMapRef)
            'Remove this map from all children
            mapChildRelationships = (From myList In mapChildRelationships
                         Where myList.MappingRef = mapRef).ToList
            Dim distinctMapChildRelationships As New List(Of StructureMap.Mappings.Relationships)
            DeepCopy(distinctMapChildRelationships, mapChildRelationships)

            For Each mapChild In distinctMapChildRelationships
                RemoveRelationship(childMapRef, mapChild.DBFieldName)
            Next
        Next
        ' The box goes last, after every line attached to it has already been removed by
        ' RemoveRelationship.
        RemoveMapping(mapRef)
    End Sub

    ''' <summary>
    ''' Removes one dependency link shown on the canvas by deleting every relationship in the
    ''' dependent mapping that points at the dependency mapping.
    ''' </summary>
    Private Sub RemoveMapRelationships(ByVal dependencyRef As String, ByVal dependentRef As String)
        'Remove all of the dependent's relationships to the dependency (over a copy, as RemoveRelationship removes from the list)
        Dim allRelationships = GetRelationshipsByMapRef(dependentRef).ToList
        For Each relationship In allRelationships
            With relationship
                If .MappingRef = dependencyRef Then
                    'Remove the relationship as it matches
                    RemoveRelationship(dependentRef, .DBFieldName)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Returns the mapping's live RelationshipsList, not a copy, or Nothing when no mapping has
    ''' this ref. Callers that remove entries while looping must copy it first.
    ''' </summary>
    Public Function GetRelationshipsByMapRef(ByVal mapRef As String) As List(Of StructureMap.Mappings.Relationships)
        Dim allRelationshipsList = (From myList In currentStructureMap.MappingsList
                      Where myList.MappingRef = mapRef _
                      Select myList.RelationshipsList).FirstOrDefault
        Return allRelationshipsList
    End Function
End Class
