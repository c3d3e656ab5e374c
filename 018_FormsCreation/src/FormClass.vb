' FormClass holds one form's items and settings and converts them to and from a single JSON
' object. Reading Output collects each item's JSON property and, for forms with an empty FormTag,
' adds a currency list and a submitted flag; it then warns if any required field is missing.
' Setting Input parses stored JSON and sends each key to a destination: bracketed keys and plain
' keys go to the item whose ID matches, "currency" rebuilds ExistingCurrencyDetails, and
' "submitted" sets Submitted. Items must be filled before Input is set, because keys that match no
' item are dropped. Submitted raises PropertyChanged so bindings can follow the submission state.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Windows
Imports Themes

Partial Public Class FormClass
    Implements ComponentModel.INotifyPropertyChanged


#Region "Fields & Properties"
    Dim _ID As Integer
    Dim _FormParentId As Integer
    Dim _Type As String
    Dim _Label As String
    ''' <summary>
    ''' Starts as an empty list, so Output and Input can loop over it before any items are assigned.
    ''' </summary>
    Dim _Items As List(Of ItemClass) = New List(Of ItemClass)
    Dim _FormsReturn As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn
    Private _FormManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
    Private _MyConditionGroups As New List(Of ConditionGroup)
    Private _MyConditions As New List(Of Conditional)
    Private _AllConditions As New List(Of Conditional.Conditions)
    Private _jSon As Object
    ''' <summary>
    ''' Stays Nothing until Input meets a "currency" key or a caller sets it. Output checks for
    ''' Nothing and then falls back to Globals.Currencies.
    ''' </summary>
    Private _ExistingCurrencyDetails As List(Of FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails)
    Private _AllSummaries As New List(Of Summary)
    Private _FormTreeView As New List(Of FormClass)
    Public Property FormTreeView As List(Of FormClass)
        Get
            Return _FormTreeView
        End Get
        Set(value As List(Of FormClass))
            _FormTreeView = value
        End Set
    End Property
    ''' <summary>
    ''' Any non-empty tag stops Output from writing the "currency" and "submitted" properties.
    ''' </summary>
    Public Property FormTag As String = ""
    Public Property HasCurrency As Boolean
    Private Property _submitted As Boolean
    ''' <summary>
    ''' Raises PropertyChanged on every set, even when the value does not change.
    ''' </summary>
    Public Property Submitted As Boolean
        Get
            Return _submitted
        End Get
        Set(value As Boolean)
            _submitted = value
            RaisePropertyChanged("Submitted")

        End Set
    End Property

    Public Property ID As Integer
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property

    Public Property FormParentId As Integer
        Get
            Return _FormParentId
        End Get
        Set(value As Integer)
            _FormParentId = value
        End Set
    End Property

    Public Property Type As String
        Get
            Return _Type
        End Get
        Set(value As String)
            _Type = value
        End Set
    End Property

    Public Property Label As String
        Get
            Return _Label
        End Get
        Set(value As String)
            _Label = value
        End Set
    End Property

    Public Property Items As List(Of ItemClass)
        Get
            Return _Items
        End Get
        Set(value As List(Of ItemClass))
            _Items = value
        End Set
    End Property

    Public Property FormsReturn As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn
        Get
            Return _FormsReturn
        End Get
        Set(value As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn)
            _FormsReturn = value
        End Set
    End Property

    Public Property FormManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
        Get
            Return _FormManager
        End Get
        Set(value As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
            _FormManager = value
        End Set
    End Property

    Private Property MyConditionGroups As List(Of ConditionGroup)
        Get
            Return _MyConditionGroups
        End Get
        Set(value As List(Of ConditionGroup))
            _MyConditionGroups = value
        End Set
    End Property

    Private Property MyConditions As List(Of Conditional)
        Get
            Return _MyConditions
        End Get
        Set(value As List(Of Conditional))
            _MyConditions = value
        End Set
    End Property

    Private Property AllConditions As List(Of Conditional.Conditions)
        Get
            Return _AllConditions
        End Get
        Set(value As List(Of Conditional.Conditions))
            _AllConditions = value
        End Set
    End Property

    Public Property jSon As Object
        Get
            Return _jSon
        End Get
        Set(value As Object)
            _jSon = value
        End Set
    End Property

    Public Property ExistingCurrencyDetails As List(Of FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails)
        Get
            Return _ExistingCurrencyDetails
        End Get
        Set(value As List(Of FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails))
            _ExistingCurrencyDetails = value
        End Set
    End Property

    Private Property AllSummaries As List(Of Summary)
        Get
            Return _AllSummaries
        End Get
        Set(value As List(Of Summary))
            _AllSummaries = value
        End Set
    End Property
#End Region

    Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shared by all setters that notify. Only Submitted calls it here.
    ''' </summary>
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Creates the Output for the Form.
    ''' </summary>
    Public ReadOnly Property Output As String
        Get
            Dim jOut As New JObject
            Dim MissingData As Boolean
            ' Only items with a non-null Output add to the JSON. Each one adds its ready-made
            ' MyJProperty, not its Output text.
            For Each itm In Items
                If itm.Output IsNot Nothing Then
                    ' Newtonsoft's JObject.Add throws when the property name is already present.
                    ' The empty Catch skips that item's property and keeps the one added earlier.
                    Try
                        jOut.Add(itm.MyJProperty)
                    Catch ex As Exception

                    End Try
                    ' The missing-field check runs even when adding the property failed, so the
                    ' warning still covers that item.
                    If itm.MissingField Then
                        MissingData = True
                    End If

                End If
            Next
            If FormTag.Equals("") Then
                If HasCurrency Then
                    ' Currencies loaded with the form win over the global list, so saved rates are
                    ' kept. For example, if the stored JSON had 2 currencies and Globals has 5,
                    ' Output writes the 2. If both lists are empty, no "currency" key is written.
                    If ExistingCurrencyDetails IsNot Nothing AndAlso ExistingCurrencyDetails.Count > 0 Then
                        Dim currencyContent As New JArray
                        For Each C In ExistingCurrencyDetails

                            Dim objCurrency As New JObject
                            objCurrency.Add(New JProperty("code", C.Code))
                            ' Dates are written as yyyy-MM-dd and Active as 0 or 1. Input reads
                            ' these back with DateTime.Parse and a Boolean conversion.
                            objCurrency.Add(New JProperty("dateAdded", C.DateAdded.ToString("yyyy-MM-dd")))
                            objCurrency.Add(New JProperty("active", Convert.ToInt32(C.Active)))
                            objCurrency.Add(New JProperty("description", C.Description))
                            objCurrency.Add(New JProperty("rate", Convert.ToDouble(C.Rate)))

                            currencyContent.Add(objCurrency)
                        Next
                        Dim jPropertyCurrency = New JProperty("currency", currencyContent)
                        jOut.Add(jPropertyCurrency)
                    ElseIf Globals.Currencies IsNot Nothing AndAlso Globals.Currencies.Count > 0 Then
                        Dim currencyContent As New JArray
                        For Each C In Globals.Currencies
                            Dim objCurrency As New JObject
                            objCurrency.Add(New JProperty("code", C.Code))
                            objCurrency.Add(New JProperty("dateAdded", C.DateAdded.ToString("yyyy-MM-dd")))
                            objCurrency.Add(New JProperty("active", Convert.ToInt32(C.Active)))
                            objCurrency.Add(New JProperty("description", C.Description))
                            objCurrency.Add(New JProperty("rate", Convert.ToDouble(C.Rate)))

                            currencyContent.Add(objCurrency)
                        Next
                        Dim jPropertyCurrency = New JProperty("currency", currencyContent)
                        jOut.Add(jPropertyCurrency)
                    End If
                End If
            End If

            If FormTag.Equals("") Then
                ' The key is written only when Submitted is True. Input sets Submitted only when
                ' the key is present, so False is saved as the key being absent.
                If Submitted Then
                    Dim jPropertySubmitted = New JProperty("submitted", Submitted)
                    jOut.Add(jPropertySubmitted)
                End If
            End If

            ' The dialog appears every time Output is read while a required field is empty. The
            ' JSON is still returned.
            If MissingData Then
                MessageBox.Show("Required Data is missing", "Warning", MessageBoxButton.OK)
            End If

            Return jOut.ToString

        End Get
    End Property

    ''' <summary>
    ''' Takes the jSon Output from the db and feeds it to the Items.
    ''' </summary>
    Public WriteOnly Property Input As String
        Set(value As String)
            Dim jIn As New JObject
            ' JObject.Parse throws on text that is not a JSON object. In that case nothing is
            ' applied to the items.
            jIn = JObject.Parse(value)
            For Each jValue In jIn
                'Because we will have Repeating values and other values in collections, we need to check if there is a JValue with S_01[1], S_01[2], etc...
                If jValue.Key.Contains("[") Then
                    'We can extract the Index of it, which is the number in between the []
                    Dim keyParts = jValue.Key.Split("[").ToList
                    'Gets the item that matches the first word in keyParts (case sensitive)
                    Dim ThisItem As ItemClass = Items.Where(Function(ItmClass) ItmClass.ID.ToString.Equals(keyParts.First)).SingleOrDefault
                    ' Keys that match no item are ignored. SingleOrDefault throws if two items
                    ' share the same ID.
                    If ThisItem IsNot Nothing Then
                        ' Worked example: the key "S_01[2]" splits into "S_01" and "2]", so the
                        ' item gets the input "2,value". A non-Subform item with extra brackets
                        ' uses only the last part. The ID match uses String.Equals, which is case
                        ' sensitive.
                        If keyParts.Count = 2 Or Not ThisItem.ItemType = ItemClass.Type.Subform Then
                            'It means there is only one element, which make sense for anything but Subforms
                            ThisItem.Input = keyParts.Last.Substring(0, keyParts.Last.Length - 1) & "," & jValue.Value.ToString
                        Else
                            'It means there is possible more than one element, which only makes sense for Subforms (so far)
                            'This will rebuild the custom text string stored in db, and send it to the appropriate item
                            Dim CustomText As String = ""
                            ' Rebuilds everything after the ID. For "SF[1][x][y]" the parts are
                            ' "1]", "x]" and "y]". The first has its bracket removed, giving "1".
                            ' The next two are joined back with "[", giving "1[x][y]".
                            For i = 1 To keyParts.Count - 1
                                If i = 1 Then
                                    CustomText = keyParts(i).Substring(0, keyParts(i).Length - 1)
                                Else
                                    CustomText = CustomText & "[" & keyParts(i)
                                End If
                            Next
                            ThisItem.Input = CustomText & "," & jValue.Value.ToString
                        End If

                    End If
                    'Account for different variables or other things stored in the json data. Currency would have the word "currency"
                ElseIf jValue.Key.Equals("currency") Then
                    ' Replaces any earlier list, so only the last "currency" key in the JSON
                    ' counts.
                    ExistingCurrencyDetails = New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails)
                    Dim CurrencyList As JToken = jValue.Value
                    For Each c In CurrencyList.Children
                        ' Null when "dateAdded" is missing. In that case DateAdded keeps its
                        ' default value.
                        Dim sDate As String = c("dateAdded")
                        ' A missing "active" entry defaults to True. Code, Description and Rate
                        ' are taken from the token as they are.
                        Dim CurrencyDetail As New FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails With {
                            .Active = If(c("active") IsNot Nothing, c("active"), True),
                            .Code = c("code"),
                            .Description = c("description"),
                            .Rate = c("rate")
                        }
                        If sDate IsNot Nothing Then
                            Try
                                CurrencyDetail.DateAdded = DateTime.Parse(sDate)
                            Catch ex As Exception
                                ' An unreadable date falls back to the current time instead of
                                ' stopping the load.
                                CurrencyDetail.DateAdded = DateTime.Now
                            End Try
                        End If
                        ExistingCurrencyDetails.Add(CurrencyDetail)
                    Next
                Else
                    ' Converts the JSON token straight to Boolean. Setting it raises
                    ' PropertyChanged.
                    If jValue.Key.Equals("submitted") Then
                        'Account for submission
                        Submitted = jValue.Value

                    Else
                        'Gets the item that matches jValue.Key (case sensitive)
                        Dim ThisItem As ItemClass = Items.Where(Function(ItmClass) ItmClass.ID.ToString.Equals(jValue.Key)).SingleOrDefault
                        ' Keys that are not "currency" or "submitted" and match no item ID are
                        ' ignored.
                        If ThisItem IsNot Nothing Then
                            Try
                                ' Empty values are skipped, so the item keeps its current input.
                                If Not String.IsNullOrEmpty(jValue.Value.ToString) Then
                                    ThisItem.Input = jValue.Value.ToString
                                End If
                            Catch ex As Exception
                                ' An error from one item's Input is shown as a toast, and the loop
                                ' goes on with the remaining keys.
                                ToastMessage.ShowErrorToast("Error", ex.Message)
                            End Try
                        End If
                    End If
                End If
            Next
        End Set
    End Property

End Class
