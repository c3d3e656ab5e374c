' Builds a JSON object of translated form-field texts for one language from a list of per-field
' settings. LanguageClass holds the language detail returned by the company management service and
' a list of LangSetting entries. Reading Output walks those entries and emits one JSON object per
' entry, keyed by the entry's Id. Each object's extra content is chosen by the entry's MyType.
' Nested Column and Lookup classes carry grid columns and lookup rows, and every constructor
' creates empty lists so a fresh instance has no Nothing collections.
Imports Newtonsoft.Json.Linq

Public Class LanguageClass
    Public Property Id As Integer
    Public ReadOnly Property MyName As String
        Get
            ' Falls back to an empty string while Language has not been assigned, so callers can
            ' show the name without a null check.
            Return If(Language IsNot Nothing, Language.LanguageName, "")
        End Get
    End Property
    Public Property Language As CompanyManagementServiceConnector.CompanyManagementSvc.LanguageDetail
    Public WriteOnly Property Input As JObject
        Set(value As JObject)
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt from LanguageSettings on every read and not cached, so changes to the settings show
    ''' up on the next read.
    ''' </summary>
    Public ReadOnly Property Output As JObject
        Get
            ' Result shape, for settings with Id 3 and 7: {"3": {...}, "7": {...}}.
            Dim langstrings As New JObject
            For Each langset In LanguageSettings
                Dim langJson As New JObject
                ' An entry with null or empty Text is skipped entirely and gets no key in the
                ' result, whatever its other properties hold.
                If Not String.IsNullOrEmpty(langset.Text) Then
                    ' Type is written even when MyType is empty; only the type-specific block
                    ' below is skipped in that case.
                    langJson.Add(New JProperty("type", langset.MyType))
                    langJson.Add(New JProperty("label", langset.Text))
                    If Not String.IsNullOrEmpty(langset.Tooltip) Then
                        langJson.Add(New JProperty("tooltip", langset.Tooltip))
                    End If
                    If Not String.IsNullOrEmpty(langset.MyType) Then
                        ' The string match is case-sensitive under the default binary comparison.
                        ' Any type not listed keeps only type, label and tooltip.
                        Select Case langset.MyType
                            Case "input", "textarea", "addres", "password", "displaytext"
                                langJson.Add(New JProperty("default_value", langset.Description))
                            Case "calculator"
                                Dim calcols As New JObject
                                calcols.Add(New JProperty("label1", langset.Label1))
                                calcols.Add(New JProperty("label2", langset.Label2))
                                calcols.Add(New JProperty("result_label", langset.ResultLabel))
                                ' Rows are emitted as a plain JSON array of strings, unlike the
                                ' group types, which wrap each row in an object.
                                calcols.Add(New JProperty("rows", langset.Rows.ToList))
                                langJson.Add(New JProperty("option", calcols))
                            Case "document"
                                Dim docjson As New JObject
                                docjson.Add(New JProperty("description", langset.Description))
                                langJson.Add(New JProperty("option", docjson))
                            Case "selectGroup", "radioGroup", "multiSelectGroup"
                                Dim childArray As New JArray
                                ' Each row becomes an object; Rows ["Yes","No"] gives child
                                ' [{"label":"Yes"},{"label":"No"}].
                                For Each res In langset.Rows
                                    Dim resjsono As New JObject
                                    resjsono.Add(New JProperty("label", res))
                                    childArray.Add(resjsono)
                                Next
                                langJson.Add(New JProperty("child", childArray))
                            Case "summarytext"
                                langJson.Add(New JProperty("summary", langset.Output))
                            Case "lookupDropdown"
                                Dim lookoptions As New JObject
                                Dim lookchilds As New JArray
                                ' The counter keys each lookup's info by its zero-based position,
                                ' so option "0" describes child[0], option "1" describes child[1],
                                ' and so on.
                                Dim ci = 0
                                For Each lk In langset.Lookups
                                    Dim jsonclopt As New JObject
                                    jsonclopt.Add(New JProperty("info1", lk.Info1))
                                    jsonclopt.Add(New JProperty("info2", lk.Info2))
                                    jsonclopt.Add(New JProperty("info3", lk.Info3))
                                    lookoptions.Add(New JProperty(ci.ToString, jsonclopt))
                                    Dim jsonclcld As New JObject
                                    jsonclcld.Add(New JProperty("label", lk.label))
                                    lookchilds.Add(jsonclcld)
                                    ci = ci + 1
                                Next
                                langJson.Add("child", lookchilds)
                                langJson.Add(New JProperty("option", lookoptions))
                            Case "configurableGrid", "verticalGrid"
                                Dim tabopts As New JObject
                                Dim gridrows As New JArray
                                ' Title and name both take the row text, so a row labelled "Q1"
                                ' gives {"title":"Q1","name":"Q1"}.
                                For Each rw In langset.Rows
                                    Dim jsnrowlng As New JObject
                                    jsnrowlng.Add(New JProperty("title", rw))
                                    jsnrowlng.Add(New JProperty("name", rw))
                                    gridrows.Add(jsnrowlng)
                                Next
                                tabopts.Add(New JProperty("grid_rows", gridrows))
                                Dim gridcolumns As New JArray
                                For Each col In langset.Columns
                                    Dim jsnclmns As New JObject
                                    jsnclmns.Add(New JProperty("title", col.Text))
                                    jsnclmns.Add(New JProperty("name", col.Text))
                                    ' Selections become the column's child list only when at least
                                    ' one exists, so a column without selections has no child key.
                                    If col.Selections.Count > 0 Then
                                        Dim subchilds As New JArray
                                        For Each [sub] In col.Selections
                                            Dim subJson As New JObject
                                            subJson.Add(New JProperty("label", [sub]))
                                            subchilds.Add(subJson)
                                        Next
                                        jsnclmns.Add(New JProperty("child", subchilds))
                                    End If
                                    If col.Lookups.Count > 0 Then
                                        Dim lookoptions As New JObject
                                        Dim lookchilds As New JArray
                                        ' The counter restarts for each column, so every column's
                                        ' option keys start again at "0".
                                        Dim ci = 0
                                        For Each lk In col.Lookups
                                            Dim jsonclopt As New JObject
                                            jsonclopt.Add(New JProperty("info1", lk.Info1))
                                            jsonclopt.Add(New JProperty("info2", lk.Info2))
                                            jsonclopt.Add(New JProperty("info3", lk.Info3))
                                            lookoptions.Add(New JProperty(ci.ToString, jsonclopt))
                                            Dim jsonclcld As New JObject
                                            jsonclcld.Add(New JProperty("label", lk.label))
                                            lookchilds.Add(jsonclcld)
                                            ci = ci + 1
                                        Next
                                        ' The indexer replaces any child list written from
                                        ' Selections above. A column with both selections and
                                        ' lookups ends up with only the lookup labels as its child
                                        ' list.
                                        jsnclmns("child") = lookchilds
                                        jsnclmns.Add(New JProperty("option", lookoptions))
                                    End If
                                    gridcolumns.Add(jsnclmns)
                                Next
                                tabopts.Add(New JProperty("grid_columns", gridcolumns))
                                langJson.Add(New JProperty("option", tabopts))

                        End Select
                    End If
                    ' JObject.Add throws if a key with the same Id string is already present, so
                    ' two entries sharing an Id make reading Output fail.
                    langstrings.Add(langset.Id.ToString, langJson)
                End If
            Next
            Return langstrings
        End Get

    End Property
    ''' <summary>
    ''' Holds one entry per form field. Order here is the order of keys in Output.
    ''' </summary>
    Public Property LanguageSettings As List(Of LangSetting)
    Public Sub New()
        LanguageSettings = New List(Of LangSetting)
    End Sub
    ''' <summary>
    ''' One field's translated texts. Which properties Output reads depends on MyType: Label1,
    ''' Label2 and ResultLabel for calculator, Lookups for lookupDropdown, Columns for the grid
    ''' types, and Rows for the grid and group types.
    ''' </summary>
    Public Class LangSetting
        Public Property Id As Integer
        Public Property Text As String
        Public Property Label1 As String
        Public Property Label2 As String
        Public Property ResultLabel As String
        Public Property Rows As List(Of String)
        Public Property Description As String
        Public Property Lookups As List(Of Column.Lookup)
        Public Property Columns As List(Of Column)
        Public Property Tooltip As String
        ''' <summary>
        ''' Read only for the summarytext type, where it is written under the "summary" key.
        ''' </summary>
        Public Property Output As String
        Public Property MyType As String

        Public Sub New()
            Rows = New List(Of String)
            Lookups = New List(Of Column.Lookup)
            Columns = New List(Of Column)
        End Sub
        ''' <summary>
        ''' A grid column. Its Text fills both title and name, and its Selections or Lookups supply
        ''' the column's child list.
        ''' </summary>
        Public Class Column
            Public Property Text As String
            Public Property Lookups As List(Of Lookup)
            Public Property Selections As List(Of String)
            Public Sub New()
                Lookups = New List(Of Lookup)
                Selections = New List(Of String)
            End Sub
            ''' <summary>
            ''' One lookup row. The label goes into the child list, and Info1 to Info3 go into the
            ''' option object under the row's position.
            ''' </summary>
            Public Class Lookup
                Public Property label As String
                Public Property Info1 As String
                Public Property Info2 As String
                Public Property Info3 As String
            End Class
        End Class
    End Class
End Class
