''' <summary>
''' A table of the form field types by their JSON "type" name. Each ItemTypes row holds that name, a
''' relative icon URI, the tree item kind and whether a field of that type can be mapped.
''' FormItemTypes builds the list once and shares it as ItemTypeList. FindItemTypeByName looks an
''' entry up by name and falls back to the "other" entry. Several names share one kind: image,
''' editableImage, docusign, sketch, advancedDrawing and additionalPhoto all give TagItemType.Image,
''' and multiSelectGroup gives Input. So the kind alone does not tell the JSON name back.
''' </summary>
Public Class ItemTypes
    Public TypeName As String
    Public TypeIcon As Uri
    Public TypeTag As TagItemType
    Public CanMap As Boolean
    Public Sub New(ByVal name As String, ByVal iconLocation As String, ByVal tag As TagItemType, ByVal mapAllowed As Boolean)
        TypeName = name
        ' The icon paths are app-relative, such as "/Images/Creator/Basic/Label.png". Passing an
        ' absolute URI string with UriKind.Relative would throw a UriFormatException here.
        TypeIcon = New Uri(iconLocation, UriKind.Relative)
        TypeTag = tag
        CanMap = mapAllowed
    End Sub
End Class

''' <summary>
''' The form field types by their JSON "type" name: tree icon, item kind and whether a field of
''' that type can be mapped.
''' </summary>
Public Module FormItemTypes
    ''' <summary>
    ''' The list is built once, when the module is first used. ReadOnly fixes only the reference, so
    ''' entries can still be added to or removed from the shared list.
    ''' </summary>
    Public ReadOnly ItemTypeList As List(Of ItemTypes) = CreateItemTypeList()

    Private Function CreateItemTypeList() As List(Of ItemTypes)
        Dim ItemTypeList As New List(Of ItemTypes)
        ' The names are compared exactly, so casing matters. Both the lower-case "summarynumeric"
        ' and the camel-case "selectGroup" must match the JSON as written. No name appears twice,
        ' so the lookup's first-match rule never has to choose between entries.
        ItemTypeList.Add(New ItemTypes("formLabel", "/Images/Creator/Basic/Label.png", TagItemType.Formlabel, True))
        ItemTypeList.Add(New ItemTypes("input", "/Images/Creator/Basic/TextInput.png", TagItemType.Input, True))
        ItemTypeList.Add(New ItemTypes("multiSelectGroup", "/Images/Creator/Selection/CheckMark.png", TagItemType.Input, False))
        ItemTypeList.Add(New ItemTypes("textarea", "/Images/Creator/Basic/Memo.png", TagItemType.TextArea, True))
        ItemTypeList.Add(New ItemTypes("summarynumeric", "/Images/Creator/Summary/NumberSummary.png", TagItemType.SummaryNumeric, True))
        ItemTypeList.Add(New ItemTypes("summarytext", "/Images/Creator/Summary/TextSummary.png", TagItemType.SummaryText, True))
        ItemTypeList.Add(New ItemTypes("address", "/Images/Creator/Address/Address.png", TagItemType.Address, False))
        ItemTypeList.Add(New ItemTypes("document", "/Images/Creator/Media/doc.png", TagItemType.Document, False))
        ItemTypeList.Add(New ItemTypes("selectGroup", "/Images/Creator/Selection/Selection.png", TagItemType.SelectGroup, True))
        ItemTypeList.Add(New ItemTypes("checkGroup", "/Images/Creator/Selection/Check.png", TagItemType.CheckGroup, True))
        ItemTypeList.Add(New ItemTypes("radioGroup", "/Images/Creator/Selection/Radio.png", TagItemType.RadioGroup, False))
        ItemTypeList.Add(New ItemTypes("dateGroup", "/Images/Creator/Date/Date.png", TagItemType.DateGroup, True))
        ItemTypeList.Add(New ItemTypes("datetime", "/Images/Creator/Date/DateTime.png", TagItemType.DateTime, True))
        ItemTypeList.Add(New ItemTypes("time", "/Images/Creator/Date/Clock.png", TagItemType.Time, True))
        ItemTypeList.Add(New ItemTypes("password", "/Images/Creator/Advanced/Password.png", TagItemType.Password, True))
        ItemTypeList.Add(New ItemTypes("image", "/Images/Creator/Media/Photo.png", TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("editableImage", "/Images/Creator/Media/Photo.png", TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("docusign", "/Images/Creator/Media/Sign.png", TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("sketch", "/Images/Creator/Media/Advanced.png", TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("video", "/Images/Creator/Media/Video.png", TagItemType.Video, False))
        ItemTypeList.Add(New ItemTypes("audio", "/Images/Creator/Media/Audio.png", TagItemType.Audio, False))
        ItemTypeList.Add(New ItemTypes("grid", "/Images/Creator/Address/Address.png", TagItemType.Grid, False))
        ItemTypeList.Add(New ItemTypes("calculator", "/Images/Creator/Advanced/Calculator.png", TagItemType.Calculator, False))
        ItemTypeList.Add(New ItemTypes("numeric", "/Images/Creator/Basic/Number.png", TagItemType.Numeric, True))
        ItemTypeList.Add(New ItemTypes("displaytext", "/Images/Creator/Basic/DisplayText.png", TagItemType.LargeDisplayText, True))
        ItemTypeList.Add(New ItemTypes("currency", "/Images/Creator/Basic/Currency.png", TagItemType.Currency, True))
        ItemTypeList.Add(New ItemTypes("advancedDrawing", "/Images/Creator/Media/Advanced.png", TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("additionalPhoto", "/Images/Creator/Media/Photo.png", TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("configurableGrid", "/Images/Creator/Advanced/Configurable Grid.png", TagItemType.ConfigurableGrid, False))
        ItemTypeList.Add(New ItemTypes("verticalGrid", "/Images/Creator/Advanced/Configurable Grid.png", TagItemType.verticalGrid, False))
        ItemTypeList.Add(New ItemTypes("lookupDropdown", "/Images/Creator/Advanced/Lookup.png", TagItemType.LookUpDropDown, False))
        ItemTypeList.Add(New ItemTypes("subform", "/Images/Creator/Basic/Subform.png", TagItemType.Subform, True))
        ItemTypeList.Add(New ItemTypes("documentupload", "/Images/Creator/Summary/TextSummary.png", TagItemType.Document, False))
        ItemTypeList.Add(New ItemTypes("databaseItem", "/Images/Creator/Advanced/Configurable Grid.png", TagItemType.databaseItem, True))
        ' "other" is the fallback for unknown type names in FindItemTypeByName, so it must stay in
        ' this list.
        ItemTypeList.Add(New ItemTypes("other", "/Images/Creator/Basic/DisplayText.png", TagItemType.TextArea, False))
        Return ItemTypeList
    End Function

    ''' <summary>
    ''' The entry named ItemTypeName; an unknown name gets the "other" entry, which is not
    ''' mappable.
    ''' </summary>
    Public Function FindItemTypeByName(ItemTypeName As String) As ItemTypes
        ' Under VB's default Option Compare Binary, = is a case-sensitive comparison. For example,
        ' "Image" matches no entry and falls through to "other", which gives kind TextArea and
        ' CanMap False. A Nothing name matches no entry either, because no entry has an empty
        ' name.
        Dim myItem As ItemTypes = ItemTypeList.Where(Function(myList) myList.TypeName = ItemTypeName).FirstOrDefault
        If myItem Is Nothing Then
            ' If the "other" entry were missing, this would return Nothing, and callers would get
            ' Nothing for any unknown name.
            myItem = ItemTypeList.Where(Function(myList) myList.TypeName = "other").FirstOrDefault
        End If
        Return myItem
    End Function
End Module
