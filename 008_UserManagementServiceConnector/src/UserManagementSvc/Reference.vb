' Defines three data contracts that the DataContractSerializer maps to and from XML in the
' UserManagementService contract namespace: a set of permission flags with a company and user ID,
' a person's contact and record details, and four security strings. Each class keeps its values in
' private fields behind public properties. A setter stores a new value only when it differs from
' the current one, then calls RaisePropertyChanged, which fires
' INotifyPropertyChanged.PropertyChanged with the property's name. Elements the serializer does
' not recognise are kept in ExtensionData so they survive a read-modify-write round trip. The
' classes share no state and need no call order.
Imports System.Runtime.Serialization

Namespace UserManagementSvc
    
    ''' <summary>
    ''' The Name and Namespace in DataContractAttribute, not the VB class name, set the XML element
    ''' name and namespace used on the wire, so they must stay identical to what the service
    ''' publishes or the serializer will reject or ignore the other side's data.
    ''' SerializableAttribute also lets field-based formatters handle the type, and those read and
    ''' write the private fields directly rather than going through the properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PermissionsClass", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class PermissionsClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Marked NonSerialized so field-based formatters skip it. Only the DataContractSerializer
        ''' fills and writes it, through the ExtensionData property, so unknown members captured
        ''' earlier are lost if the object goes through a field-based formatter.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalFieldAttribute lets a field-based formatter read a stream that lacks this field
        ''' without throwing; the field then keeps its type default, here False, and the same holds
        ''' for every field marked this way below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanAddFilledFormsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanCopyInstanceField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanCreateFormsetField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanCreateSQLtableField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanDeleteInstanceField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanDesignStatusField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanImportCsvField As Boolean
        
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
        Private CanViewNotificationTemplatesField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewStatusField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewSystemField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewThemeField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewlanguageField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanViewuserField As Boolean
        
        ''' <summary>
        ''' Integer key, 0 until it is set or received; its setter compares with Integer.Equals, so
        ''' assigning the same number again raises no event.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DmsUserField As Boolean
        
        ''' <summary>
        ''' String fields start as Nothing. Unlike the value-type fields, their setters compare by
        ''' reference, so Nothing and an empty string count as different values.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncDmsField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrnsDmsField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer
        
        ''' <summary>
        ''' Implements IExtensibleDataObject. During deserialization the DataContractSerializer
        ''' stores here every element it has no data member for, and writes them back when this
        ''' object is serialized again, so those elements pass through unchanged. EditorBrowsable
        ''' Advanced hides it from default IntelliSense lists. It is not a DataMember itself and
        ''' raises no PropertyChanged.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Replacing or clearing this object discards the unknown elements captured by the
                ' last deserialization, so the next serialization leaves them out.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name given, DataMemberAttribute uses the property name as the XML element name,
        ''' so renaming the property renames the element on the wire. With IsRequired left false,
        ''' the element may be absent, and the field then stays False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanAddFilledForms() As Boolean
            Get
                Return Me.CanAddFilledFormsField
            End Get
            Set
                ' Boolean.Equals compares values, and the field is written and the event raised
                ' only on a real change. Example: with the field False, assigning True stores True
                ' and raises PropertyChanged for "CanAddFilledForms"; assigning True again finds
                ' Equals true and does nothing.
                If (Me.CanAddFilledFormsField.Equals(value) <> true) Then
                    Me.CanAddFilledFormsField = value
                    ' The event is raised after the field is updated, so a handler that reads
                    ' CanAddFilledForms sees the new value. The string must match the property
                    ' name exactly or listeners bound by name will not refresh.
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanCreateSQLtable() As Boolean
            Get
                Return Me.CanCreateSQLtableField
            End Get
            Set
                If (Me.CanCreateSQLtableField.Equals(value) <> true) Then
                    Me.CanCreateSQLtableField = value
                    ' The name passed keeps the property's own mixed casing, "CanCreateSQLtable";
                    ' handlers that compare names ordinally need this exact spelling.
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
        Public Property CanImportCsv() As Boolean
            Get
                Return Me.CanImportCsvField
            End Get
            Set
                If (Me.CanImportCsvField.Equals(value) <> true) Then
                    Me.CanImportCsvField = value
                    Me.RaisePropertyChanged("CanImportCsv")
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
        ''' Spelled with a capital D, unlike CanSaveMetadata. XML element names are case-sensitive,
        ''' so each spelling must match the service's element exactly or the value arrives as False.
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
        Public Property CanViewNotificationTemplates() As Boolean
            Get
                Return Me.CanViewNotificationTemplatesField
            End Get
            Set
                If (Me.CanViewNotificationTemplatesField.Equals(value) <> true) Then
                    Me.CanViewNotificationTemplatesField = value
                    Me.RaisePropertyChanged("CanViewNotificationTemplates")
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
        
        ''' <summary>
        ''' The lower-case l is part of both the element name the serializer reads and writes and
        ''' the name passed to RaisePropertyChanged; changing the casing in only one of those places
        ''' would make them disagree.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewlanguage() As Boolean
            Get
                Return Me.CanViewlanguageField
            End Get
            Set
                If (Me.CanViewlanguageField.Equals(value) <> true) Then
                    Me.CanViewlanguageField = value
                    Me.RaisePropertyChanged("CanViewlanguage")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With no Order set, the serializer sorts members by ordinal name comparison, where
        ''' lower-case letters come after upper-case ones. 'T' is 0x54 and 'l' is 0x6C, so
        ''' CanViewTheme precedes CanViewlanguage, and CanViewuser, with 'u', follows both.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CanViewuser() As Boolean
            Get
                Return Me.CanViewuserField
            End Get
            Set
                If (Me.CanViewuserField.Equals(value) <> true) Then
                    Me.CanViewuserField = value
                    Me.RaisePropertyChanged("CanViewuser")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Sorted after every Can member because, after the shared C, 'o' follows 'a'. The wire
        ''' order is therefore all flags, then CompanyID, DmsUser, EncDms, TrnsDms and UserID, which
        ''' matches the source order; reordering the source would not change it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyID() As Integer
            Get
                Return Me.CompanyIDField
            End Get
            Set
                If (Me.CompanyIDField.Equals(value) <> true) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DmsUser() As Boolean
            Get
                Return Me.DmsUserField
            End Get
            Set
                If (Me.DmsUserField.Equals(value) <> true) Then
                    Me.DmsUserField = value
                    Me.RaisePropertyChanged("DmsUser")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EncDms() As String
            Get
                Return Me.EncDmsField
            End Get
            Set
                ' ReferenceEquals decides whether a string has changed. Assigning a different
                ' String instance with the same text still stores it and raises PropertyChanged,
                ' while assigning Nothing over Nothing, or the very same instance, does nothing.
                If (ReferenceEquals(Me.EncDmsField, value) <> true) Then
                    Me.EncDmsField = value
                    Me.RaisePropertyChanged("EncDms")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrnsDms() As String
            Get
                Return Me.TrnsDmsField
            End Get
            Set
                ' No trimming, length or format check is applied. A Nothing value is still
                ' written, as an element marked xsi:nil, because EmitDefaultValue is left at its
                ' default of True.
                If (ReferenceEquals(Me.TrnsDmsField, value) <> true) Then
                    Me.TrnsDmsField = value
                    Me.RaisePropertyChanged("TrnsDms")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As Integer
            Get
                Return Me.UserIDField
            End Get
            Set
                ' Example: with UserID at 0, assigning 42 stores it and raises
                ' PropertyChanged("UserID"); assigning 42 again finds Equals true and is skipped.
                If (Me.UserIDField.Equals(value) <> true) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' When the serializer creates and fills a new instance, no handler is attached yet, so
        ''' setter calls made during deserialization raise nothing observable. Subscribers see only
        ''' changes made afterwards.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' VB's RaiseEvent handles an empty handler list itself, so this does nothing when nobody
        ''' has subscribed. Handlers run synchronously on the caller's thread before the setter
        ''' returns, and an exception from a handler propagates out of the setter after the field
        ''' has already changed. The method is Protected so a derived class can raise notifications
        ''' for its own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PersonalDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class PersonalDetails
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CreatedByField As Integer
        
        ''' <summary>
        ''' The serializer writes a Date as xs:dateTime and keeps its DateTimeKind: Utc with a
        ''' trailing Z, Local with an offset, and Unspecified with neither.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateCreatedField As Date
        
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
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostcodeCovField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelephoneField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TitleField As String
        
        ''' <summary>
        ''' Round-trip store for any element under PersonalDetails that none of the data members
        ''' below claims; reassigning it drops those elements from the next serialization.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Boolean
            Get
                Return Me.ActiveField
            End Get
            Set
                ' Because Active is a plain Boolean, an absent element and an explicit false both
                ' read as False, and callers cannot tell whether the sender supplied it.
                If (Me.ActiveField.Equals(value) <> true) Then
                    Me.ActiveField = value
                    Me.RaisePropertyChanged("Active")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CreatedBy() As Integer
            Get
                Return Me.CreatedByField
            End Get
            Set
                If (Me.CreatedByField.Equals(value) <> true) Then
                    Me.CreatedByField = value
                    Me.RaisePropertyChanged("CreatedBy")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateCreated() As Date
            Get
                Return Me.DateCreatedField
            End Get
            Set
                ' Date.Equals compares only the tick count and ignores Kind. Assigning the same
                ' instant with a different Kind is treated as no change, so the old Kind is kept
                ' and no event is raised.
                If (Me.DateCreatedField.Equals(value) <> true) Then
                    Me.DateCreatedField = value
                    Me.RaisePropertyChanged("DateCreated")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Department() As String
            Get
                Return Me.DepartmentField
            End Get
            Set
                If (ReferenceEquals(Me.DepartmentField, value) <> true) Then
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
                ' Stored as given with no format check. Because the comparison is by reference,
                ' copying the same text from an input control into a new string raises
                ' PropertyChanged each time, even though the text is unchanged.
                If (ReferenceEquals(Me.EmailField, value) <> true) Then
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
                If (ReferenceEquals(Me.FirstNameField, value) <> true) Then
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
                If (ReferenceEquals(Me.LastNameField, value) <> true) Then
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
                If (ReferenceEquals(Me.LocationField, value) <> true) Then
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
                If (ReferenceEquals(Me.MobileField, value) <> true) Then
                    Me.MobileField = value
                    Me.RaisePropertyChanged("Mobile")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PostcodeCov() As String
            Get
                Return Me.PostcodeCovField
            End Get
            Set
                If (ReferenceEquals(Me.PostcodeCovField, value) <> true) Then
                    Me.PostcodeCovField = value
                    Me.RaisePropertyChanged("PostcodeCov")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Telephone() As String
            Get
                Return Me.TelephoneField
            End Get
            Set
                If (ReferenceEquals(Me.TelephoneField, value) <> true) Then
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
                If (ReferenceEquals(Me.TitleField, value) <> true) Then
                    Me.TitleField = value
                    Me.RaisePropertyChanged("Title")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own event and raiser, and the three share no base type, so any
        ''' change to notification behaviour has to be made in each class separately.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class SecurityClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncryptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ParentPasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ParentUserNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransactionField As String
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Encryption() As String
            Get
                Return Me.EncryptionField
            End Get
            Set
                If (ReferenceEquals(Me.EncryptionField, value) <> true) Then
                    Me.EncryptionField = value
                    Me.RaisePropertyChanged("Encryption")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' No transformation is applied here: the exact string assigned is the string the
        ''' serializer writes, and the same reference-based change check as the other strings
        ''' decides whether PropertyChanged fires.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ParentPassword() As String
            Get
                Return Me.ParentPasswordField
            End Get
            Set
                If (ReferenceEquals(Me.ParentPasswordField, value) <> true) Then
                    Me.ParentPasswordField = value
                    Me.RaisePropertyChanged("ParentPassword")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ParentUserName() As String
            Get
                Return Me.ParentUserNameField
            End Get
            Set
                If (ReferenceEquals(Me.ParentUserNameField, value) <> true) Then
                    Me.ParentUserNameField = value
                    Me.RaisePropertyChanged("ParentUserName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Transaction() As String
            Get
                Return Me.TransactionField
            End Get
            Set
                If (ReferenceEquals(Me.TransactionField, value) <> true) Then
                    Me.TransactionField = value
                    Me.RaisePropertyChanged("Transaction")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A subscriber receives only the property name in PropertyChangedEventArgs and must read
        ''' the property to get the new value; the previous value is not passed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Behaves the same as the raisers in the other two classes: the event is raised after the
        ''' field is written, and it is skipped only when the setter's equality check found no
        ''' change.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
