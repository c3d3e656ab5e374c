' Defines the data contracts for a user's details and permission flags, for a log query result and
' its log entries, and the completion-event argument classes that hand back results of
' asynchronous service calls. A serializer fills each contract through its DataMember properties.
' Every such setter compares the new value with the stored one and raises PropertyChanged through
' the class's own RaisePropertyChanged only when the value differs. Elements a contract does not
' declare are kept in ExtensionData so they survive a round trip. Each event-args class keeps the
' raw results array, and reading Result rethrows any stored error or cancellation before it casts
' element zero.
Option Strict On
Option Explicit On


Namespace UserManagementSvc
    
    ''' <summary>
    ''' The serializer matches on the contract name and namespace given here, not on the class name.
    ''' The namespace string is split across two lines and joined with &amp;, so both halves form
    ''' one value, and editing either half stops incoming UserDetails elements from binding. This
    ''' namespace ends in one more segment than the namespace used by the two log classes below, so
    ''' the classes cannot share one namespace value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService.Class"& _ 
        "es")>  _
    Public Class UserDetails
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds XML elements the serializer read but found no DataMember for, so they are written
        ''' back out when this object is sent again. NonSerialized keeps this field out of runtime
        ''' serialization, which the Serializable attribute on the class otherwise enables for every
        ''' field.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets runtime deserialization succeed when a stream lacks this field,
        ''' leaving it at the Boolean default False. The same holds for every Boolean flag below, so
        ''' a missing flag comes back False instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AdminAccField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanAddFilledFormsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanCopyInstanceField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanCreateFormsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanCreateFormsetField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanCreateSQLtableField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanDeleteInstanceField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanDesignStatusField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanRestoreHistoryField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanSaveMetadataField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanSetExchangeRatesField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanSkipMetaDataField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewCalendarField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewCompanyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewDatasetField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewFilledFormsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewFormsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewJobsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewLanguageField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewStatusField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewSystemField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewThemeField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewUserField As Boolean
        
        ''' <summary>
        ''' String fields left out of an incoming message stay Nothing, not an empty string, so code
        ''' reading Department, Email and the other text properties must allow for Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LocationField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileField As String
        
        ''' <summary>
        ''' The fields are declared in alphabetical order, which matches the order the data contract
        ''' serializer uses for members without an explicit Order. That is why MobileAcc sits
        ''' between Mobile and PostcodeCov even though it is a Boolean among strings.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileAccField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostcodeCovField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StudioManagerField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelephoneField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TitleField As String
        
        ''' <summary>
        ''' UserDetails and UserLog each declare their own UserName, FirstName, LastName and Email,
        ''' and the classes share no base type, so a change to one class's members does not reach
        ''' the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
        ''' <summary>
        ''' Browsable(False) hides ExtensionData from designer property grids. Its setter stores the
        ''' value without comparing it and without raising PropertyChanged, unlike every DataMember
        ''' property in the class.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMemberAttribute is given no Name, so the property name itself is the element name on
        ''' the wire. Renaming the property changes the contract, and the service's Active value
        ''' would then no longer be read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Boolean
            Get
                Return Me.ActiveField
            End Get
            Set
                ' Boolean.Equals compares values. Setting Active to True when it already holds
                ' True skips both the assignment and the event, so bindings refresh only on a real
                ' change.
                If (Me.ActiveField.Equals(value) <> true) Then
                    Me.ActiveField = value
                    ' The string must spell the property name exactly. A misspelled name still
                    ' raises the event, but listeners bound to Active would not recognise it as
                    ' their property.
                    Me.RaisePropertyChanged("Active")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AdminAcc() As Boolean
            Get
                Return Me.AdminAccField
            End Get
            Set
                If (Me.AdminAccField.Equals(value) <> true) Then
                    Me.AdminAccField = value
                    Me.RaisePropertyChanged("AdminAcc")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each flag from here through CanViewUser uses the same compare, assign and notify
        ''' sequence as Active, with its own name string. If an edit leaves another property's name
        ''' in RaisePropertyChanged, the event notifies the wrong binding.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanAddFilledForms() As Boolean
            Get
                Return Me.CanAddFilledFormsField
            End Get
            Set
                If (Me.CanAddFilledFormsField.Equals(value) <> true) Then
                    Me.CanAddFilledFormsField = value
                    Me.RaisePropertyChanged("CanAddFilledForms")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanCopyInstance() As Boolean
            Get
                Return Me.CanCopyInstanceField
            End Get
            Set
                If (Me.CanCopyInstanceField.Equals(value) <> true) Then
                    Me.CanCopyInstanceField = value
                    Me.RaisePropertyChanged("CanCopyInstance")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanCreateForms() As Boolean
            Get
                Return Me.CanCreateFormsField
            End Get
            Set
                If (Me.CanCreateFormsField.Equals(value) <> true) Then
                    Me.CanCreateFormsField = value
                    Me.RaisePropertyChanged("CanCreateForms")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanCreateFormset() As Boolean
            Get
                Return Me.CanCreateFormsetField
            End Get
            Set
                If (Me.CanCreateFormsetField.Equals(value) <> true) Then
                    Me.CanCreateFormsetField = value
                    Me.RaisePropertyChanged("CanCreateFormset")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The element name is CanCreateSQLtable with exactly this casing. Element names are
        ''' matched case-sensitively, so changing the casing to CanCreateSqlTable would stop the
        ''' value from binding.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanCreateSQLtable() As Boolean
            Get
                Return Me.CanCreateSQLtableField
            End Get
            Set
                If (Me.CanCreateSQLtableField.Equals(value) <> true) Then
                    Me.CanCreateSQLtableField = value
                    Me.RaisePropertyChanged("CanCreateSQLtable")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanDeleteInstance() As Boolean
            Get
                Return Me.CanDeleteInstanceField
            End Get
            Set
                If (Me.CanDeleteInstanceField.Equals(value) <> true) Then
                    Me.CanDeleteInstanceField = value
                    Me.RaisePropertyChanged("CanDeleteInstance")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanDesignStatus() As Boolean
            Get
                Return Me.CanDesignStatusField
            End Get
            Set
                If (Me.CanDesignStatusField.Equals(value) <> true) Then
                    Me.CanDesignStatusField = value
                    Me.RaisePropertyChanged("CanDesignStatus")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanRestoreHistory() As Boolean
            Get
                Return Me.CanRestoreHistoryField
            End Get
            Set
                If (Me.CanRestoreHistoryField.Equals(value) <> true) Then
                    Me.CanRestoreHistoryField = value
                    Me.RaisePropertyChanged("CanRestoreHistory")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanSaveMetadata() As Boolean
            Get
                Return Me.CanSaveMetadataField
            End Get
            Set
                If (Me.CanSaveMetadataField.Equals(value) <> true) Then
                    Me.CanSaveMetadataField = value
                    Me.RaisePropertyChanged("CanSaveMetadata")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanSetExchangeRates() As Boolean
            Get
                Return Me.CanSetExchangeRatesField
            End Get
            Set
                If (Me.CanSetExchangeRatesField.Equals(value) <> true) Then
                    Me.CanSetExchangeRatesField = value
                    Me.RaisePropertyChanged("CanSetExchangeRates")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CanSkipMetaData has a capital D while CanSaveMetadata has a lower-case d. Each must keep
        ''' its own casing, because element names are matched exactly and the casing also fixes each
        ''' member's place in the alphabetical serialized order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanSkipMetaData() As Boolean
            Get
                Return Me.CanSkipMetaDataField
            End Get
            Set
                If (Me.CanSkipMetaDataField.Equals(value) <> true) Then
                    Me.CanSkipMetaDataField = value
                    Me.RaisePropertyChanged("CanSkipMetaData")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewCalendar() As Boolean
            Get
                Return Me.CanViewCalendarField
            End Get
            Set
                If (Me.CanViewCalendarField.Equals(value) <> true) Then
                    Me.CanViewCalendarField = value
                    Me.RaisePropertyChanged("CanViewCalendar")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewCompany() As Boolean
            Get
                Return Me.CanViewCompanyField
            End Get
            Set
                If (Me.CanViewCompanyField.Equals(value) <> true) Then
                    Me.CanViewCompanyField = value
                    Me.RaisePropertyChanged("CanViewCompany")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewDataset() As Boolean
            Get
                Return Me.CanViewDatasetField
            End Get
            Set
                If (Me.CanViewDatasetField.Equals(value) <> true) Then
                    Me.CanViewDatasetField = value
                    Me.RaisePropertyChanged("CanViewDataset")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewFilledForms() As Boolean
            Get
                Return Me.CanViewFilledFormsField
            End Get
            Set
                If (Me.CanViewFilledFormsField.Equals(value) <> true) Then
                    Me.CanViewFilledFormsField = value
                    Me.RaisePropertyChanged("CanViewFilledForms")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewForms() As Boolean
            Get
                Return Me.CanViewFormsField
            End Get
            Set
                If (Me.CanViewFormsField.Equals(value) <> true) Then
                    Me.CanViewFormsField = value
                    Me.RaisePropertyChanged("CanViewForms")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewJobs() As Boolean
            Get
                Return Me.CanViewJobsField
            End Get
            Set
                If (Me.CanViewJobsField.Equals(value) <> true) Then
                    Me.CanViewJobsField = value
                    Me.RaisePropertyChanged("CanViewJobs")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewLanguage() As Boolean
            Get
                Return Me.CanViewLanguageField
            End Get
            Set
                If (Me.CanViewLanguageField.Equals(value) <> true) Then
                    Me.CanViewLanguageField = value
                    Me.RaisePropertyChanged("CanViewLanguage")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewStatus() As Boolean
            Get
                Return Me.CanViewStatusField
            End Get
            Set
                If (Me.CanViewStatusField.Equals(value) <> true) Then
                    Me.CanViewStatusField = value
                    Me.RaisePropertyChanged("CanViewStatus")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewSystem() As Boolean
            Get
                Return Me.CanViewSystemField
            End Get
            Set
                If (Me.CanViewSystemField.Equals(value) <> true) Then
                    Me.CanViewSystemField = value
                    Me.RaisePropertyChanged("CanViewSystem")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewTheme() As Boolean
            Get
                Return Me.CanViewThemeField
            End Get
            Set
                If (Me.CanViewThemeField.Equals(value) <> true) Then
                    Me.CanViewThemeField = value
                    Me.RaisePropertyChanged("CanViewTheme")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewUser() As Boolean
            Get
                Return Me.CanViewUserField
            End Get
            Set
                If (Me.CanViewUserField.Equals(value) <> true) Then
                    Me.CanViewUserField = value
                    Me.RaisePropertyChanged("CanViewUser")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Department() As String
            Get
                Return Me.DepartmentField
            End Get
            Set
                ' Strings are compared with ReferenceEquals, not by content. Assigning an equal
                ' string held in a different instance still stores it and raises PropertyChanged.
                ' Assigning Nothing over Nothing, or the very same instance, raises nothing.
                If (Object.ReferenceEquals(Me.DepartmentField, value) <> true) Then
                    Me.DepartmentField = value
                    Me.RaisePropertyChanged("Department")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstName() As String
            Get
                Return Me.FirstNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> true) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Location() As String
            Get
                Return Me.LocationField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LocationField, value) <> true) Then
                    Me.LocationField = value
                    Me.RaisePropertyChanged("Location")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mobile() As String
            Get
                Return Me.MobileField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MobileField, value) <> true) Then
                    Me.MobileField = value
                    Me.RaisePropertyChanged("Mobile")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MobileAcc() As Boolean
            Get
                Return Me.MobileAccField
            End Get
            Set
                If (Me.MobileAccField.Equals(value) <> true) Then
                    Me.MobileAccField = value
                    Me.RaisePropertyChanged("MobileAcc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PostcodeCov() As String
            Get
                Return Me.PostcodeCovField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PostcodeCovField, value) <> true) Then
                    Me.PostcodeCovField = value
                    Me.RaisePropertyChanged("PostcodeCov")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StudioManager() As Boolean
            Get
                Return Me.StudioManagerField
            End Get
            Set
                If (Me.StudioManagerField.Equals(value) <> true) Then
                    Me.StudioManagerField = value
                    Me.RaisePropertyChanged("StudioManager")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Telephone() As String
            Get
                Return Me.TelephoneField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TelephoneField, value) <> true) Then
                    Me.TelephoneField = value
                    Me.RaisePropertyChanged("Telephone")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Title() As String
            Get
                Return Me.TitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TitleField, value) <> true) Then
                    Me.TitleField = value
                    Me.RaisePropertyChanged("Title")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserName() As String
            Get
                Return Me.UserNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    Me.UserNameField = value
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic backs this event with a hidden field named PropertyChangedEvent.
        ''' RaisePropertyChanged reads that field directly instead of using RaiseEvent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler list is copied to a local first. If another thread removes the last
            ' handler between the Nothing check and the call, the code still invokes the copied
            ' delegate and never a Nothing one.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Is binds more tightly than Not, so this reads as Not (propertyChanged Is Nothing).
            ' With no subscribers the method returns without creating any event args.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on whichever thread performs the set, with this
                ' object as sender. An exception thrown by a handler propagates out of the
                ' property setter that triggered it.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries a Success flag, an ErrorMessage string and a collection of UserLog entries in one
    ''' contract. Its contract namespace lacks the extra segment used by UserDetails, so it must be
    ''' kept as written, not unified with that one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UsersLogResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService")>  _
    Public Class UsersLogResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' ErrorMessage stays Nothing when the message omits it. Nothing in this class ties its
        ''' value to Success, so callers have to check both fields themselves.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorMessageField As String
        
        ''' <summary>
        ''' Success defaults to False when the element is absent, so a response missing it reads the
        ''' same as one reporting failure.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        ''' <summary>
        ''' The declared type is ObservableCollection, so the serializer builds one when reading.
        ''' The field stays Nothing if the element is absent, so callers should test for Nothing
        ''' before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserLogsField As System.Collections.ObjectModel.ObservableCollection(Of UserLog)
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorMessage() As String
            Get
                Return Me.ErrorMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorMessageField, value) <> true) Then
                    Me.ErrorMessageField = value
                    Me.RaisePropertyChanged("ErrorMessage")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    ' On a freshly created instance, setting Success to False raises nothing,
                    ' because the field already starts False and the equality check skips an
                    ' unchanged value.
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserLogs() As System.Collections.ObjectModel.ObservableCollection(Of UserLog)
            Get
                Return Me.UserLogsField
            End Get
            Set
                ' Assigning a different collection instance raises PropertyChanged for UserLogs,
                ' and reassigning the same instance raises nothing. Adding or removing items in
                ' the current collection does not raise it either, since those changes surface
                ' only through the collection's own CollectionChanged event.
                If (Object.ReferenceEquals(Me.UserLogsField, value) <> true) Then
                    Me.UserLogsField = value
                    Me.RaisePropertyChanged("UserLogs")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The helper is Protected, so a derived class can raise notifications for properties it
        ''' adds, using the same copy-then-invoke sequence as in UserDetails.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Represents one entry of UsersLogResult.UserLogs and carries name fields, an email, a log
    ''' timestamp, and software type and version strings, all under the same contract namespace as
    ''' UsersLogResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserLog", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService")>  _
    Public Class UserLog
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String
        
        ''' <summary>
        ''' Date is a value type, so if LogDate is absent this field keeps Date's default, the
        ''' minimum date at midnight, rather than Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LogDateField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareVersionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstName() As String
            Get
                Return Me.FirstNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> true) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LogDate() As Date
            Get
                Return Me.LogDateField
            End Get
            Set
                ' Date.Equals compares ticks only and ignores Kind. A new value that differs from
                ' the stored one only in being UTC rather than local time therefore neither
                ' replaces the field nor raises LogDate.
                If (Me.LogDateField.Equals(value) <> true) Then
                    Me.LogDateField = value
                    Me.RaisePropertyChanged("LogDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareType() As String
            Get
                Return Me.SoftwareTypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareTypeField, value) <> true) Then
                    Me.SoftwareTypeField = value
                    Me.RaisePropertyChanged("SoftwareType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareVersion() As String
            Get
                Return Me.SoftwareVersionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareVersionField, value) <> true) Then
                    Me.SoftwareVersionField = value
                    Me.RaisePropertyChanged("SoftwareVersion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserName() As String
            Get
                Return Me.UserNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    Me.UserNameField = value
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Handed to the completion handler of the asynchronous UserFunctions call. The base class
    ''' records the error, the cancelled flag and the caller's userState, and this class adds the
    ''' raw results array and exposes its first element as a UserResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UserFunctionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the array exactly as passed in. Result reads only index 0, and any further
        ''' elements are ignored.
        ''' </summary>
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor must receive exception and cancelled so that
            ' RaiseExceptionIfNecessary can see them later. The results array is kept even when an
            ' error occurred, but Result never reaches it in that case.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As UserResult
            Get
                ' RaiseExceptionIfNecessary throws before the results are touched. It throws a
                ' TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled, so reading Result in either
                ' case throws instead of returning Nothing.
                Me.RaiseExceptionIfNecessary
                ' CType is a checked cast. An element of another type throws InvalidCastException,
                ' while an element that is Nothing comes back as Nothing. An empty results array
                ' throws IndexOutOfRangeException, and a Nothing array throws
                ' NullReferenceException.
                Return CType(Me.results(0),UserResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as UserFunctionsCompletedEventArgs, for the Departments call, exposing element
    ''' zero as one CompanyDepartmentResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DepartmentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As CompanyDepartmentResult
            Get
                ' Without this check, a failed or cancelled call would return results(0) unchecked
                ' instead of raising the stored error.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),CompanyDepartmentResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the call that lists departments by company id. Unlike
    ''' DepartmentsCompletedEventArgs, its result is a whole collection of CompanyDepartmentResult
    ''' rather than a single one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of CompanyDepartmentResult)
            Get
                Me.RaiseExceptionIfNecessary
                ' The same collection instance is returned on every read of Result. A handler that
                ' adds or removes items therefore changes what every other reader of this argument
                ' sees.
                Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of CompanyDepartmentResult))
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for ListUsers. Result is an ObservableCollection of UserResult, read
    ''' through the same error check and index-zero cast as the classes above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ListUsersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of UserResult)
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast passes a Nothing element through unchanged, so handlers should test
                ' Result for Nothing before reading Count or iterating.
                Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of UserResult))
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetFormOwnerIdForForm, exposing a single FormOwnerDetailsResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetFormOwnerIdForFormCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As FormOwnerDetailsResult
            Get
                Me.RaiseExceptionIfNecessary
                ' The constructor stores results without checking them. An element of the wrong
                ' type therefore raises InvalidCastException on the first read of Result, not when
                ' the arguments are created.
                Return CType(Me.results(0),FormOwnerDetailsResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for UsersDetail. Its Result is a collection of UserDetailsResult, a
    ''' different type from the UserDetails contract defined above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UsersDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of UserDetailsResult)
            Get
                Me.RaiseExceptionIfNecessary
                ' Result can be read any number of times. Each read repeats the error check and
                ' the cast, and each returns the same collection instance.
                Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of UserDetailsResult))
            End Get
        End Property
    End Class
End Namespace
