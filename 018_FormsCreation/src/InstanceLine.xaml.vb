' Copies one existing instance into a new one that is ready to be inserted, acting as the
' code-behind of a row control that shows the instance's number and name. The constructor fills
' the row's text boxes. ProcessInstance then copies the source's metadata into NewInstance and
' gives it an empty FormDetails collection, which ProcessFormList and ProcessFormListWithData fill
' afterwards, so ProcessInstance has to run first. ProcessFormListWithData stores the form
' structures it receives in a shared field. GatherCopyItems reads that field to find, recursively
' through subforms, which field names to copy out of the filled JSON data.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json.Linq

Public Class InstanceLine
    ''' <summary>
    ''' Source instance passed to ProcessInstance; its InstanceDetails are replaced there with
    ''' values taken from the InstanceDetails field.
    ''' </summary>
    Public CurrInstance As FormManagerClass
    Public InstanceDetails As InstanceDetails
    ''' <summary>
    ''' The copy being built for insertion; it is created with the control and filled by
    ''' ProcessInstance and the form list methods.
    ''' </summary>
    Public NewInstance As New FormManagerClass
    ''' <summary>
    ''' Filled forms read by ProcessFormList; the caller must assign it before that call.
    ''' </summary>
    Public MyForms As ObservableCollection(Of FilledFormData)
    ''' <summary>
    ''' Form structures from the last ProcessFormListWithData call, searched by GatherCopyItems.
    ''' </summary>
    Private _formStructureDetails As New ObservableCollection(Of FormStructureDetails)

    Public Sub New(instanceDetails As InstanceDetails, item As Integer)
        InitializeComponent()
        TxtItem.Text = item
        Me.InstanceDetails = instanceDetails
        TxtInstanceName.Text = instanceDetails.Instance.Name
        TxbInstanceName.Text = instanceDetails.Instance.Name
    End Sub

    Public Sub ProcessInstance(instance As FormManagerClass)
        CurrInstance = instance
        NewInstance.Building = New MDProperty
        NewInstance.person = New MDPerson
        NewInstance.Company = New MDCompany
        NewInstance.Item = New ObservableCollection(Of MDItem)
        NewInstance.CompanyId = Globals.CompanyId
        NewInstance.UserID = Globals.UserId
        NewInstance.ACTIVE = True
        ' The name starts empty and is set from the text box at the end of this method.
        NewInstance.InstanceDetails = New Instance With {.Active = True, .Name = "", .Status = Globals.DefaultInstanceStatusID}
        NewInstance.MetaDataType = CurrInstance.MetaDataType
        ' Replaces the item number set by the constructor with the source instance's name, read
        ' before that name is overwritten below.
        TxtItem.Text = CurrInstance.InstanceDetails.Name
        ' Only the metadata part that matches the type is copied; the other parts stay as the
        ' empty objects created above.
        Select Case NewInstance.MetaDataType
            Case MetaDataTypes.PERSON
                NewInstance.person.Email = CurrInstance.person.Email
                NewInstance.person.Active = CurrInstance.person.Active
                NewInstance.person.EmployeeNo = CurrInstance.person.EmployeeNo
                NewInstance.person.FirstName = CurrInstance.person.FirstName
                NewInstance.person.LastName = CurrInstance.person.LastName
                NewInstance.person.Telephone = CurrInstance.person.Telephone
            Case MetaDataTypes.BUILDING
                NewInstance.Building.Email = CurrInstance.Building.Email
                NewInstance.Building.Active = CurrInstance.Building.Active
                NewInstance.Building.AddressLine1 = CurrInstance.Building.AddressLine1
                NewInstance.Building.AddressLine2 = CurrInstance.Building.AddressLine2
                NewInstance.Building.AddressLine3 = CurrInstance.Building.AddressLine3
                NewInstance.Building.City = CurrInstance.Building.City
                NewInstance.Building.Name = CurrInstance.Building.Name
                NewInstance.Building.Postcode = CurrInstance.Building.Postcode
                NewInstance.Building.Telephone = CurrInstance.Building.Telephone
                NewInstance.Building.UPRN = CurrInstance.Building.UPRN
            Case MetaDataTypes.COMPANY
                NewInstance.Company.City = CurrInstance.Company.City
                NewInstance.Company.Active = CurrInstance.Company.Active
                NewInstance.Company.AddressLine1 = CurrInstance.Company.AddressLine1
                NewInstance.Company.AddressLine2 = CurrInstance.Company.AddressLine2
                NewInstance.Company.AddressLine3 = CurrInstance.Company.AddressLine3
                NewInstance.Company.Email = CurrInstance.Company.Email
                NewInstance.Company.Name = CurrInstance.Company.Name
                NewInstance.Company.Postcode = CurrInstance.Company.Postcode
                NewInstance.Company.RegNo = CurrInstance.Company.RegNo
                NewInstance.Company.Telephone = CurrInstance.Company.Telephone
                NewInstance.Company.City = CurrInstance.Company.City
            Case MetaDataTypes.ITEM
                For Each thisItem In CurrInstance.Item
                    Dim New_Item As New MDItem With {
                            .Value = thisItem.Value,
                            .Active = thisItem.Active,
                            .Description = thisItem.Description,
                            .TemplateId = thisItem.TemplateId,
                            .Type = thisItem.Type
                        }
                    ' List box items get their own Values collection so the copy shares no list
                    ' with the source, and the Value is assigned again after the options are
                    ' filled.
                    If New_Item.Type = MetaDataDataType.LISTBOX Then
                        New_Item.Values = New ObservableCollection(Of String)
                        For i As Integer = 0 To thisItem.Values.Count - 1
                            New_Item.Values.Add(thisItem.Values(i))
                        Next
                        New_Item.Value = thisItem.Value
                    End If
                    NewInstance.Item.Add(New_Item)
                Next
        End Select
        ' Resets the source's details from the InstanceDetails the row was built with, so any
        ' earlier changes to CurrInstance.InstanceDetails are discarded.
        CurrInstance.InstanceDetails = New Instance With {.Active = True, .InstanceID = InstanceDetails.Instance.InstanceID, .Name = InstanceDetails.Instance.Name, .Status = InstanceDetails.Instance.Status}
        ' The name comes from the text box, so whatever the row's name box holds becomes the new
        ' instance's name.
        NewInstance.InstanceDetails.Name = TxtInstanceName.Text
        NewInstance.Method = FormMethodForm.INSERT
        NewInstance.FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
        NewInstance.Status = Globals.DefaultInstanceStatusID
    End Sub

    'Standard forms do not have questions which means all items are to be copied.
    Public Sub ProcessFormList()
        ' Each form is added without FilledFormData; only its structure id, name and status are
        ' carried over.
        For Each FormItem In MyForms
            Dim newFormClass As FormsManagerServiceConnector.FormsManagerSvc.FormClass = New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
                    .ACTIVE = True,
                    .FormID = FormItem.FormStrucId,
                    .FilledFormName = FormItem.FilledFormName,
                    .Status = FormItem.Status
                }
            NewInstance.FormDetails.Add(newFormClass)
        Next
    End Sub

    Public Sub ProcessFormListWithData(formData As FormsReturn, filledFormData As FilledFormData, allData As Boolean)

        Dim newFormClass As FormsManagerServiceConnector.FormsManagerSvc.FormClass = New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
                    .ACTIVE = True,
                    .FormID = filledFormData.FormStrucId,
                    .FilledFormName = filledFormData.FilledFormName,
                    .Status = filledFormData.Status
                }
        ' Stored for GatherCopyItems, which looks up the top-level and subform structures in this
        ' list.
        _formStructureDetails = formData.FormStructure.FormStructure
        If allData Then
            ' Copies the first filled form's data as one unchanged string.
            newFormClass.FilledFormData = formData.FilledForm.FormData(0).FormFilledData
        Else
            ' With no filled data nothing is parsed, and the form is added without FilledFormData.
            If Not String.IsNullOrEmpty(formData.FilledForm.FormData.First.FormFilledData) Then
                ' The first structure is treated as the top-level form; names of nested fields
                ' come back bracketed, e.g. address[city].
                Dim copyItems As List(Of String) = GatherCopyItems(_formStructureDetails.First.FormStrucId, "")
                Dim jsonWithData As JObject = JObject.Parse(formData.FilledForm.FormData.First.FormFilledData)

                ' Create a new JSON object holding only the items to be copied from the filled data
                Dim copyData = New JObject()
                For Each item As String In copyItems
                    ' Keys are looked up as top-level properties, so a nested key such as
                    ' address[city] is found only if the filled JSON stores it under that flat
                    ' name; keys absent from the data are skipped.
                    If jsonWithData(item) IsNot Nothing Then
                        If TypeOf (jsonWithData(item)) Is JValue Then
                            ' The parent property's name equals the key, so simple values keep
                            ' both their name and their value.
                            copyData.Add(New JProperty(CType(CType(jsonWithData(item), JValue).Parent, JProperty).Name, CType(jsonWithData(item), JValue).Value))
                        Else
                            If TypeOf (jsonWithData(item)) Is JObject Then
                                copyData.Add(New JProperty(CType(jsonWithData(item).Parent, JProperty).Name, CType(jsonWithData(item), JObject)))
                            Else
                                ' Array elements are copied as strings: [1, 2] becomes ["1", "2"].
                                If TypeOf (jsonWithData(item)) Is JToken AndAlso CType(jsonWithData(item), JToken).Type = JTokenType.Array Then
                                    Dim subArray As New JArray
                                    For Each arrayItem In jsonWithData(item)
                                        subArray.Add(CType(arrayItem.ToString, JToken))
                                    Next
                                    copyData.Add(New JProperty(item, subArray))
                                End If
                            End If
                        End If
                    End If
                Next
                ' Only the bulk-copy fields survive; every other answer in the source data is
                ' dropped.
                newFormClass.FilledFormData = copyData.ToString
            End If
        End If

        NewInstance.FormDetails.Add(newFormClass)
    End Sub

    ''' <summary>
    ''' Returns the names of fields marked bulkCopy in the structure with this id, descending into
    ''' subforms; prefix is the bracketed path of the enclosing subforms and is empty at the top
    ''' level.
    ''' </summary>
    Private Function GatherCopyItems(formId As Integer, prefix As String) As List(Of String)
        Dim cpItems As List(Of String) = New List(Of String)

        ' Find the relevant item in the formStructureDetails collection based on the formId
        Dim formStructureDetail As FormStructureDetails = _formStructureDetails.Where(Function(b) b.FormStrucId.Equals(formId)).Select(Function(b) b).SingleOrDefault
        If formStructureDetail IsNot Nothing Then
            Dim formStructure As JObject = JObject.Parse(formStructureDetail.FormStructure)
            ' Loop through the form fields in the form structure
            For Each formField In formStructure("form_fields").Children()
                Dim newFormField As JProperty = CType(formField, JProperty)
                ' If the form field is a subform, recursively call this function with the subform ID
                Dim subFormType As String = CType(newFormField.First("type"), String)
                If subFormType.Equals("subform") Then
                    ' For a subform, default_value holds the id of the nested structure to search.
                    Dim subfromId As Integer = CType(newFormField.First("default_value"), Integer)
                    Dim nextPrefix As String
                    If String.IsNullOrEmpty(prefix) Then
                        nextPrefix = newFormField.Name
                    Else
                        ' Example: prefix address and field geo give address[geo], and a field lat
                        ' inside that subform becomes address[geo][lat].
                        nextPrefix = prefix & "[" & newFormField.Name & "]"
                    End If
                    cpItems.AddRange(GatherCopyItems(subfromId, nextPrefix))
                Else
                    ' If the form field has a bulkCopy setting, add its name to the list of items to copy
                    If newFormField.First("bulkCopy") IsNot Nothing Then
                        ' Reached whenever the field has a bulkCopy entry, whatever its value; the
                        ' name is prefixed the same way as subform paths.
                        If String.IsNullOrEmpty(prefix) Then
                            cpItems.Add(newFormField.Name)
                        Else
                            cpItems.Add(prefix & "[" & newFormField.Name & "]")
                        End If
                    End If
                End If

            Next
        End If
        Return cpItems

    End Function

End Class
