''' <summary>
''' A data holder for one form control, covering its identity, label, defaults, validation flags,
''' visibility, value and date limits, photo counts, colour and permission settings. Nested classes
''' describe the pieces that hang off a control: child items, grid rows and columns, calculations,
''' lookup entries and form or document details. There are no methods, and every member is an
''' auto-property that other code sets and reads. Every collection is created with its instance, so
''' a new object starts with empty lists rather than Nothing.
''' </summary>
Public Class ControlsClass


    Public Property Id As String
    Public Property type As String
    Public Property label As String
    Public Property default_value As String
    Public Property hasDefault As Boolean
    Public Property order As String
    ''' <summary>
    ''' Starts at -1 instead of the Integer default of 0, so an unset value can be told apart from
    ''' one set to 0.
    ''' </summary>
    Public Property tabsBasedUponId As Integer = -1
    ''' <summary>
    ''' Held as a String here, while the grid classes below hold their required flag as a Boolean.
    ''' </summary>
    Public Property [required] As String
    Public Property showGridRow As String
    Public Property observableGridRow As String
    Public Property security As String
    Public Property isWarning As Boolean
    Public Property clearAfterSubmission As Boolean
    Public Property preventSubmission As Boolean
    Public Property defaultDateTime As Boolean
    Public Property includeIfHidden As Boolean
    Public Property includeImages As Boolean
    Public Property includeColour As Boolean
    Public Property isBarcode As Boolean
    Public Property bulkCopy As Boolean
    Public Property includeLogicIfHidden As Boolean
    ''' <summary>
    ''' The brackets let the keyword Option serve as a property name. Typed as Object, it can hold
    ''' any value, and it starts as a bare New Object rather than Nothing.
    ''' </summary>
    Public Property [option] As Object = New Object
    Public Property child As New List(Of ChildControls)
    ''' <summary>
    ''' Starts empty along with formSubmissionHistoryItemsTitles on the next line, and nothing here
    ''' keeps the two lists the same length.
    ''' </summary>
    Public Property formSubmissionHistoryItems As New List(Of Integer)
    Public Property formSubmissionHistoryItemsTitles As New List(Of String)
    Public Property inputValidation As Boolean
    Public Property inputValidationType As String
    Public Property currencyConversion As Boolean
    Public Property rule As Integer
    Public Property isReadOnly As Boolean

    Public Property summary As String
    Public Property additionalItem As Integer
    Public Property ref As String
    Public Property tooltip As String = ""


    Public Property UseUserPermissions As Boolean
    ''' <summary>
    ''' Created empty, so the group list can be enumerated even when UseUserPermissions is False.
    ''' </summary>
    Public Property UserGroupIds As List(Of Integer) = New List(Of Integer)

    Public Property DataSetName As String
    Public Property DataTableID As Integer
    Public Property TableName As String
    Public Property LocationID As Integer
    Public Property MetaData As String
    Public Property MetaDataBack As String
    Public Property RemoveFormCondition As String
    ''' <summary>
    ''' Holds IDs as Double, unlike the Integer lists above.
    ''' </summary>
    Public Property WarningConditionIDs As List(Of Double) = New List(Of Double)

    Public Property counterCheck As Integer

    Public Property defaultCurrency As String

    Public Property defaultVisibility As String

    Public Property HasLimits As Boolean

    Public Property ShowGps As Boolean


    ''' <summary>
    ''' When HasLimits is unset, this and MaximumValue keep their Double default of 0.
    ''' </summary>
    Public Property MiniumumValue As Double

    Public Property MaximumValue As Double

    Public Property ConditionalHide As Boolean

    Public Property IncludeDateRestriction As Boolean

    ''' <summary>
    ''' Date properties cannot be Nothing, so an unset MinDate, MaxDate, StartDate or EndDate holds
    ''' the Date type's default value.
    ''' </summary>
    Public Property MinDate As Date

    Public Property MaxDate As Date
    Public Property RestrictToPastDates As Boolean

    Public Property RestrictToFutureDates As Boolean

    Public Property UserID As Boolean

    Public Property ShowFilledFormID As Boolean

    Public Property UseColumnNames As Boolean

    Public Property DefaultHide As Boolean

    Public Property StartDate As Date


    Public Property EndDate As Date

    Public Property MainToGrid As Boolean

    Public Property PhotoMax As Integer

    Public Property PhotoMin As Integer

    Public Property ColumnNames As List(Of String) = New List(Of String)

    Public Property CameraOnly As Boolean

    Public Property IgnoreTheme As Boolean

    Public Property CustomColour As Boolean

    Public Property CustomColourValue As String


    'for edit / save functionality, check if we can edit this form control
    Public Property EditOnly As Boolean


    ''' <summary>
    ''' Describes a form. form_fields is typed Object, so it accepts any shape of field data.
    ''' </summary>
    Public Class FormDetails
        Public Property form_id As Integer

        Public Property form_parent_id As Integer
        Public Property label As String

        Public Property type As String


        Public Property form_fields As Object


    End Class


    ''' <summary>
    ''' The item type for the child lists of both ControlsClass and GridColumns.
    ''' </summary>
    Public Class ChildControls

        Public Property type As String
        Public Property label As String

        Public Property order As String
        Public Property image As String

        Public Property colour As String
    End Class

    ''' <summary>
    ''' Identifies a document by its number, name and description.
    ''' </summary>
    Public Class DocumentDetails

        Public Property DocumentId As Integer
        Public Property DocumentName As String
        Public Property Description As String
    End Class

    ''' <summary>
    ''' Describes one grid row. Here required is a Boolean.
    ''' </summary>
    Public Class GridItems


        Public Property title As String
        Public Property name As String
        Public Property [required] As Boolean
    End Class

    ''' <summary>
    ''' The option property is created as an OptionGrid with each column, so its nested lookup list
    ''' is ready to read without a null check.
    ''' </summary>
    Public Class GridColumns
        Public Property id As Double
        Public Property title As String
        Public Property name As String
        Public Property [option] As New OptionGrid
        Public Property child As New List(Of ChildControls)
        Public Property type As String
        Public Property sum As Boolean
        Public Property rule As Integer
        Public Property hasFormula As Boolean
        Public Property formula As String
        Public Property observableGridRow As String
        Public Property rounded As Integer
        Public Property output As String
        Public Property [required] As Boolean
        Public Property imageCount As Integer
        Public Property isReadOnly As Boolean
    End Class

    ''' <summary>
    ''' Pairs two labels with an operation and a result label. The rows list starts empty.
    ''' </summary>
    Public Class Calc
        Public Property label1 As String
        Public Property label2 As String
        Public Property result_label As String
        Public Property operation As String
        Public Property rows As New List(Of String)
    End Class

    ''' <summary>
    ''' Holds a grid's row and column definitions along with tab, currency and row-editing flags.
    ''' Both lists start empty.
    ''' </summary>
    Public Class optionList

        Public Property grid_Rows As New List(Of GridItems)
        Public Property grid_Columns As New List(Of GridColumns)
        Public Property tab_id As String
        Public Property accept As Boolean
        Public Property currency As String
        Public Property changeCurr As Boolean

        Public Property addRows As Boolean
        Public Property preventDeleting As Boolean
    End Class

    ''' <summary>
    ''' Pairs a currency string with lookup entries. Both this class and OptionForLookupDDL wrap a
    ''' List(Of ListOfLookupObj).
    ''' </summary>
    Public Class OptionGrid
        Public Property currency As String
        Public Property [option] As New List(Of ListOfLookupObj)
    End Class

    Public Class OptionForLookupDDL

        Public Property [option] As New List(Of ListOfLookupObj)

    End Class

    ''' <summary>
    ''' A lookup entry with three string fields.
    ''' </summary>
    Public Class ListOfLookupObj
        Public Property info1 As String
        Public Property info2 As String
        Public Property info3 As String
    End Class




End Class
