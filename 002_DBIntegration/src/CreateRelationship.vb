' A dialog that links two mappings of the parent's current structure map, one as the dependency
' and one as the dependent, each with a chosen table field. The constructor fills both map combo
' boxes and preselects one side from mapRef. Picking a map loads that table's columns from the
' integration service into the matching field combo. OK runs Validate, then adds a Dependencies
' entry to the structure map and a relationship entry to the dependent map. Both OK and Cancel
' close the dialog by setting DialogResult.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DBIntegration.DBIntegrationSvc.StructureMap
Public Class CreateRelationship

    Private parentObj As Relationships
    Private dependentMap As Mappings
    Private dependencyMap As Mappings
    Private mapsList As List(Of String)

    Public Sub New(ByRef myParent As Relationships, ByVal mapRef As String, ByVal dependent As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnOK.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnOK.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        parentObj = myParent
        ' Both map combo boxes share this one list of mapping references, in MappingsList order.
        mapsList = parentObj.currentStructureMap.MappingsList.Select(Function(myList) myList.MappingRef).ToList
        cboDependencyRef.ItemsSource = mapsList
        cboDependentRef.ItemsSource = mapsList
        ' When dependent is True, mapRef fills the dependency side, otherwise the dependent side.
        ' Setting SelectedItem raises SelectionChanged, so the field list for the preselected map
        ' loads at once.
        If dependent Then
            dependencyMap = parentObj.GetMap_ByMapRef(mapRef)
            cboDependencyRef.SelectedItem = dependencyMap.MappingRef
        Else
            dependentMap = parentObj.GetMap_ByMapRef(mapRef)
            cboDependentRef.SelectedItem = dependentMap.MappingRef
        End If
    End Sub

    Private Sub cboDependencyRef_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboDependencyRef.SelectionChanged
        dependencyMap = parentObj.GetMap_ByMapRef(cboDependencyRef.SelectedItem)
        ' The field combo is re-enabled on every map change, so a lock set for an earlier map does
        ' not carry over. If the map is not found, it keeps its previous items.
        cboDependencyField.IsEnabled = True
        If dependencyMap IsNot Nothing Then
            Dim mySec As DBIntegrationSvc.SecurityClass = SecurityClass.GetSecurity
            Dim myResult = IntegrationService.GetTableFields(dependencyMap.ConnectionID, dependencyMap.DBTableName, mySec)
            cboDependencyField.BeginInit()
            cboDependencyField.Items.Clear()
            cboDependencyField.Items.Add("Please Select...")
            ' Index 0 is the placeholder. Validate counts a field as chosen only when
            ' SelectedIndex is above 0.
            cboDependencyField.SelectedIndex = 0
            For Each row As DataRow In myResult.ResultDataset.Rows
                cboDependencyField.Items.Add(row("COLUMN_NAME"))
            Next
            cboDependencyField.EndInit()
            ' A map that already has a ResultFieldName forces that field and locks the combo, so
            ' the user cannot pick another column.
            If Not String.IsNullOrWhiteSpace(dependencyMap.ResultFieldName) Then
                cboDependencyField.SelectedItem = dependencyMap.ResultFieldName
                cboDependencyField.IsEnabled = False
            End If
        End If
    End Sub

    Private Sub cboDependentRef_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboDependentRef.SelectionChanged
        ' Unlike the dependency side, the dependent field is never preselected or locked.
        dependentMap = parentObj.GetMap_ByMapRef(cboDependentRef.SelectedItem)
        If dependentMap IsNot Nothing Then
            Dim mySec As DBIntegrationSvc.SecurityClass = SecurityClass.GetSecurity
            Dim myResult = IntegrationService.GetTableFields(dependentMap.ConnectionID, dependentMap.DBTableName, mySec)
            cboDependentField.BeginInit()
            cboDependentField.Items.Clear()
            cboDependentField.Items.Add("Please Select...")
            cboDependentField.SelectedIndex = 0
            For Each row As DataRow In myResult.ResultDataset.Rows
                cboDependentField.Items.Add(row("COLUMN_NAME"))
            Next
            cboDependentField.EndInit()
        End If
    End Sub

    ''' <summary>
    ''' Wired to both MouseDown and MouseUp. Themes.Functions.isClicked decides which event counts
    ''' as the click.
    ''' </summary>
    Private Sub btnOK_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnOK.MouseDown, btnOK.MouseUp
        If Themes.Functions.isClicked(sender, e) Then
            If Validate() Then
                Dim newRel As New Dependencies
                newRel.DependencyMappingRef = dependencyMap.MappingRef
                newRel.DependentMappingRef = dependentMap.MappingRef
                parentObj.currentStructureMap.DependenciesList.Add(newRel)
                Dim newMapRel As New Mappings.Relationships
                ' The new entry stores the dependent map's chosen field and the dependency map's
                ' reference. It is attached to the dependent map.
                newMapRel.DBFieldName = cboDependentField.SelectedItem()
                newMapRel.MappingRef = cboDependencyRef.SelectedItem()
                dependentMap.RelationshipsList.Add(newMapRel)
                ' Setting DialogResult closes a window shown with ShowDialog and returns True to
                ' the caller.
                Me.DialogResult = True
            End If

        End If
    End Sub

    Private Sub btnCancel_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles btnCancel.MouseDown, btnCancel.MouseUp
        If Themes.Functions.isClicked(sender, e) Then
            Me.DialogResult = False
        End If
    End Sub

    ''' <summary>
    ''' Every check runs, and each failure shows its own toast, so the user sees all problems at
    ''' once rather than only the first.
    ''' </summary>
    Private Function Validate() As Boolean
        Dim valid As Boolean = True
        If dependencyMap Is Nothing Then
            Themes.ToastMessage.ShowErrorToast("Validation Error", "Missing Dependency Map.")
            valid = False
        End If
        If Not cboDependencyField.SelectedIndex > 0 Then
            Themes.ToastMessage.ShowErrorToast("Validation Error", "Missing Dependency Field.")
            valid = False
        End If
        If dependentMap Is Nothing Then
            Themes.ToastMessage.ShowErrorToast("Validation Error", "Missing Dependent Map.")
            valid = False
        End If
        If Not cboDependentField.SelectedIndex > 0 Then
            Themes.ToastMessage.ShowErrorToast("Validation Error", "Missing Dependent Field.")
            valid = False
        End If
        If dependencyMap IsNot Nothing AndAlso dependentMap IsNot Nothing Then
            ' The duplicate check matches only the same direction. A dependency of A on B does not
            ' block one of B on A.
            Dim myDep = parentObj.currentStructureMap.DependenciesList. _
                Where(Function(myList) myList.DependencyMappingRef = dependencyMap.MappingRef And _
                          myList.DependentMappingRef = dependentMap.MappingRef).FirstOrDefault
            If myDep IsNot Nothing Then
                Themes.ToastMessage.ShowErrorToast("Validation Error", "A relationship already exists between the selected maps.")
                valid = False
            End If
        End If
        If dependencyMap IsNot Nothing AndAlso dependentMap IsNot Nothing Then
            ' Choosing the same map on both sides is rejected.
            If dependencyMap.MappingRef.Equals(dependentMap.MappingRef) Then
                Themes.ToastMessage.ShowErrorToast("Validation Error", "A Relationship must be between different Maps.")
                valid = False
            End If
        End If
        Return valid
    End Function
End Class
