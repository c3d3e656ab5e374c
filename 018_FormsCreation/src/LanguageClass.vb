''' <summary>
''' Builds the JSON description of one language's form fields. Each LangSetting in LanguageSettings
''' becomes an object keyed by its Id, holding a type and a label plus type-specific keys chosen in
''' Output. MyName takes the display name from Language and is an empty string until Language is
''' set. The nested Column and Lookup classes carry grid columns and lookup entries, which Output
''' turns into child arrays and numbered option objects. Output is rebuilt from the current settings
''' on every read, so any change to LanguageSettings appears the next time it is read.
''' </summary>
Public Class LanguageClass
    Public Property Id As Integer
    Public ReadOnly Property MyName As String
        Get
            If Language IsNot Nothing Then
                Return Language.LanguageName
            End If
            Return ""
        End Get
    End Property
    Public Property Language As CompanyManagementServiceConnector.CompanyManagementSvc.LanguageDetail
    Public WriteOnly Property Input As Newtonsoft.Json.Linq.JObject
        Set(value As Newtonsoft.Json.Linq.JObject)
        End Set
    End Property
    Public ReadOnly Property Output As Newtonsoft.Json.Linq.JObject
        Get
            ' A new object is built on every read and nothing is cached, so an empty
            ' LanguageSettings gives {}.
            Dim langs As New Newtonsoft.Json.Linq.JObject()

            For Each item In LanguageSettings
                Dim setting As New Newtonsoft.Json.Linq.JObject()
                ' A setting with null or empty Text is skipped and gets no key in the result.
                If Not String.IsNullOrEmpty(item.Text) Then
                    ' The type key is written even when MyType is empty. In that case the Select
                    ' below is skipped and the entry holds only type and label. A type that is not
                    ' listed below also gets only these two keys.
                    setting.Add("type", item.MyType)
                    setting.Add("label", item.Text)
                    If Not String.IsNullOrEmpty(item.MyType) Then
                        Select Case item.MyType
                            Case "input", "textarea", "addres", "password", "displaytext"
                                ' For these plain field types, Description is reused as the
                                ' default value.
                                setting.Add("default_value", item.Description)

                            Case "calculator"
                                Dim val As New Newtonsoft.Json.Linq.JObject()
                                val.Add(New Newtonsoft.Json.Linq.JProperty("label1", item.Label1))
                                val.Add(New Newtonsoft.Json.Linq.JProperty("label2", item.Label2))
                                val.Add(New Newtonsoft.Json.Linq.JProperty("result_label", item.ResultLabel))
                                ' Rows is written as a plain array of strings, so rows a and b
                                ' give rows: ["a","b"].
                                val.Add(New Newtonsoft.Json.Linq.JProperty("rows", item.Rows.ToList))
                                setting.Add(New Newtonsoft.Json.Linq.JProperty("option", val))

                            Case "document"
                                Dim val As New Newtonsoft.Json.Linq.JObject()
                                val.Add(New Newtonsoft.Json.Linq.JProperty("description", item.Description))
                                setting.Add(New Newtonsoft.Json.Linq.JProperty("option", val))

                            Case "selectGroup", "multiSelectGroup", "radioGroup"
                                Dim arr As New Newtonsoft.Json.Linq.JArray()
                                ' Each row becomes one choice object, so rows Yes and No give
                                ' child: [{label: Yes}, {label: No}].
                                For Each key In item.Rows
                                    Dim choice As New Newtonsoft.Json.Linq.JObject()
                                    choice.Add(New Newtonsoft.Json.Linq.JProperty("label", key))
                                    arr.Add(choice)
                                Next
                                setting.Add(New Newtonsoft.Json.Linq.JProperty("child", arr))

                            Case "summarytext"
                                ' The summary comes from the setting's own Output string, not from
                                ' this class's Output property.
                                setting.Add("summary", item.Output)

                            Case "lookupDropdown"

                                Dim opt As New Newtonsoft.Json.Linq.JObject()
                                Dim child As New Newtonsoft.Json.Linq.JArray
                                ' num keys each option entry by its position, so option entry n
                                ' matches child entry n. For example, two lookups give option
                                ' {"0":{...},"1":{...}} and child [{label},{label}] in the same
                                ' order.
                                Dim num As Integer = 0
                                For Each key In item.Lookups
                                    Dim ck As New NEwtonsoft.Json.Linq.JObject()
                                    ck.Add(New Newtonsoft.Json.Linq.JProperty("info1", key.Info1))
                                    ck.Add(New Newtonsoft.Json.Linq.JProperty("info2", key.Info2))
                                    ck.Add(New Newtonsoft.Json.Linq.JProperty("info3", key.Info3))
                                    opt.Add(New Newtonsoft.Json.Linq.JProperty(num.ToString(), ck))

                                    Dim mc As New Newtonsoft.Json.Linq.JObject()
                                    mc.Add(New Newtonsoft.Json.Linq.JProperty("label", key.label))
                                    child.Add(mc)
                                    num += 1
                                Next
                                setting.Add("child", child)
                                setting.Add(New Newtonsoft.Json.Linq.JProperty("option", opt))

                            Case "configurableGrid"

                                Dim ctrl As New Newtonsoft.Json.Linq.JObject()
                                Dim child As New Newtonsoft.Json.Linq.JArray()
                                ' Grid rows come from Rows, and the row text is used as both title
                                ' and name.
                                For Each col In item.Rows
                                    Dim o As New Newtonsoft.Json.Linq.JObject()
                                    o.Add(New Newtonsoft.Json.Linq.JProperty("title", col))
                                    o.Add(New Newtonsoft.Json.Linq.JProperty("name", col))
                                    child.Add(o)
                                Next
                                ctrl.Add(New Newtonsoft.Json.Linq.JProperty("grid_rows", child))

                                Dim columns As New Newtonsoft.Json.Linq.JArray()
                                ' Columns keep their order. Each column's name equals its Text, so
                                ' two columns with the same Text get the same name.
                                For Each ch In item.Columns
                                    Dim col As New Newtonsoft.Json.Linq.JObject()
                                    col.Add(New Newtonsoft.Json.Linq.JProperty("title", ch.Text))
                                    col.Add(New Newtonsoft.Json.Linq.JProperty("name", ch.Text))

                                    ' child is added only when selections exist. A column with
                                    ' neither selections nor lookups therefore has just title and
                                    ' name.
                                    If ch.Selections.Count > 0 Then

                                        Dim sels As New Newtonsoft.Json.Linq.JArray()
                                        For Each sel In ch.Selections
                                            Dim lab As New Newtonsoft.Json.Linq.JObject()
                                            lab.Add(New Newtonsoft.Json.Linq.JProperty("label", sel))
                                            sels.Add(lab)
                                        Next

                                        col.Add(New Newtonsoft.Json.Linq.JProperty("child", sels))
                                    End If

                                    ' A column with both selections and lookups gets the lookup
                                    ' labels as its child, in place of the selections above,
                                    ' because a JObject name may appear only once.
                                    If ch.Lookups.Count > 0 Then
                                        'lookups

                                        Dim opt As New Newtonsoft.Json.Linq.JObject()
                                        Dim lookupChild As New Newtonsoft.Json.Linq.JArray
                                        ' Numbering restarts at 0 for every column and matches
                                        ' this column's lookupChild by index, as in the
                                        ' lookupDropdown case.
                                        Dim num As Integer = 0
                                        For Each key In ch.Lookups
                                            Dim ck As New NEwtonsoft.Json.Linq.JObject()
                                            ck.Add(New Newtonsoft.Json.Linq.JProperty("info1", key.Info1))
                                            ck.Add(New Newtonsoft.Json.Linq.JProperty("info2", key.Info2))
                                            ck.Add(New Newtonsoft.Json.Linq.JProperty("info3", key.Info3))
                                            opt.Add(New Newtonsoft.Json.Linq.JProperty(num.ToString(), ck))

                                            Dim mc As New Newtonsoft.Json.Linq.JObject()
                                            mc.Add(New Newtonsoft.Json.Linq.JProperty("label", key.label))
                                            lookupChild.Add(mc)
                                            num += 1
                                        Next
                                        col("child") = lookupChild
                                        col.Add(New Newtonsoft.Json.Linq.JProperty("option", opt))

                                    End If

                                    columns.Add(col)
                                Next
                                ctrl.Add(New Newtonsoft.Json.Linq.JProperty("grid_columns", columns))

                                setting.Add("option", ctrl)
                        End Select
                    End If
                    ' Id becomes the property name, and JObject.Add throws when two settings with
                    ' non-empty Text share an Id.
                    langs.Add(item.Id.ToString(), setting)
                End If
            Next

            Return langs
        End Get
    End Property
    ''' <summary>
    ''' Starts as an empty list, so Output can loop over it without a null check.
    ''' </summary>
    Public Property LanguageSettings As New List(Of LangSetting)

    Public Class LangSetting
        Public Property Id As Integer
        Public Property Text As String
        Public Property Label1 As String
        Public Property Label2 As String
        Public Property ResultLabel As String
        Public Property Rows As New List(Of String)
        Public Property Description As String
        ''' <summary>
        ''' Setting-level lookups reuse the column Lookup type and feed the lookupDropdown case of
        ''' Output.
        ''' </summary>
        Public Property Lookups As New List(Of Column.Lookup)
        Public Property Columns As New List(Of Column)
        Public Class Column
            Public Property Text As String
            Public Property Lookups As New List(Of Lookup)
            Public Property Selections As New List(Of String)
            Public Class Lookup
                Public Property label As String
                Public Property Info1 As String
                Public Property Info2 As String
                Public Property Info3 As String
            End Class
        End Class
        Public Property Tooltip As String

        ''' <summary>
        ''' Only the summarytext case of LanguageClass.Output reads this value.
        ''' </summary>
        Public Property Output As String
        Public Property MyType As String
    End Class
End Class
