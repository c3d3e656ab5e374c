' Edits one database-to-form mapping: the user picks a connection and a table, the table's columns
' fill a grid, and form fields dragged from a tree onto rows link each column to a form field or
' to another mapping's key result. PopulateGrid builds the FieldMapping rows from the service's
' column data and the saved links. UpdatedGrid then rebuilds the mapping's FieldsList and
' RelationshipsList from those rows, stamps the change time, revalidates and raises
' MappingUpdated. ValidateData and ValidateTypes compare each column's database type with the
' linked form field's JSON type and rule, and mark rows as normal, warning or error. The parent
' Mapping object supplies form field lookup, relationship upkeep and removal of this control.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports DBIntegration.DBIntegrationSvc
Imports FormStructureData
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports Themes
Imports Themes.Functions

Public Class MapControl

    ''' <summary>
    ''' The mapping is edited in place and is also the DataContext. UpdatedGrid replaces its
    ''' FieldsList and RelationshipsList wholesale rather than editing them.
    ''' </summary>
    Public Property CurrentMapping As StructureMap.Mappings
    ''' <summary>
    ''' Holds one row per column of the selected table and feeds the grid. PopulateGrid rebuilds it,
    ''' UpdatedGrid turns it back into saved lists, and ValidateData checks it.
    ''' </summary>
    Public FieldMapList As New List(Of FieldMapping)
    ''' <summary>
    ''' This is set only by cboTable_SelectionChanged. PopulateGrid, and so UpdateScreen, read its
    ''' ResultDataset rows, so a table must have been chosen first.
    ''' </summary>
    Dim FieldsResults As ReturnResult_DataTable
    Dim parentObj As Mapping

    Dim securityData As New DBIntegrationSvc.SecurityClass

    ''' <summary>
    ''' Null saved lists are replaced with empty ones so that the LINQ queries in LoadFieldMap and
    ''' ValidateData always have a list to search. Controls start disabled until the mapping has a
    ''' non-blank MappingRef.
    ''' </summary>
    Sub New(ByRef currentMap As StructureMap.Mappings, ByRef myParent As Mapping)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        parentObj = myParent

        'Add event handles
        AddHandler btnAddRelationship.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnAddRelationship.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnDel.MouseEnter, AddressOf Themes.Functions.RedButton_MouseEnter
        AddHandler btnDel.MouseLeave, AddressOf Themes.Functions.RedButton_MouseLeave
        AddHandler btnClear.MouseEnter, AddressOf Themes.Functions.RedButton_MouseEnter
        AddHandler btnClear.MouseLeave, AddressOf Themes.Functions.RedButton_MouseLeave
        CurrentMapping = currentMap

        If CurrentMapping.FieldsList Is Nothing Then
            CurrentMapping.FieldsList = New List(Of StructureMap.Mappings.Fields)
        End If

        If CurrentMapping.RelationshipsList Is Nothing Then
            CurrentMapping.RelationshipsList = New List(Of StructureMap.Mappings.Relationships)
        End If

        ' The connection combo shows ConnectionReference and uses ConnectionID as its value. Table
        ' and column lists are fetched only after a connection is chosen.
        cboConnection.BeginInit()
        securityData = SecurityClass.GetSecurity
        Dim connData As ReturnResult_ConnectionList = Globals.IntegrationService.GetConnectionStrings(securityData)
        cboConnection.ItemsSource = connData.ResultConnectionList
        cboConnection.DisplayMemberPath = ("ConnectionReference")
        cboConnection.SelectedValuePath = ("ConnectionID")
        cboConnection.EndInit()

        cboTable.BeginInit()
        ' These placeholders go straight into Items. WPF will not accept an ItemsSource while
        ' Items holds entries, so the selection handlers clear or replace them first.
        cboTable.Items.Add("Please Select Connection...")
        cboTable.SelectedIndex = 0
        cboTable.EndInit()

        cboKeyResult.BeginInit()
        cboKeyResult.Items.Add("Please Select Table...")
        cboKeyResult.SelectedIndex = 0
        cboKeyResult.EndInit()

        Me.DataContext = CurrentMapping
        SetEnabled(Not String.IsNullOrWhiteSpace(CurrentMapping.MappingRef))
    End Sub

    'Event to allow updating on referesh to what is saved to the Mapping
    Public Event MappingUpdated()

    ''' <summary>
    ''' Both MouseDown and MouseUp arrive here, and only the result of isClicked decides whether the
    ''' deletion runs.
    ''' </summary>
    Private Sub btnDel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnDel.MouseDown, btnDel.MouseUp
        If isClicked(sender, e) Then

            'delete the form relationships

            parentObj.FrmRelationships.RemoveMap(CurrentMapping.MappingRef)

            ' Relationships are removed by this MappingRef before the parent drops this control,
            ' so the reference is still readable when RemoveMap runs.
            parentObj.RemoveMapping(Me)
            RaiseEvent MappingUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Table names for the chosen connection come from the service and are sorted by their text
    ''' before binding.
    ''' </summary>
    Private Sub cboConnection_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboConnection.SelectionChanged
        If cboConnection.SelectedItem IsNot Nothing Then
            Dim ConnData As ConnectionStrings = cboConnection.SelectedItem
            securityData = SecurityClass.GetSecurity

            Dim tableData As ReturnResult_StringList = Globals.IntegrationService.GetTables(ConnData.ConnectionID, securityData)
            If tableData IsNot Nothing Then
                tableData.ResultList =
                    (From x In tableData.ResultList Order By x.ToString).ToList
                cboTable.BeginInit()
                ' Items is cleared only on the first load, while the placeholder text still sits
                ' there; later loads just swap the ItemsSource.
                If cboTable.ItemsSource Is Nothing Then cboTable.Items.Clear()
                cboTable.ItemsSource = tableData.ResultList
                cboTable.EndInit()
            End If

        End If
    End Sub

    ''' <summary>
    ''' A new table reloads the columns with Reset so the key-result combo is refilled. UpdatedGrid
    ''' then rebuilds the saved lists from the new rows only, so links to columns the new table
    ''' lacks are dropped.
    ''' </summary>
    Private Sub cboTable_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboTable.SelectionChanged
        If cboTable.SelectedItem IsNot Nothing And cboConnection.SelectedItem IsNot Nothing Then
            Dim ConnData As ConnectionStrings = cboConnection.SelectedItem
            securityData = SecurityClass.GetSecurity

            FieldsResults = Globals.IntegrationService.GetTableFields(ConnData.ConnectionID, CStr(cboTable.SelectedValue), securityData)
            PopulateGrid(True)
            UpdatedGrid()
        End If
    End Sub

    ''' <summary>
    ''' Drags that carry no "FormItem" data are refused; all others keep their default effect.
    ''' </summary>
    Private Sub grdMapping_DragEnter(sender As Object, e As DragEventArgs) Handles grdMapping.DragEnter
        If e.Data.GetData("FormItem") Is Nothing Then
            e.Effects = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The drop lands on the row under the pointer, or else on the selected row (DragOver keeps
    ''' that on the last hovered row). Dropping always makes a plain field link, replacing any
    ''' relationship link that row had.
    ''' </summary>
    Private Sub grdMapping_Drop(sender As Object, e As DragEventArgs) Handles grdMapping.Drop
        If e.Data.GetData("FormItem") IsNot Nothing Then
            Dim TreeV As RadTreeViewItem = e.Data.GetData("FormItem")
            If TreeV.Tag IsNot Nothing AndAlso CType(TreeV.Tag, ItemTag).MyJson IsNot Nothing Then
                ' The hit test finds the visual element at the drop point, and the walk up to its
                ' GridViewRow gives the data row, or Nothing over headers and empty space.
                Dim hitResult As HitTestResult = VisualTreeHelper.HitTest(grdMapping, e.GetPosition(grdMapping))
                Dim targetRow As GridViewRow = hitResult.VisualHit.GetVisualParent(Of GridViewRow)()

                Dim item As FieldMapping
                If targetRow Is Nothing Then
                    If grdMapping.SelectedItem Is Nothing Then
                        Exit Sub
                    Else
                        item = grdMapping.SelectedItem
                    End If
                Else
                    item = targetRow.Item
                End If

                If item IsNot Nothing Then
                    item.formFieldID = TreeV.Tag.MyTagID
                    item.formFieldMap = TreeV.Tag.MyTag
                    item.isRelationship = False
                End If

                UpdatedGrid()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Selecting the hovered row gives visual feedback and supplies the fallback target used by
    ''' grdMapping_Drop.
    ''' </summary>
    Private Sub grdMapping_DragOver(sender As Object, e As DragEventArgs) Handles grdMapping.DragOver
        If e.Data.GetData("FormItem") IsNot Nothing Then
            Dim hitResult As HitTestResult = VisualTreeHelper.HitTest(grdMapping, e.GetPosition(grdMapping))
            Dim targetRow As GridViewRow = hitResult.VisualHit.GetVisualParent(Of GridViewRow)()
            If targetRow IsNot Nothing Then
                grdMapping.SelectedItem = targetRow.Item
            End If
        End If
    End Sub

    ''' <summary>
    ''' A saved field link wins. If none is found, or its ID is blank, the first relationship on
    ''' that column gives its MappingRef; the result is Nothing if neither exists. For example, a
    ''' column "CustID" saved only as a relationship to "Orders" returns "Orders".
    ''' </summary>
    Private Function LoadFieldMap(columnName As String) As String
        Dim formFieldID As String = (From myList In CurrentMapping.FieldsList Where myList.DBFieldName = columnName Select fieldID = myList.FormFieldID).FirstOrDefault
        If String.IsNullOrWhiteSpace(formFieldID) Then
            'no field found so search
            formFieldID = (From myList In CurrentMapping.RelationshipsList Where myList.DBFieldName = columnName Select myList.MappingRef).FirstOrDefault
        End If
        Return formFieldID
    End Function

    ''' <summary>
    ''' Setting ItemsSource to Nothing first forces the grid to re-read the rows, since FieldMapping
    ''' raises no change notifications. Rows with a blank formFieldID are left out, so clearing a
    ''' row removes its link.
    ''' </summary>
    Private Sub UpdatedGrid()
        grdMapping.ItemsSource = Nothing
        grdMapping.ItemsSource = FieldMapList
        CurrentMapping.FieldsList = New List(Of StructureMap.Mappings.Fields)

        CurrentMapping.RelationshipsList = New List(Of StructureMap.Mappings.Relationships)
        'Rerun through FieldsMapList and update the datastruture
        Dim FilteredList As List(Of FieldMapping) = (From myList In FieldMapList Where Not String.IsNullOrWhiteSpace(myList.formFieldID)).ToList
        For Each itm As FieldMapping In FilteredList
            ' A row with isRelationship True, dbFieldName "CustID" and formFieldID "Orders"
            ' becomes a Relationships entry with DBFieldName "CustID" and MappingRef "Orders".
            ' Every other linked row becomes a Fields entry.
            If itm.isRelationship Then
                Dim currRelationship As New StructureMap.Mappings.Relationships
                currRelationship.DBFieldName = itm.dbFieldName
                currRelationship.MappingRef = itm.formFieldID
                CurrentMapping.RelationshipsList.Add(currRelationship)
            Else
                Dim currField As New StructureMap.Mappings.Fields
                currField.DBFieldName = itm.dbFieldName
                currField.FormFieldID = itm.formFieldID
                CurrentMapping.FieldsList.Add(currField)
            End If
        Next

        CurrentMapping.LastChangedDate = Now
        ' Validation runs after the lists are rebuilt because ValidateData tests their counts. It
        ' runs without toasts, so it only updates row statuses and the reference border.
        ValidateData(False)

        RaiseEvent MappingUpdated()
    End Sub

    ''' <summary>
    ''' Each row gets its saved link from LoadFieldMap and its display text from the parent's form
    ''' tree. With Reset set, the key-result combo is also refilled with the column names.
    ''' </summary>
    Private Sub PopulateGrid(Reset As Boolean)
        If Reset Then
            cboKeyResult.BeginInit()
            cboKeyResult.Items.Clear()
            cboKeyResult.Items.Add("Please Select...")
            cboKeyResult.SelectedIndex = 0
        End If

        FieldMapList = New List(Of FieldMapping)
        For Each dr As DataRow In FieldsResults.ResultDataset.Rows
            ' The type text is built as DATA_TYPE, a space, then the maximum length in
            ' parentheses, such as "varchar (50)". ValidateTypes' StartsWith tests and
            ' GetDBFieldLength depend on this shape.
            Dim currField As New FieldMapping(CStr(dr.Item("COLUMN_NAME")), CStr(dr.Item("DATA_TYPE") & " (" & dr.Item("CHARACTER_MAXIMUM_LENGTH") & ")"))
            currField.formFieldID = LoadFieldMap(currField.dbFieldName)
            If currField.formFieldID IsNot Nothing Then
                Dim FormField As RadTreeViewItem = parentObj.GetFormField(currField.formFieldID)
                If FormField IsNot Nothing Then
                    currField.formFieldMap = FormField.Tag.MyTag
                    ' An ID that resolves to a missing-field tag but matches a relationship's
                    ' MappingRef names a mapping, not a form field. Its display text is blanked so
                    ' the step below labels it as a key result.
                    If FormField.Tag.MyType = TagItemType.missingField Then
                        'field is a relationship so search for it there
                        Dim relationship As StructureMap.Mappings.Relationships = CurrentMapping.RelationshipsList.Where(Function(myList) myList.MappingRef = currField.formFieldID).FirstOrDefault
                        If relationship IsNot Nothing Then
                            'exists as a relationship, need to fix the display name
                            currField.formFieldMap = ""
                        End If

                    End If
                End If
            End If
            ' Any linked row still without display text is treated as a relationship. For example,
            ' formFieldID "Orders" shows "Orders.Key Result" and gets isRelationship True.
            If String.IsNullOrWhiteSpace(currField.formFieldMap) AndAlso currField.formFieldID IsNot Nothing Then
                currField.formFieldMap = currField.formFieldID & ".Key Result"
                currField.isRelationship = True
            End If
            FieldMapList.Add(currField)
            If Reset Then
                cboKeyResult.Items.Add(currField.dbFieldName)
            End If

        Next

        grdMapping.ItemsSource = FieldMapList
        If Reset Then
            cboKeyResult.EndInit()
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the saved links against the same columns without refetching them or touching the
    ''' key-result combo.
    ''' </summary>
    Public Sub UpdateScreen()
        PopulateGrid(False)
        UpdatedGrid()
    End Sub

    ''' <summary>
    ''' Blanking formFieldID makes UpdatedGrid drop the row from both saved lists. The parent's
    ''' dependency list is then refreshed to match.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As MouseButtonEventArgs) Handles btnClear.MouseUp, btnClear.MouseDown
        If isClicked(sender, e) Then
            'find selected record
            Dim selection As FieldMapping = grdMapping.SelectedItem
            If selection IsNot Nothing Then
                selection.formFieldID = ""
                selection.formFieldMap = ""
                selection.isRelationship = False
                selection.rowStatus = Globals.rowStatus.isNormal
                selection.statusNotes = ""

                UpdatedGrid()
                parentObj.FrmRelationships.updateDependenciesList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The reference text box and the buttons are left out, so a reference can still be typed to
    ''' unlock the rest.
    ''' </summary>
    Private Sub SetEnabled(enabled As Boolean)
        cboConnection.IsEnabled = enabled
        cboTable.IsEnabled = enabled
        cboSaveOrder.IsEnabled = enabled
        cboKeyResult.IsEnabled = enabled
        grdMapping.IsEnabled = enabled
    End Sub

    ''' <summary>
    ''' The enable check reads CurrentMapping.MappingRef, while ValidateData reads the text box
    ''' itself.
    ''' </summary>
    Private Sub txtStructureReference_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtStructureReference.TextChanged
        SetEnabled(Not String.IsNullOrWhiteSpace(CurrentMapping.MappingRef))
        ValidateData(False)
    End Sub

    Private Sub btnAddRelationship_Click(sender As Object, e As MouseButtonEventArgs) Handles btnAddRelationship.MouseUp, btnAddRelationship.MouseDown
        If isClicked(sender, e) Then
            'Adding a new relationship
            If parentObj.FrmRelationships IsNot Nothing Then
                ' The new relationship is started from this mapping's reference, and nothing
                ' happens when the parent has no relationships object.
                parentObj.FrmRelationships.AddMapping(CurrentMapping.MappingRef)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The result starts True and each failed check sets it False without stopping, so every
    ''' problem is flagged and, with popupToasts, toasted. There are three checks: a blank
    ''' reference, field rows whose types clash, and a mapping with neither fields nor
    ''' relationships.
    ''' </summary>
    Public Function ValidateData(popupToasts As Boolean) As Boolean
        'checks the mapping data to make sure fields are correctly linked
        'validates for field only
        'check if there is at least one relationship
        ValidateData = True
        txtStructureReference.BorderBrush = Brushes.White
        If String.IsNullOrWhiteSpace(txtStructureReference.Text) Then
            txtStructureReference.BorderBrush = Brushes.Red
            If popupToasts Then
                ToastMessage.ShowErrorToast("Validation Error", "Please give each mapping a unique Reference.")
            End If
            ValidateData = False
        End If
        ' Type checks run only when saved field links exist. They cover grid rows that are linked
        ' and not relationships.
        Dim isFields As Boolean = True
        If CurrentMapping.FieldsList Is Nothing Or CurrentMapping.FieldsList.Count = 0 Then
            isFields = False
        End If
        If isFields = True Then
            Dim FilteredList As List(Of FieldMapping) = (From myList In FieldMapList Where Not String.IsNullOrWhiteSpace(myList.formFieldID) And myList.isRelationship = False).ToList

            For Each fld As FieldMapping In FilteredList
                If Not String.IsNullOrEmpty(fld.formFieldID) Then
                    ' Rows whose form field the parent cannot find are skipped and keep their
                    ' previous status.
                    Dim frmField As RadTreeViewItem = parentObj.GetFormField(fld.formFieldID)
                    If frmField IsNot Nothing Then
                        Dim FldJson As JProperty = frmField.Tag.MyJson
                        ValidateTypes(fld.dbFieldType, FldJson, fld)
                        If fld.rowStatus = Globals.rowStatus.isError Then
                            'add an error flag and error message
                            If popupToasts Then
                                ToastMessage.ShowErrorToast("Validation Error", "Field " & fld.dbFieldName & ", is mapped to an invalid form type")
                            End If
                            ValidateData = False
                        End If
                    End If
                End If
            Next


        End If

        Dim isRelationship As Boolean = True
        If CurrentMapping.RelationshipsList Is Nothing Or CurrentMapping.RelationshipsList.Count = 0 Then
            isRelationship = False
        End If
        If isRelationship = True Then
            Dim FilteredList As List(Of FieldMapping) = (From myList In FieldMapList Where Not String.IsNullOrWhiteSpace(myList.formFieldID) And myList.isRelationship = True).ToList

            For Each fld As FieldMapping In FilteredList
            Next
        End If

        ' The mapping fails only when both saved lists are empty.
        If Not isFields And Not isRelationship Then
            If popupToasts Then
                ToastMessage.ShowErrorToast("Validation Error", "Map " & CurrentMapping.MappingRef & " has no Fields Mapped and has no Relationships.")
            End If
            ValidateData = False
        End If


    End Function

    ''' <summary>
    ''' The first branch whose test matches the database type text wins, and unmatched types stay
    ''' normal. Because "int" is tested with Contains, any type text containing it takes the numeric
    ''' branch.
    ''' </summary>
    Private Sub ValidateTypes(dbType As String, fieldJSON As JProperty, ByRef fieldMap As FieldMapping)
        'Checks the differnt types of mapping structure for errors and warnings
        'Warnings - Fields are likely to cause a save error but mey be ok Errors - mapped field types will cause the save to fail
        fieldMap.rowStatus = Globals.rowStatus.isNormal
        fieldMap.statusNotes = ""
        ' The "Missing Field" display text is an error on its own and skips all type checks.
        If fieldMap.formFieldMap = "Missing Field" Then
            fieldMap.rowStatus = Globals.rowStatus.isError
            fieldMap.statusNotes = "Field is missing from the form structure"
            Exit Sub
        End If
        ' The rule number means decimal places for numeric columns and a maximum length for
        ' varchar and char columns. It is 0 when the rule is missing or not numeric.
        Dim jType As JValue = fieldJSON.Value("type")
        Dim jDecimals As Integer = GetFormFieldRule(fieldJSON)

        If dbType.Contains("int") Or dbType.Equals("long") Then
            fieldMap.rowStatus = ValidateNumeric(CStr(jType.Value))
            If fieldMap.rowStatus = Globals.rowStatus.isWarning Then
                fieldMap.statusNotes = "Non numeric field selected, cannot guarantee value will save."
            End If
            If fieldMap.rowStatus = Globals.rowStatus.isError Then
                fieldMap.statusNotes = "Invalid field type for mapping against a numeric type."
            End If
            ' For example, an int column linked to a "numeric" form field with rule 2 passes
            ' ValidateNumeric with no notes, then becomes a warning because decimals are allowed.
            If String.IsNullOrWhiteSpace(fieldMap.statusNotes) And jDecimals > 0 Then
                fieldMap.rowStatus = Globals.rowStatus.isWarning
                fieldMap.statusNotes = "Field allows decimal places for a non decimal database type."
            End If
        ElseIf dbType.StartsWith("single (") Or dbType.StartsWith("double (") Or dbType.StartsWith("float (") Or dbType.StartsWith("decimal (") Or dbType.StartsWith("numeric (") Or dbType.StartsWith("real (") Then
            fieldMap.rowStatus = ValidateNumeric(CStr(jType.Value))
            If fieldMap.rowStatus = Globals.rowStatus.isWarning Then
                fieldMap.statusNotes = "Non numeric field selected, cannot guarantee value will save."
            End If
            If fieldMap.rowStatus = Globals.rowStatus.isError Then
                fieldMap.statusNotes = "Invalid field type for mapping against a numeric type."
            End If
        ElseIf dbType.StartsWith("currency (") Or dbType.StartsWith("money (") Then
            fieldMap.rowStatus = ValidateNumeric(CStr(jType.Value))
            If fieldMap.rowStatus = Globals.rowStatus.isWarning Then
                fieldMap.statusNotes = "Non numeric field selected, cannot guarantee value will save."
            End If
            If fieldMap.rowStatus = Globals.rowStatus.isError Then
                fieldMap.statusNotes = "Invalid field type for mapping against a numeric type."
            End If
            ' A money column linked to a numeric field with rule 4 becomes a warning, while rule 2
            ' stays normal.
            If String.IsNullOrWhiteSpace(fieldMap.statusNotes) And jDecimals > 2 Then
                fieldMap.rowStatus = Globals.rowStatus.isWarning
                fieldMap.statusNotes = "Field allows more than 2 decimals"
            End If
        ElseIf dbType.Contains("varchar") Then
            ' For example, "varchar (50)" gives 50. A form rule of 0 warns of an unrestricted
            ' length, and a rule of 80 warns that it exceeds 50.
            Dim jLength As Integer = GetDBFieldLength(dbType)
            If jDecimals = 0 Then
                fieldMap.rowStatus = Globals.rowStatus.isWarning
                fieldMap.statusNotes = "Unrestricted Field Length on Form."
            ElseIf jDecimals > jLength Then
                fieldMap.rowStatus = Globals.rowStatus.isWarning
                fieldMap.statusNotes = "Field Length on Form greater than allowed in database."
            End If
        ElseIf dbType.Contains("datetime") Then
            Dim foundType As Boolean = False
            Dim jTypeText As String = CStr(jType.Value)
            If jTypeText = "datetime" Then
                foundType = True
            End If
            If jTypeText = "date" Then
                foundType = True
            End If
            If jTypeText = "time" Then
                foundType = True
            End If
            If Not foundType Then
                If jTypeText = "currency" Then
                    foundType = True
                End If
                If jTypeText = "numeric" Then
                    foundType = True
                End If
                If jTypeText = "summarynumeric" Then
                    foundType = True
                End If
                If foundType Then
                    fieldMap.rowStatus = Globals.rowStatus.isError
                    fieldMap.statusNotes = "Numeric fields cannot be saved as date / time"
                Else
                    fieldMap.rowStatus = Globals.rowStatus.isWarning
                    fieldMap.statusNotes = "Not a date or time data type."
                End If
            End If
        ElseIf dbType.StartsWith("bit (") Then
            ' A checkGroup passes, a numeric field is a warning, and any other form type is an
            ' error.
            If jType = "numeric" Then
                fieldMap.rowStatus = Globals.rowStatus.isWarning
                fieldMap.statusNotes = "Field might not conform to bit type."
            ElseIf Not jType = "checkGroup" Then
                fieldMap.rowStatus = Globals.rowStatus.isError
                fieldMap.statusNotes = "Invalid field type for mapping against a bit type."
            End If
        ElseIf dbType.StartsWith("char (") Then
            ' The form rule must be exactly 1. A rule of 0, meaning unrestricted, or 5 both warn.
            If Not jDecimals = 1 Then
                fieldMap.rowStatus = Globals.rowStatus.isWarning
                fieldMap.statusNotes = "Field is not limited to a single character."
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any form type containing "date" or "time" is an error, and this is tested before the three
    ''' numeric names. Those names pass, and anything else is a warning; for example "text" warns
    ''' and "datetime" errors.
    ''' </summary>
    Private Function ValidateNumeric(fieldType As String) As Globals.rowStatus
        Dim foundType As Boolean = False
        If fieldType.Equals("currency") Then
            foundType = True
        End If
        If fieldType.Equals("numeric") Then
            foundType = True
        End If
        If fieldType.Equals("summarynumeric") Then
            foundType = True
        End If

        If fieldType.Contains("date") Or fieldType.Contains("time") Then
            Return Globals.rowStatus.isError
        Else
            If Not foundType Then
                Return Globals.rowStatus.isWarning
            Else
                Return Globals.rowStatus.isNormal
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads the field's "rule" value as an integer, giving 0 when it is absent or not numeric.
    ''' </summary>
    Private Function GetFormFieldRule(jsonData As JProperty) As Integer
        'this will return the rule or field length of the Field 
        Dim myRule As JValue = jsonData.Value("rule")
        If myRule IsNot Nothing AndAlso IsNumeric(myRule.Value) Then
            Return CInt(myRule.Value)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Takes the text after the last "(" and strips ")". "varchar (50)" gives "50", then 50. Text
    ''' with no "(" or no numeric length gives 0.
    ''' </summary>
    Private Function GetDBFieldLength(fieldType As String) As Integer
        'this will return the charecter length of a varchar datatype
        If Not String.IsNullOrWhiteSpace(fieldType) Then
            Dim myItems As String() = fieldType.Split(CChar("("))
            Dim myLen As String = myItems(myItems.Count - 1).Replace(")", "")
            If IsNumeric(myLen) Then
                Return CInt(myLen)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Every key press in the reference box is swallowed while any dependency names this MappingRef
    ''' as dependent or dependency. This keeps those links pointing at an existing reference.
    ''' </summary>
    Private Sub txtStructureReference_KeyDown(sender As Object, e As KeyEventArgs) Handles txtStructureReference.PreviewKeyDown
        'being changed, so check for a depenency
        Dim dpItem As StructureMap.Dependencies =
            (From myList In parentObj.FrmRelationships.currentStructureMap.DependenciesList
             Where myList.DependentMappingRef = CurrentMapping.MappingRef Or myList.DependencyMappingRef = CurrentMapping.MappingRef).FirstOrDefault

        If dpItem IsNot Nothing Then
            ToastMessage.ShowErrorToast("Relationship Link Error", "Please remove the relationship before changing the reference.")
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' One grid row per table column. rowStatus holds Globals.rowStatus values as an integer, and
    ''' the class raises no change notifications, which is why UpdatedGrid resets the grid's source.
    ''' </summary>
    Public Class FieldMapping
        Public Property dbFieldName As String
        Public Property dbFieldType As String
        Public Property formFieldMap As String
        Public Property formFieldID As String
        Public Property isRelationship As Boolean
        Public Property rowStatus As Integer
        Public Property statusNotes As String

        ''' <summary>
        ''' Only the column name and type text are set; the link, flag, status and notes keep their
        ''' defaults until PopulateGrid or validation fills them.
        ''' </summary>
        Sub New(columnName As String, columnType As String)
            dbFieldName = columnName
            dbFieldType = columnType
        End Sub
    End Class

End Class
