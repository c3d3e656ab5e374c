' Declares types that MainWindow shares across its partial files. These are a private
' success/label/JSON result, two delegates for Telerik list box changes, and the ControlType enum
' of form control kinds. The reorder delegate passes the whole RadListBox, while the item delegate
' passes a single RadListBoxItem.
Imports Telerik.Windows.Controls

Partial Public Class MainWindow
    Inherits System.Windows.Controls.UserControl

    Private Class ReturnConditionalResult
        Public Property Success As Boolean
        Public Property Label As String
        Public Property Json As String
    End Class

    Public Delegate Sub ControlOrderChangedEventHandler(item As RadListBox)

    ''' <summary>
    ''' Values run from 0 to 37 with no gaps. Any kind saved or compared as a number maps back only
    ''' while these assignments stay unchanged.
    ''' </summary>
    Public Enum ControlType
        formLabel = 0
        input = 1
        textarea = 2
        address = 3
        selectGroup = 4
        checkGroup = 5
        radioGroup = 6
        dateGroup = 7
        password = 8
        image = 9
        editableImage = 10
        docusign = 11
        sketch = 12
        video = 13
        audio = 14
        grid = 15
        calculator = 16
        numeric = 17
        displaytext = 18
        currency = 19
        advancedDrawing = 20
        additionalPhoto = 21
        configurableGrid = 22
        lookupDropdown = 23
        standardLookupDropdown = 24
        subform = 25
        submitButton = 26
        datetime = 27
        time = 28
        document = 29
        documentupload = 30
        multiselectdropdown = 31
        standardmultiselectdropdown = 32
        summarynumeric = 33
        summarytext = 34
        databaseItem = 35
        counter = 36
        formSubmissionHistory = 37
    End Enum

    ''' <summary>
    ''' Passes a single list item, unlike ControlOrderChangedEventHandler, which passes the whole
    ''' list.
    ''' </summary>
    Public Delegate Sub controlItemChangedEventHandler(item As RadListBoxItem)

End Class
