Imports System.IO
Imports System.Runtime.Serialization.Json
Imports System.Text

''' <summary>
''' Theme manager (015): the theme JSON that GetTheme returns and CreateTheme takes, read and
''' written with the serializer settings of ThemeControl's GotTheme and Save.
''' </summary>
<TestFixture>
Public Class ManagementTests

    ''' <summary>
    ''' The input is encoded as ASCII, so any non-ASCII character reaches the serializer as "?".
    ''' Every "[" and "]" is removed, including any inside values, which turns "[{...}]" into
    ''' "{...}".
    ''' </summary>
    Private Shared Function ReadTheme(json As String) As ThemeManager.ThemeObject
        ' GotTheme strips every square bracket, so a one-element array reads as one theme.
        Dim serialiser As New DataContractJsonSerializer(GetType(ThemeManager.ThemeObject))
        Return DirectCast(serialiser.ReadObject(New MemoryStream(Encoding.ASCII.GetBytes(json.Replace("[", "").Replace("]", "")))), ThemeManager.ThemeObject)
    End Function

    <Test>
    Public Sub GetThemeReplyFillsEachSlotByItsKey()
        ' subColour is absent from this JSON, so the serializer leaves it at 0. This shows each
        ' value lands by key and not by position.
        Dim theme = ReadTheme("[{""dashboardBackgroundColour"":5,""mainColour"":3,""surveyTableSelectionTextColour"":7,""tableSelectionColour"":14}]")
        Assert.That(theme.mainColour, [Is].EqualTo(3))
        Assert.That(theme.dashboardBackgroundColour, [Is].EqualTo(5))
        Assert.That(theme.surveyTableSelectionTextColour, [Is].EqualTo(7))
        Assert.That(theme.tableSelectionColour, [Is].EqualTo(14))
        Assert.That(theme.subColour, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub CreateThemeJsonCarriesThe14SlotsAndReadsBack()
        Dim theme As New ThemeManager.ThemeObject With {
            .mainColour = 1, .subColour = 2, .defaultViewBackgroundColour = 3, .surveyTableSelectionTextColour = 4,
            .loginTextColour = 5, .dashboardBackgroundColour = 6, .tooltipBackgroundColour = 7, .tooltipTextColour = 8,
            .mainButtonTextColour = 9, .subButtonTextColour = 10, .surveyTableTextColour = 11, .tableTextColour = 12,
            .tableBackgroundColour = 13, .tableSelectionColour = 14}
        ' The arguments are known types Nothing, the largest object-graph limit, extension data
        ' ignored, no surrogate, and alwaysEmitTypeInformation False. That last one keeps a
        ' "__type" key out of the output, which would otherwise make the key count 15.
        Dim serialiser As New DataContractJsonSerializer(theme.GetType, Nothing, Integer.MaxValue, True, Nothing, False)
        Dim ms As New MemoryStream()
        serialiser.WriteObject(ms, theme)
        Dim json = Encoding.UTF8.GetString(ms.ToArray())

        ' The pattern counts quoted words followed by a colon, meaning property names. There is
        ' one per colour slot, and an integer value never matches.
        Assert.That(RegularExpressions.Regex.Matches(json, """\w+"":").Count, [Is].EqualTo(14))
        Assert.That(json, Does.Contain("""tableSelectionColour"":14"))
        ' The written JSON is read back through the same bracket-stripping path GotTheme uses,
        ' closing the save-and-load round trip.
        Dim back = ReadTheme(json)
        Assert.That(back.loginTextColour, [Is].EqualTo(5))
        Assert.That(back.tableBackgroundColour, [Is].EqualTo(13))
    End Sub

End Class
