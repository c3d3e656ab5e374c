Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc

''' <summary>
''' Module-level members are shared by the whole application. The fields hold user, company,
''' currency and status data that the helpers below read. The helpers build breadcrumb navigation,
''' transaction hashes, contrast colours and duration text.
''' </summary>
Module Globals
    ''' <summary>
    ''' Handler that AddBreadCrumb attaches to every breadcrumb button; the button's Tag holds the
    ''' content object it restores. The button must sit somewhere under a Main window, because the
    ''' loop climbs Parent until it finds one and has no other exit.
    ''' </summary>
    Private Sub BreadCrumbClick(sender As Object, e As RoutedEventArgs)
        Dim parent As Object = sender.parent
        Dim stackpanel As StackPanel = sender.parent
        Do Until TypeOf parent Is Main
            parent = parent.parent
        Loop
        ' Clicking the crumb for the content already shown does nothing, so no confirmation
        ' appears.
        If CType(parent, Main).MainContentControl.Content Is sender.tag Then Exit Sub
        If MsgBox("Are you sure you want to exit without saving?", vbQuestion + vbYesNo, "Exit") = MsgBoxResult.Yes Then
            CType(parent, Main).MainContentControl.Content = sender.tag
            CType(parent, Main).RaiseCheckButtons()
            ' Trims every crumb after the clicked one, so the trail ends at the content now
            ' displayed.
            RemoveBreadCrumbs(sender.Tag, stackpanel)
        End If

    End Sub
    Public Enum DateType
        Days
        Weeks
        Months
        Years
    End Enum

    Public Enum TimeType
        Seconds
        Minutes
        Hours
    End Enum

    Public Property MyDepartmentGroups As New List(Of Integer)
    Public Property Currencies As ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails)
    Public CompanyId As Integer
    Public DefaultInstanceStatusID As Integer
    Public UserId As Integer
    Public UserName As String
    Public Password As String
    Public UserCredentials As UserManagementServiceConnector.UserManagementSvc.UserClass
    ''' <summary>
    ''' InstanceStatuses and FormStatuses are the lookup tables for the colour and name functions
    ''' below; they start empty, so lookups return defaults until they are filled.
    ''' </summary>
    Public InstanceStatuses As New List(Of InstanceFormStatus)
    Public FormStatuses As New List(Of FilledFormStatus)
    Public Property TransactionUserName As String
    Public Property TransactionPassword As String
    Public Property TransactionId As String
    Public Property Encrypt As String
    Public NumericZeroDecimalPlaces As New List(Of Integer)
    Public Property EaCertificateNo As String
    Public Property FormLoaded As Boolean
    Public Property LoadingSummaries As Boolean
    Public IntegratedList As New ObservableCollection(Of IntegrationResult)
    Public Property CurrentAssessorId As String


    ''' <summary>
    ''' Remembers the last timestamp handed out, so TransactionId values strictly increase within
    ''' this process.
    ''' </summary>
    Private lastTransactionTime As Date

    ''' <summary>
    ''' Sets TransactionId and Encrypt together; callers read both after this call.
    ''' </summary>
    Sub GetTransactionAndEncryption(userName As String, password As String)
        Dim transactionTime As Date = Date.Now
        ' A call in the same millisecond as the previous one, or after the clock moves back, gets
        ' the previous time plus 1 ms; e.g. a second call at 12:00:00.500 after one stamped
        ' 12:00:00.500 is stamped 12:00:00.501.
        If transactionTime < lastTransactionTime.AddMilliseconds(1) Then transactionTime = lastTransactionTime.AddMilliseconds(1)
        lastTransactionTime = transactionTime
        ' Seventeen digits from year down to milliseconds; the invariant culture keeps digits and
        ' calendar fixed whatever the user settings.
        TransactionId = transactionTime.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture)
        ' The hash input is user name, password and transaction id joined with no separator.
        Encrypt = Encrip(String.Format("{0}{1}{2}", userName, password, TransactionId))
    End Sub
    ''' <summary>
    ''' Returns the MD5 digest of the UTF-8 bytes of the input as hex text.
    ''' </summary>
    Public Function Encrip(strData As String) As String
        Dim md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
        Dim buff() As Byte = Encoding.UTF8.GetBytes(strData)
        Dim hash() As Byte = md5.ComputeHash(buff)
        Return ByteArrayToString(hash)
    End Function
    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, then the whole string is lowercased, so a
    ''' 16-byte MD5 digest yields 32 lowercase characters.
    ''' </summary>
    Private Function ByteArrayToString(ByVal arrInput() As Byte) As String
        Dim sb As New StringBuilder(arrInput.Length)
        For i As Integer = 0 To arrInput.Length - 1
            sb.Append(arrInput(i).ToString("X2"))
        Next
        Return sb.ToString.ToLower
    End Function
    ''' <summary>
    ''' Matches word fragments without their first letter, so "Hours" and "hour", "Days" and "day"
    ''' all match through "our" and "ay". The test is a case-sensitive substring search anywhere in
    ''' the input, and Nothing input throws.
    ''' </summary>
    Public Function DoesContainTimeText(ByVal input As String) As Boolean
        If (input.Contains("our") Or input.Contains("ay") Or input.Contains("inut") Or input.Contains("econd") Or input.Contains("ear") Or input.Contains("eek") Or input.Contains("onth")) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Appends a button whose Tag is the content object that BreadCrumbClick will restore;
    ''' afterwards Main re-evaluates its buttons.
    ''' </summary>
    Public Sub AddBreadCrumb(name As String, newObject As Object, stackPanel As StackPanel, isFirst As Boolean)
        ''create new breadcrumb
        Dim bread As New Button
        bread.Content = name
        bread.Background = New SolidColorBrush(Colors.Transparent)
        bread.FontWeight = FontWeights.ExtraBold
        bread.BorderThickness = New Thickness(0)
        bread.Cursor = Cursors.Hand
        AddHandler bread.Click, AddressOf BreadCrumbClick
        bread.Tag = newObject
        Dim indicator As New TextBlock With {
            .Text = ">",
            .VerticalAlignment = VerticalAlignment.Center,
            .Foreground = New SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218)),
            .FontWeight = FontWeights.Heavy,
            .FontSize = 14
    }
        ' Only the first crumb has no ">" before it, which keeps the panel in the pattern button,
        ' ">", button, … that RemoveBreadCrumb relies on.
        If Not isFirst Then stackPanel.Children.Add(indicator)
        stackPanel.Children.Add(bread)

        ''Get Main Object
        Dim mainParent As Object = stackPanel.Parent
        ' Same upward walk as in BreadCrumbClick; the panel must be hosted under Main.
        Do Until TypeOf mainParent Is Main
            mainParent = mainParent.parent
        Loop
        CType(mainParent, Main).RaiseCheckButtons()
    End Sub
    ''' <summary>
    ''' Drops the last crumb together with its "&gt;" separator.
    ''' </summary>
    Public Sub RemoveBreadCrumb(stackPanel As StackPanel)
        Try
            ' With fewer than two children RemoveRange throws; the Catch then leaves the panel
            ' unchanged and skips RaiseCheckButtons.
            stackPanel.Children.RemoveRange(stackPanel.Children.Count - 2, 2)
            Dim mainParent As Object = stackPanel.Parent
            Do Until TypeOf mainParent Is Main
                mainParent = mainParent.parent
            Loop
            CType(mainParent, Main).RaiseCheckButtons()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps every child up to and including the first button whose Tag is the same object
    ''' reference as sender, and removes the rest. Example: children A, &gt;, B, &gt;, C with B's
    ''' content as sender; B is at index 2, so RemoveRange(3, 2) leaves A, &gt;, B.
    ''' </summary>
    Public Sub RemoveBreadCrumbs(sender As Object, stackpanel As StackPanel)
        For i As Integer = 0 To stackpanel.Children.Count - 1
            If TypeOf (stackpanel.Children(i)) Is Button Then
                If CType(stackpanel.Children(i), Button).Tag Is sender Then
                    stackpanel.Children.RemoveRange(i + 1, stackpanel.Children.Count - (i + 1))
                    ' Returns as soon as a match is found, so the Main lookup and
                    ' RaiseCheckButtons below run only when no button matches.
                    Exit Sub
                End If
            End If
        Next
        Dim mainParent As Object = stackpanel.Parent
        Do Until TypeOf mainParent Is Main
            mainParent = mainParent.parent
        Loop
        CType(mainParent, Main).RaiseCheckButtons()
    End Sub

    ''' <summary>
    ''' Changes the caller's variable through ByRef; each Replace runs over the whole string in the
    ''' order written.
    ''' </summary>
    Public Sub EscapeSpecialCharacters(ByRef inputString As String)
        inputString = inputString.Replace("Â", "")
        inputString = inputString.Replace("â‚¬", "€")
        inputString = inputString.Replace("â„¢", "™")
        inputString = inputString.Replace("Â©", "©")
        inputString = inputString.Replace("Â®", "®")
    End Sub

    Public Function ReturnStatusTextColour(FormationColor As FormationColor) As Color
        ' Weighted sum of the channels scaled to 0–255. The / operator gives a Double, which is
        ' rounded when assigned to Integer. Example: blue (0,0,255) gives 29, under 128, so white
        ' text; yellow (255,255,0) gives 226, so black text.
        Dim brightness As Integer = ((FormationColor.Red * 299) + (FormationColor.Green * 587) + (FormationColor.Blue * 114)) / 1000
        Dim textColor As Color
        If brightness < 128 Then 'Dark
            textColor = Colors.White
        Else
            textColor = Colors.Black
        End If
        Return textColor
    End Function
    ''' <summary>
    ''' Same brightness rule, taking a WPF Color.
    ''' </summary>
    Public Function ReturnStatusTextColour(Color As Color) As Color
        Dim brightness As Integer = ((Color.R * 299) + (Color.G * 587) + (Color.B * 114)) / 1000
        Dim textColor As Color
        If brightness < 128 Then 'Dark
            textColor = Colors.White
        Else
            textColor = Colors.Black
        End If
        Return textColor
    End Function
    ''' <summary>
    ''' Same rule, returning a new brush rather than a colour.
    ''' </summary>
    Public Function ReturnStatusTextColour(solidColorBrush As SolidColorBrush) As SolidColorBrush
        Dim brightness As Integer = ((solidColorBrush.Color.R * 299) + (solidColorBrush.Color.G * 587) + (solidColorBrush.Color.B * 114)) / 1000
        Dim textColor As New SolidColorBrush
        If brightness < 128 Then 'Dark
            textColor.Color = Colors.White
        Else
            textColor.Color = Colors.Black
        End If
        Return textColor
    End Function

    ''' <summary>
    ''' Looks up the status colour in FormStatuses; the first matching ID wins and alpha is forced
    ''' to 255. With no match the default Color is returned, with all channels zero, which is fully
    ''' transparent.
    ''' </summary>
    Public Function GetFormStatusColour(ByVal StatusID As Integer) As Color
        Dim newcolor As Color
        For Each FormStatus As FilledFormStatus In FormStatuses
            If StatusID = FormStatus.FrmFilledStatusID Then
                newcolor = New Color() With {
                    .R = FormStatus.StatusColor.Red,
                    .G = FormStatus.StatusColor.Green,
                    .B = FormStatus.StatusColor.Blue,
                    .A = 255
                }
                Return newcolor
            End If
        Next
        Return newcolor
    End Function
    ''' <summary>
    ''' Same lookup against a list the caller supplies instead of FormStatuses.
    ''' </summary>
    Public Function GetFormStatusColour(ByVal StatusID As Integer, creatorFormStatuses As List(Of FilledFormStatus)) As Color
        Dim newcolor As Color
        For Each FormStatus As FilledFormStatus In creatorFormStatuses
            If StatusID = FormStatus.FrmFilledStatusID Then
                newcolor = New Color() With {
                    .R = FormStatus.StatusColor.Red,
                    .G = FormStatus.StatusColor.Green,
                    .B = FormStatus.StatusColor.Blue,
                    .A = 255
                }
                Return newcolor
            End If
        Next
        Return newcolor
    End Function

    ''' <summary>
    ''' Same lookup over InstanceStatuses, keyed on the instance status ID.
    ''' </summary>
    Public Function GetInstanceStatusColour(ByVal StatusID As Integer) As Color
        Dim newcolor As Color
        For Each InstanceStatus As InstanceFormStatus In InstanceStatuses
            If StatusID = InstanceStatus.FrmInstanceStatusID Then
                newcolor = New Color() With {
                    .R = InstanceStatus.StatusColor.Red,
                    .G = InstanceStatus.StatusColor.Green,
                    .B = InstanceStatus.StatusColor.Blue,
                    .A = 255
                }
                Return newcolor
            End If
        Next
        Return newcolor
    End Function

    ''' <summary>
    ''' Returns the first matching status name, or an empty string when the ID is not in
    ''' FormStatuses.
    ''' </summary>
    Public Function GetFormStatusName(statusID As Integer) As String
        Dim name As String = ""
        For Each FormStatus As FilledFormStatus In FormStatuses
            If statusID = FormStatus.FrmFilledStatusID Then
                name = FormStatus.StatusName
                Exit For
            End If
        Next
        Return name
    End Function

    ''' <summary>
    ''' Formats a day count as text. Days and Weeks force those units, and Months splits into
    ''' months, weeks and days. Any other type, including Years, chooses the largest unit that fits.
    ''' Every piece ends with a space, so results carry a trailing space.
    ''' </summary>
    Public Function GetDisplayDate(days As Integer, type As DateType) As String
        Dim displayDate As String = ""
        Dim daysPerWeek As Integer = 7
        ' Average month length, used with Math.Floor; leftover fractional days are rounded when
        ' stored back into the Integer days.
        Dim daysPerMonth As Double = 30.4368
        Dim daysPerYear As Double = 365.25
        Dim day As String = " day "
        Dim week As String = " week "
        Dim month As String = " month "
        Dim year As String = " year "
        If type = DateType.Days Then
            If days <> 1 Then day = " days "
            displayDate = days & day
        ElseIf type = DateType.Weeks Then
            ' Example: 17 days gives 2 weeks with 3 left, "2 weeks and 3 days ".
            Dim numWeeks As Integer = Math.Floor(days / daysPerWeek)
            days = days - (numWeeks * daysPerWeek)
            If numWeeks <> 1 Then
                week = " weeks "
            End If
            displayDate = numWeeks & week
            If days <> 1 Then
                day = " days "
            End If
            If days > 0 Then
                displayDate = displayDate & "and " & days & day
            End If
        ElseIf type = DateType.Months Then
            Dim numMonths As Integer = Math.Floor(days / daysPerMonth)
            If numMonths <> 1 Then month = " months "
            ' Example: 75 days gives 2 months; 75 − 60.8736 rounds to 14, which is 2 weeks with 0
            ' left, so "2 months , 2 weeks ".
            days = days - (numMonths * daysPerMonth)
            Dim numWeeks As Integer = Math.Floor(days / daysPerWeek)
            If numWeeks <> 1 Then week = " weeks "
            days -= numWeeks * daysPerWeek
            displayDate = numMonths & month
            If numWeeks > 0 Then displayDate = displayDate & ", " & numWeeks & week
            ' Pluralises only when more than one day remains, which matches the <> 1 test
            ' elsewhere because zero days are not shown.
            If days > 1 Then day = " days "
            If days > 0 Then displayDate = displayDate & "and " & days & day
        Else
            ' Unit selection compares the raw count against 7, 30.4368 and 365.25 days.
            If days < daysPerWeek Then
                If days <> 1 Then day = " days "
                displayDate = days & day
            ElseIf days < daysPerMonth Then
                Dim numWeeks As Integer = Math.Floor(days / daysPerWeek)
                days = days - (numWeeks * daysPerWeek)
                If numWeeks <> 1 Then week = " weeks "
                displayDate = numWeeks & week
                If days <> 1 Then day = " days "
                If days > 0 Then displayDate = displayDate & "and " & days & day
            ElseIf days < daysPerYear Then
                Dim numMonths As Integer = Math.Floor(days / daysPerMonth)
                If numMonths <> 1 Then month = " months "
                days = days - (numMonths * daysPerMonth)
                Dim numWeeks As Integer = Math.Floor(days / daysPerWeek)
                If numWeeks <> 1 Then week = " weeks "
                days -= numWeeks * daysPerWeek
                displayDate = numMonths & month
                If numWeeks > 0 Then displayDate = displayDate & ", " & numWeeks & week
                If days > 1 Then day = " days "
                If days > 0 Then displayDate = displayDate & "and " & days & day
            ElseIf days >= daysPerYear Then
                ' Example: 400 days gives 1 year; 34.75 rounds to 35, which is 1 month with 4.5632
                ' rounding to 5 left and no weeks, so "1 year , 1 month and 5 days ".
                Dim NumYears As Integer = Math.Floor(days / daysPerYear)
                If NumYears <> 1 Then year = " years "
                days = days - (NumYears * daysPerYear)
                Dim numMonths As Integer = Math.Floor(days / daysPerMonth)

                If numMonths <> 1 Then month = " months "

                days = days - (numMonths * daysPerMonth)
                Dim numWeeks As Integer = Math.Floor(days / daysPerWeek)
                If numWeeks <> 1 Then week = " weeks "
                days -= numWeeks * daysPerWeek
                displayDate = NumYears & year
                If numMonths > 0 Then displayDate = displayDate & ", " & numMonths & month
                If numWeeks > 0 Then displayDate = displayDate & ", " & numWeeks & week
                If days > 1 Then day = " days "
                If days > 0 Then displayDate = displayDate & "and " & days & day
            End If
        End If
        Return displayDate
    End Function

    ''' <summary>
    ''' Same layout as GetDisplayDate, for seconds, minutes and hours. totalSeconds is a Double, so
    ''' remainders stay exact and fractional seconds appear in the text.
    ''' </summary>
    Public Function GetDisplayTime(totalSeconds As Double, type As TimeType) As String
        Dim displayTime As String = ""
        Dim secondsPerMinute As Integer = 60
        Dim secondsPerHour As Integer = 3600
        Dim second As String = " second "
        Dim minute As String = " minute "
        Dim hour As String = " hour "

        If type = TimeType.Seconds Then
            If totalSeconds <> 1 Then second = " seconds "
            displayTime = totalSeconds & second
        ElseIf type = TimeType.Minutes Then
            ' Example: 90 seconds gives 1 minute with 30 left, "1 minute and 30 seconds ".
            Dim numMinutes As Integer = Math.Floor(totalSeconds / secondsPerMinute)
            If numMinutes <> 1 Then minute = " minutes "
            totalSeconds = totalSeconds - (numMinutes * secondsPerMinute)

            displayTime = numMinutes & minute
            If totalSeconds <> 1 Then second = " seconds "
            If totalSeconds > 0 Then displayTime = displayTime & "and " & totalSeconds & second
        Else
            ' Any type other than Seconds or Minutes, including Hours, picks the largest unit that
            ' fits.
            If totalSeconds < 60 Then
                If totalSeconds <> 1 Then second = " seconds "
                displayTime = totalSeconds & second
            ElseIf totalSeconds < (60 * 60) Then
                Dim numMinutes As Integer = Math.Floor(totalSeconds / secondsPerMinute)
                If numMinutes <> 1 Then minute = " minutes "
                totalSeconds = totalSeconds - (numMinutes * secondsPerMinute)
                displayTime = numMinutes & minute
                If totalSeconds <> 1 Then second = " seconds "
                If totalSeconds > 0 Then displayTime = displayTime & "and " & totalSeconds & second
            ElseIf totalSeconds >= (60 * 60) Then
                ' Example: 3725 seconds gives 1 hour with 125 left, then 2 minutes with 5 left: "1
                ' hour , 2 minutes and 5 seconds ".
                Dim NumHours As Integer = Math.Floor(totalSeconds / secondsPerHour)

                If NumHours <> 1 Then hour = " hours "

                totalSeconds = totalSeconds - (NumHours * secondsPerHour)
                Dim numMinutes As Integer = Math.Floor(totalSeconds / secondsPerMinute)
                If numMinutes <> 1 Then minute = " minutes "
                totalSeconds = totalSeconds - (numMinutes * secondsPerMinute)
                displayTime = NumHours & hour
                If numMinutes > 0 Then displayTime = displayTime & ", " & numMinutes & minute
                If totalSeconds <> 1 Then second = " seconds "
                If totalSeconds > 0 Then displayTime = displayTime & "and " & totalSeconds & second
            End If
        End If
        Return displayTime
    End Function

    ''' <summary>
    ''' Finds a symbol for an ISO currency code by scanning every culture's region. The first region
    ''' in enumeration order whose code is equal, compared case-sensitively, supplies the symbol. An
    ''' empty string means none matched.
    ''' </summary>
    Public Function GetCurrencySign(currencyDetails As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails) As String
        Dim cultures As CultureInfo() = CultureInfo.GetCultures(CultureTypes.AllCultures)
        Dim currencySign As String = ""
        For Each culture As CultureInfo In cultures
            Try
                ' RegionInfo cannot be built from neutral or invariant culture names and throws;
                ' the Catch skips those cultures and the scan continues.
                Dim region As RegionInfo = New RegionInfo(culture.Name)
                If region.ISOCurrencySymbol = currencyDetails.Code Then
                    currencySign = region.CurrencySymbol
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
        Return currencySign
    End Function
End Module
