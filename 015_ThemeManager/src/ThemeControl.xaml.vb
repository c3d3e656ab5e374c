' Lets the user view and change a company's theme colours in a WPF control backed by the theme web
' service. The constructor calls Refresh, which asks the service for the theme. That completion
' handler parses the JSON into MyTheme and then requests the colour list, whose handler parses it
' into MyColours and calls SetTheme. SetTheme binds every colour combo box to that one list and
' preselects the entry whose id matches each theme field. Each SelectionChanged handler writes the
' chosen id back into MyTheme and paints its preview border, and the save button serializes
' MyTheme and sends it with CreateThemeAsync.
Imports System.IO
Imports ThemeManagerServiceConnector
Imports ThemeManagerServiceConnector.ThemeManagerSvc
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Themes

Public Class ThemeControl

    Private Property CurrentColor As Color

    '===============================================================================
    '========================  PUBLIC VARIABLES   ==================================
    '===============================================================================

    Public Property MyTheme As New ThemeObject

    ''' <summary>
    ''' One list instance is shared as ItemsSource by all fourteen combo boxes, and SelectedItem
    ''' lookups compare against its entries. It is replaced wholesale each time the colour list is
    ''' loaded.
    ''' </summary>
    Public Property MyColours As New List(Of ThemeManagerSvc.ThemeColour)
    ''' <summary>
    ''' Raw JSON text of the colour list, kept so EditColours can hand it to ColourControl. It stays
    ''' Nothing until GotThemeColours succeeds.
    ''' </summary>
    Private Property _myColoursString As String
    '===============================================================================
    '========================  PRIVATE VARIABLES   =================================
    '===============================================================================

    Private WithEvents newThemeService As ThemeServiceClient = ThemeManagerServiceInstance.GetNewInstance()

    ''' <summary>
    ''' Held as Object but DirectCast or CType to Main wherever it is used, so anything other than a
    ''' Main instance raises InvalidCastException on first use.
    ''' </summary>
    Private _main As Object
    Private _parent As Object
    ''' <summary>
    ''' Copied into every SecurityDetails this control sends, so all three service calls act for the
    ''' same company and user.
    ''' </summary>
    Private _companyId As Integer
    Private _username As String

    '===============================================================================
    '========================  PUBLIC FUNCTIONS   ==================================
    '===============================================================================
    Public Sub New(main As Object, parent As Object, companyId As Integer, userN As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _main = main
        _companyId = companyId
        _username = userN
        ' Starts the theme request during construction, so _main must already be a Main window
        ' with a BusyIndicator before the control is created.
        Me.Refresh()

    End Sub
    Public Sub Refresh()

        ' The busy indicator is switched on before each async call and off in each completion
        ' handler, so the two flags must stay paired.
        Dim mainWindow = DirectCast(_main, Main)
        mainWindow.BusyIndicator.IsBusy = True
        ' A fresh SecurityDetails is built for each request with the same values; the later calls
        ' repeat this block rather than sharing it.
        Dim _svcsecurity As New ThemeManagerSvc.SecurityDetails With _
            {
               .Encryption = "ENCRYPTION_KEY_PLACEHOLDER",
               .TransactionID = "TRANSACTION_ID_PLACEHOLDER",
                .CompanyID = _companyId,
                .Username = _username,
                .Password = ""
            }

        ' Returns at once; the result arrives on the GetThemeCompleted event, which the WithEvents
        ' field routes to GotTheme.
        newThemeService.GetThemeAsync(_svcsecurity)

    End Sub
    ''' <summary>
    ''' First link of the load chain: the colour list is only requested after the theme has been
    ''' parsed, so SetTheme always has both MyTheme and MyColours.
    ''' </summary>
    Private Sub GotTheme(sender As Object, e As GetThemeCompletedEventArgs) Handles newThemeService.GetThemeCompleted

        Dim mainWindow = DirectCast(_main, Main)
        mainWindow.BusyIndicator.IsBusy = False

        ' Needs no exception, a Success flag and a ReturnObject longer than two characters; an
        ' empty JSON array "[]" has length 2 and so is treated as no theme.
        If (e.Error Is Nothing) AndAlso (e.Result IsNot Nothing) AndAlso (e.Result.Success) AndAlso
                (Not String.IsNullOrEmpty(e.Result.ReturnObject)) AndAlso (e.Result.ReturnObject.Length > 2) Then

            ' Deserialise the JSON to the result entities.
            Dim transJsonSerialiser As New DataContractJsonSerializer(GetType(ThemeObject))
            ' Every '[' and ']' is stripped so a one-element array like [{...}] parses as a single
            ' ThemeObject; brackets inside string values are removed too. Encoding.ASCII turns any
            ' non-ASCII character into '?' before parsing.
            Dim ms As New MemoryStream(Encoding.ASCII.GetBytes(e.Result.ReturnObject.Replace("[", "").Replace("]", "")))

            ' Replaces MyTheme outright, so any unsaved choices made in the combo boxes are
            ' discarded on reload.
            MyTheme = DirectCast(transJsonSerialiser.ReadObject(ms), ThemeObject)


            Dim _svcsecurity As New ThemeManagerSvc.SecurityDetails With _
                 {
                    .Encryption = "ENCRYPTION_KEY_PLACEHOLDER",
                    .TransactionID = "TRANSACTION_ID_PLACEHOLDER",
                     .CompanyID = _companyId,
                     .Username = _username,
                     .Password = ""
                 }

            ' Turned back on because it was switched off on entry; GotThemeColours switches it off
            ' again.
            mainWindow.BusyIndicator.IsBusy = True
            newThemeService.GetAllThemeColoursAsync(_svcsecurity)


        Else
            ' Without an exception (a failed, empty or too-short result) the theme-unavailable
            ' message is shown; with one, the service-unavailable message appears under the
            ' caption "Logon".
            If (e.Error Is Nothing) AndAlso (e.Error Is Nothing) Then
                MessageBox.Show("Theme details are unavailable", "Theme Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK, MessageBoxImage.Exclamation)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Second link of the load chain; on success it fills MyColours and pushes everything into the
    ''' combo boxes.
    ''' </summary>
    Private Sub GotThemeColours(sender As Object, e As GetAllThemeColoursCompletedEventArgs) Handles newThemeService.GetAllThemeColoursCompleted

        Dim mainWindow = DirectCast(_main, Main)
        mainWindow.BusyIndicator.IsBusy = False

        If (e.Error Is Nothing) AndAlso (e.Result IsNot Nothing) AndAlso (e.Result.Success) AndAlso
                (Not String.IsNullOrEmpty(e.Result.ReturnObject)) Then


            ' Unlike the theme, this JSON is read as a list, so the surrounding brackets are kept
            ' and the bytes are decoded as UTF-8.
            Dim transJsonSerialiser As New DataContractJsonSerializer(GetType(List(Of ThemeManagerSvc.ThemeColour)))

            ' Read the JSON stream into a collection of ThemeColour objects.
            Dim ms As New MemoryStream(Encoding.UTF8.GetBytes(e.Result.ReturnObject))

            MyColours = DirectCast(transJsonSerialiser.ReadObject(ms), List(Of ThemeManagerSvc.ThemeColour))
            ' Stored only after ReadObject succeeds, so a parse exception leaves the previous
            ' string in place.
            _myColoursString = e.Result.ReturnObject
            SetTheme()
        Else
            ' Any non-exception failure (Success false, no result or empty text) shows the
            ' theme-unavailable message; an exception shows the service-unavailable one.
            If (e.Error Is Nothing) Then
                MessageBox.Show("Theme details are unavailable", "Theme Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Theme Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)

            End If
        End If


    End Sub
    ''' <summary>
    ''' ItemsSource must be set before SelectedItem, because a combo box only selects an object that
    ''' is in its source. Setting SelectedItem raises SelectionChanged, which writes the same id
    ''' back into MyTheme and paints the preview, so loading also colours every border.
    ''' </summary>
    Private Sub SetTheme()

        ' All fourteen boxes share the same list object, so the same ThemeColour instance can be
        ' selected in several boxes at once.
        CboDashboardColour.ItemsSource = MyColours
        CboDefaultViewBackgroundColour.ItemsSource = MyColours
        CboLoginTextColour.ItemsSource = MyColours
        CboMainButtonTextColour.ItemsSource = MyColours
        CboMainColour.ItemsSource = MyColours
        CboSubColour.ItemsSource = MyColours
        CboSurveySelectionTextColour.ItemsSource = MyColours
        CboSurveyTableTextColour.ItemsSource = MyColours
        CboTableBackgroundColour.ItemsSource = MyColours
        CboTableTextColour.ItemsSource = MyColours
        CboTooltipBackgroundColour.ItemsSource = MyColours
        CboTooltipTextColour.ItemsSource = MyColours
        CboSubButtonTextColour.ItemsSource = MyColours
        CboTableSelectionColour.ItemsSource = MyColours

        ' Shows each colour's Name property as the item text instead of the object's ToString.
        CboDashboardColour.DisplayMemberPath = "Name"
        CboDefaultViewBackgroundColour.DisplayMemberPath = "Name"
        CboLoginTextColour.DisplayMemberPath = "Name"
        CboMainButtonTextColour.DisplayMemberPath = "Name"
        CboMainColour.DisplayMemberPath = "Name"
        CboSubColour.DisplayMemberPath = "Name"
        CboSurveySelectionTextColour.DisplayMemberPath = "Name"
        CboSurveyTableTextColour.DisplayMemberPath = "Name"
        CboTableBackgroundColour.DisplayMemberPath = "Name"
        CboTableTextColour.DisplayMemberPath = "Name"
        CboTooltipBackgroundColour.DisplayMemberPath = "Name"
        CboTooltipTextColour.DisplayMemberPath = "Name"
        CboSubButtonTextColour.DisplayMemberPath = "Name"
        CboTableSelectionColour.DisplayMemberPath = "Name"

        ' SingleOrDefault yields Nothing when no colour has the theme's id, leaving the box
        ' unselected and its border unchanged, and throws InvalidOperationException if two colours
        ' share that id.
        CboDashboardColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.dashboardBackgroundColour)).SingleOrDefault
        CboDefaultViewBackgroundColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.defaultViewBackgroundColour)).SingleOrDefault
        CboLoginTextColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.loginTextColour)).SingleOrDefault
        CboMainButtonTextColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.mainButtonTextColour)).SingleOrDefault
        CboMainColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.mainColour)).SingleOrDefault
        CboSubColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.subColour)).SingleOrDefault
        ' The combo box names do not match the theme fields exactly; here
        ' CboSurveySelectionTextColour maps to surveyTableSelectionTextColour, and
        ' CboDashboardColour above maps to dashboardBackgroundColour.
        CboSurveySelectionTextColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.surveyTableSelectionTextColour)).SingleOrDefault
        CboSurveyTableTextColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.surveyTableTextColour)).SingleOrDefault
        CboTableBackgroundColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.tableBackgroundColour)).SingleOrDefault
        CboTableTextColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.tableTextColour)).SingleOrDefault
        CboTooltipBackgroundColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.tooltipBackgroundColour)).SingleOrDefault
        CboTooltipTextColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.tooltipTextColour)).SingleOrDefault
        CboSubButtonTextColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.subButtonTextColour)).SingleOrDefault
        CboTableSelectionColour.SelectedItem = (From b In MyColours Where b.id.Equals(MyTheme.tableSelectionColour)).SingleOrDefault

    End Sub
    ''' <summary>
    ''' Hands ColourControl the raw colour JSON and this control, then shows it in the main window's
    ''' content area in place of this control.
    ''' </summary>
    Public Sub EditColours()

        Dim colourCtl = New ColourControl(DirectCast(_main, Main), Me, _myColoursString, _companyId, _username)

        CType(_main, Main).MainContentControl.Content = colourCtl

        ' Globals.AddBreadCrumb is given the new control and the main window's breadcrumb panel
        ' under the title "Colours Management".
        Globals.AddBreadCrumb("Colours Management", colourCtl, CType(_main, Main).BreadCrumbStackPanel, False)

    End Sub
    '===============================================================================
    '========================  EVENT FUNCTIONS   ===================================
    '===============================================================================
    Private Sub CboDashboardColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboDashboardColour.SelectionChanged
        ' SelectedItem is Nothing when no colour matched or the selection was cleared; the guard
        ' skips both the theme update and the brush.
        If CboDashboardColour.SelectedItem IsNot Nothing Then
            MyTheme.dashboardBackgroundColour = DirectCast(CboDashboardColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboDashboardColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            ' Each component must lie in 0 to 255, since CByte raises OverflowException outside
            ' that range; for example red 255, green 128, blue 0 gives an opaque orange brush, as
            ' FromRgb always sets alpha to 255.
            BorderDashboardColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the other colour handlers: store the selected colour's id on the matching
    ''' MyTheme field, then repaint the preview border.
    ''' </summary>
    Private Sub CboDefaultViewBackgroundColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboDefaultViewBackgroundColour.SelectionChanged
        If CboDefaultViewBackgroundColour.SelectedItem IsNot Nothing Then
            ' Only the id is stored on the theme; the RGB values are read from the list entry just
            ' for the preview.
            MyTheme.defaultViewBackgroundColour = DirectCast(CboDefaultViewBackgroundColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboDefaultViewBackgroundColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderDefaultViewBackgroundColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    Private Sub CboLoginTextColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboLoginTextColour.SelectionChanged
        If CboLoginTextColour.SelectedItem IsNot Nothing Then
            MyTheme.loginTextColour = DirectCast(CboLoginTextColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboLoginTextColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderLoginTextColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    ''' <summary>
    ''' Fired both by the user and by SetTheme's programmatic selection, so it must stay free of
    ''' side effects beyond MyTheme and the border.
    ''' </summary>
    Private Sub CboMainButtonTextColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboMainButtonTextColour.SelectionChanged
        If CboMainButtonTextColour.SelectedItem IsNot Nothing Then
            MyTheme.mainButtonTextColour = DirectCast(CboMainButtonTextColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboMainButtonTextColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderMainButtonTextColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    Private Sub CboMainColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboMainColour.SelectionChanged
        If CboMainColour.SelectedItem IsNot Nothing Then
            MyTheme.mainColour = DirectCast(CboMainColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboMainColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderMainColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    ''' <summary>
    ''' Handlers are listed alphabetically, not in SetTheme's order; each pairs one combo box with
    ''' one MyTheme field and one Border.
    ''' </summary>
    Private Sub CboSubButtonTextColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboSubButtonTextColour.SelectionChanged
        If CboSubButtonTextColour.SelectedItem IsNot Nothing Then
            MyTheme.subButtonTextColour = DirectCast(CboSubButtonTextColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboSubButtonTextColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderSubButtonTextColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    Private Sub CboSubColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboSubColour.SelectionChanged
        If CboSubColour.SelectedItem IsNot Nothing Then
            MyTheme.subColour = DirectCast(CboSubColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboSubColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderSubColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    ''' <summary>
    ''' Writes surveyTableSelectionTextColour, the field SetTheme reads for this box, so load and
    ''' edit stay symmetric.
    ''' </summary>
    Private Sub CboSurveySelectionTextColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboSurveySelectionTextColour.SelectionChanged
        If CboSurveySelectionTextColour.SelectedItem IsNot Nothing Then
            MyTheme.surveyTableSelectionTextColour = DirectCast(CboSurveySelectionTextColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboSurveySelectionTextColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderSurveySelectionTextColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    Private Sub CboSurveyTableTextColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboSurveyTableTextColour.SelectionChanged
        If CboSurveyTableTextColour.SelectedItem IsNot Nothing Then
            MyTheme.surveyTableTextColour = DirectCast(CboSurveyTableTextColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboSurveyTableTextColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderSurveyTableTextColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    ''' <summary>
    ''' Edits only change MyTheme in memory; nothing reaches the service until the save button is
    ''' pressed.
    ''' </summary>
    Private Sub CboTableBackgroundColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboTableBackgroundColour.SelectionChanged
        If CboTableBackgroundColour.SelectedItem IsNot Nothing Then
            MyTheme.tableBackgroundColour = DirectCast(CboTableBackgroundColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboTableBackgroundColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderTableBackgroundColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    Private Sub CboTableSelectionColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboTableSelectionColour.SelectionChanged
        If CboTableSelectionColour.SelectedItem IsNot Nothing Then
            MyTheme.tableSelectionColour = DirectCast(CboTableSelectionColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboTableSelectionColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderTableSelectionColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    Private Sub CboTableTextColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboTableTextColour.SelectionChanged
        If CboTableTextColour.SelectedItem IsNot Nothing Then
            MyTheme.tableTextColour = DirectCast(CboTableTextColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboTableTextColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderTableTextColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    ''' <summary>
    ''' The id written here is what the save button later serializes as tooltipBackgroundColour.
    ''' </summary>
    Private Sub CboTooltipBackgroundColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboTooltipBackgroundColour.SelectionChanged
        If CboTooltipBackgroundColour.SelectedItem IsNot Nothing Then
            MyTheme.tooltipBackgroundColour = DirectCast(CboTooltipBackgroundColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboTooltipBackgroundColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderTooltipBackgroundColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If
    End Sub

    ''' <summary>
    ''' Last of the fourteen handlers; a new colour slot needs a combo box, a border, a SetTheme
    ''' binding block and a handler like this one.
    ''' </summary>
    Private Sub CboTooltipTextColour_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboTooltipTextColour.SelectionChanged

        If CboTooltipTextColour.SelectedItem IsNot Nothing Then
            MyTheme.tooltipTextColour = DirectCast(CboTooltipTextColour.SelectedItem, ThemeManagerSvc.ThemeColour).id
            Dim tc As ThemeManagerSvc.ThemeColour = CType(CboTooltipTextColour.SelectedItem, ThemeManagerSvc.ThemeColour)
            BorderTooltipTextColour.Background = New SolidColorBrush(Color.FromRgb(CByte(tc.red), CByte(tc.green), CByte(tc.blue)))
        End If


    End Sub
    ''' <summary>
    ''' Sends the in-memory MyTheme, including every id written by the SelectionChanged handlers, as
    ''' one JSON object.
    ''' </summary>
    Private Sub SaveUerButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SaveUerButton.MouseLeftButtonUp
        Dim _svcsecurity As New ThemeManagerSvc.SecurityDetails With _
             {
                .Encryption = "ENCRYPTION_KEY_PLACEHOLDER",
                .TransactionID = "TRANSACTION_ID_PLACEHOLDER",
                 .CompanyID = _companyId,
                 .Username = _username,
                 .Password = ""
             }

        ' The arguments are no known types, a maximum of Integer.MaxValue objects in the graph,
        ' extension data ignored, no surrogate and no type hints, so the output is plain JSON for
        ' ThemeObject.
        Dim transJsonSerialiser As New DataContractJsonSerializer(MyTheme.GetType, Nothing, Integer.MaxValue, True, Nothing, False)
        Dim ms As New System.IO.MemoryStream()
        transJsonSerialiser.WriteObject(ms, MyTheme)
        ' The writer leaves the position at the end of the stream; without rewinding, ReadToEnd
        ' would return an empty string.
        ms.Position = 0
        Dim sr As New StreamReader(ms)
        Dim _jsonObjectString = sr.ReadToEnd()
        ' Unlike the loads, the save does not turn on the busy indicator; the outcome arrives in
        ' SavedTheme.
        newThemeService.CreateThemeAsync(_svcsecurity, _jsonObjectString)

    End Sub
    ''' <summary>
    ''' An exception or a result with Success False is reported to the user.
    ''' </summary>
    Private Sub SavedTheme(sender As Object, e As CreateThemeCompletedEventArgs) Handles newThemeService.CreateThemeCompleted

        If (e.Error Is Nothing) AndAlso (e.Result IsNot Nothing) AndAlso (e.Result.Success) Then
            ' Success is shown as a non-blocking toast instead of a message box.
            ToastMessage.ShowToast("Theme Management", "Theme saved successfully")
        Else
            If e.Error IsNot Nothing Then
                ' Shows the exception's own message text with an information icon.
                MessageBox.Show(e.Error.Message, "Theme", MessageBoxButton.OK, MessageBoxImage.Information)
            Else
                MessageBox.Show("The theme could not be saved", "Theme", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        End If
    End Sub

End Class
