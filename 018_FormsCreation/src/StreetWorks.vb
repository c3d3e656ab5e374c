''' <summary>
''' One row of a street-works export, as CsvImport reads it from the spreadsheet, shows it in its grid,
''' keeps it between sessions (XmlSerializer) and turns it into a filled form for the chosen user.
''' </summary>
Public Class StreetWorks
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Backing fields for the only three properties that raise PropertyChanged; the imported
    ''' columns below are plain auto-properties, so a bound grid does not refresh when code changes
    ''' them.
    ''' </summary>
    Private _userId As Integer
    Private _username As String
    Private _processed As Boolean

    ''' <summary>
    ''' The property names are also the XmlSerializer element names, so renaming one changes the
    ''' stored XML, and a row saved under the old name no longer fills that property.
    ''' </summary>
    Public Property work_reference_number As String
    Public Property street_name As String
    Public Property area_name As String
    Public Property usrn As String
    Public Property highway_authority As String
    Public Property road_category As String
    Public Property works_location As String
    Public Property works_location_description As String
    Public Property works_location_coordinates As String
    Public Property designations_applicable_to_works As String
    Public Property promoter_organisation As String
    Public Property promoter_contact_details As String
    Public Property approved_contractor As String
    Public Property contractor_contact_details As String
    Public Property additional_contact As String
    Public Property additional_contact_number As String
    Public Property additional_contact_email As String
    ''' <summary>
    ''' Dates and times stay as the strings that were read; nothing here parses or checks them.
    ''' </summary>
    Public Property proposed_start_date As String
    Public Property proposed_start_time As String
    Public Property proposed_end_date As String
    Public Property proposed_end_time As String
    Public Property total_works_duration As String
    Public Property activity_type As String
    Public Property description_of_work As String
    Public Property is_an_excavation_required As String
    Public Property works_category As String
    Public Property project_reference_number As String
    Public Property traffic_management_type As String
    Public Property assessment_status As String
    Public Property is_deemed As String
    Public Property footway_closure As String
    Public Property is_lane_rental_applicable As String
    Public Property is_traffic_management_plan_required As String
    Public Property is_environmental_health_notifiable As String
    Public Property is_there_collaborative_working As String
    Public Property permit_conditions As String
    Public Property work_status As String
    Public Property deadline_date As String
    Public Property permit_status As String
    Public Property reasons_for_refusal As String
    Public Property assessment_comments As String
    Public Property status_changed_date As String
    Public Property lane_rental_assessment_outcome_id As String
    Public Property lane_rental_assessment_charges_agreed As String
    Public Property lane_rental_assessment_charge_band As String
    Public Property lane_rental_assessment_chargeable_days As String
    Public Property lane_rental_assessment_additional_details As String
    Public Property permit_reference_number As String
    Public Property assessment_discount As String
    Public Property assessment_discount_reason As String
    Public Property workstream_prefix As String
    Public Property hs2_in_act_limits As String
    Public Property hs2_consultation_requested_response_date As String
    Public Property hs2_highway_exemption As String
    Public Property hs2_is_consent As String
    Public Property hs2_is_consultation As String
    Public Property hs2_acknowledged As String
    Public Property hs2_acknowledged_date_time As String
    Public Property ever_modification_requested As String
    Public Property is_duration_challenged As String
    ''' <summary>
    ''' Unlike the other date columns, actual_start_date and actual_end_date are Date values, and an
    ''' unset one holds Date.MinValue.
    ''' </summary>
    Public Property actual_start_date As Date
    Public Property actual_end_date As Date
    Public Property revoke_reason As String
    Public Property reasonable_period_end_date As String
    Public Property town As String
    ''' <summary>The user the row is assigned to (0 = none yet).</summary>
    Public Property UserId As Integer
        Get
            Return _userId
        End Get
        Set(value As Integer)
            ' The setter notifies on every assignment, even when the value is the same.
            _userId = value
            RaisePropertyChanged("UserId")
        End Set
    End Property

    ''' <summary>
    ''' Set separately from UserId; nothing in this class keeps the two consistent.
    ''' </summary>
    Public Property Username As String
        Get
            Return _username
        End Get
        Set(value As String)
            _username = value
            RaisePropertyChanged("Username")
        End Set
    End Property

    ''' <summary>
    ''' A new row starts unprocessed, because a Boolean defaults to False.
    ''' </summary>
    Public Property Processed As Boolean
        Get
            Return _processed
        End Get
        Set(value As Boolean)
            _processed = value
            RaisePropertyChanged("Processed")
        End Set
    End Property
    ''' <summary>
    ''' In VB, RaiseEvent does nothing when no handler is attached, so rows that are not bound raise
    ''' no error.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name passed in must match the property name exactly, or bindings to that property are
    ''' not updated.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
