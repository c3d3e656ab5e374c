Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Input
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json
Imports System.ServiceModel.Security
Imports System.ComponentModel

Public Class AdvancedSearchResultControl

    Private Property ListOfTabRecords As List(Of TabRecordData)
    Private Property _Main As Main
    Private Property _Instance As MyInstances
    Private Property _AdvSearch As AdvancedSearch


    Sub New(ByVal data As List(Of AdvancedSearchResult.InstanceDetailData), passedMain As Main, passedIns As MyInstances, advancedSearch As AdvancedSearch, recsPerPage As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        BusyIndicator.IsBusy = True
        _Main = passedMain
        _Instance = passedIns
        _AdvSearch = advancedSearch
        ' Shows the records-per-page value the search ran with, so Next sends that size unless the
        ' user edits it.
        txtNumRecords.Text = recsPerPage
        ListOfTabRecords = CreateListOfTabRecords(data)
        CreateTabsForData(ListOfTabRecords)
        BusyIndicator.IsBusy = False
    End Sub


    Private Function CreateListOfTabRecords(LstInsDetData As List(Of AdvancedSearchResult.InstanceDetailData))
        Dim returnedLst As New List(Of TabRecordData)
        For Each Data As AdvancedSearchResult.InstanceDetailData In LstInsDetData
            ' Each tab starts on page 1 with only its first page stored; later pages are added as
            ' they are fetched.
            Dim tabOfDat As TabRecordData = CreateTabOfData(Data, 1, 1) '//First page of first tab.
            returnedLst.Add(tabOfDat)
        Next
        Return returnedLst
    End Function

    Private Function CreateTabOfData(ByVal data As AdvancedSearchResult.InstanceDetailData, pageNumber As Integer, currentPageNumber As Integer) As TabRecordData
        ' The page count uses the page size the search ran with, not the number typed in the
        ' records box.
        Dim returnedTab As New TabRecordData With {.CurrentPageNumber = currentPageNumber, .TabId = data.TabId, .ListPageRecords = New List(Of PageRecord), .NumberOfPages = CalculateNumberOfPages(data.PageSize, data.TotalRecordsFound), .TotalNumRecords = data.TotalRecordsFound}
        Dim pageRec As PageRecord = CreatePageRecordDataFromJson(data.JSonData, pageNumber)
        returnedTab.ListPageRecords.Add(pageRec)
        Return returnedTab
    End Function

    Private Function CreatePageRecordDataFromJson(jSonData As String, pageNum As Integer) As PageRecord
        Dim returnedPageRecord As New PageRecord With {.PageNumOfData = pageNum}
        ' The JSON must be an array of InstanceDetail objects, one per instance on the page.
        Dim RecordList As List(Of AdvancedSearchResult.InstanceDetail) = JsonConvert.DeserializeObject(Of List(Of AdvancedSearchResult.InstanceDetail))(jSonData)
        returnedPageRecord.LstInsDetail = RecordList
        Return returnedPageRecord
    End Function

    Private Function CalculateNumberOfPages(recordsPerPage As Integer, totalRecords As Integer) As Integer
        ' VB "/" on two Integers gives a fractional result, so the ceiling rounds a partial page
        ' up: 45 records at 20 per page gives 2.25, which becomes 3 pages.
        Dim numPages As Decimal = Decimal.Ceiling(totalRecords / recordsPerPage)
        ' No records found still counts as one page, so the label reads "Page 1 of 1" rather than
        ' "Page 1 of 0".
        If Convert.ToInt32(numPages) = 0 Then
            numPages = 1
        End If
        Return Convert.ToInt32(numPages)
    End Function

    Private Sub DisplayPageNumberAndRecsFound(currentPageNum As Integer, totalPageNum As Integer, TotalRecords As Integer)
        txtTotalNumRecords.Text = "Total Record(s) Found: " & TotalRecords
        txtPageNum.Text = "Page " & currentPageNum & " of " & totalPageNum
    End Sub

    Private Sub CreateTabsForData(lstDetailObjs As List(Of TabRecordData))
        If lstDetailObjs.Count > 0 Then
            For Each dat In lstDetailObjs
                Dim tab As New AdvancedResTab(dat.TabId.ToString, dat.TabId)
                AddHandler tab.SelectedTabEvent, AddressOf ChangeSelectedTab
                AddHandler tab.CloseTabEvent, AddressOf HandlesCloseTab
                stkTabControl.Children.Add(tab)
            Next

            ' Shows the tab with TabId 1, matching the starting value of SelectedTabNum; if no tab
            ' has that id, the results area stays empty until a tab is clicked.
            DisplayTabRecordData(1)
        End If
    End Sub

    Event CloseTabEvent As EventHandler(Of TabEventsClass.TabClosedEventArgs)
    Private Sub HandlesCloseTab(sender As Object, e As TabEventsClass.TabClosedEventArgs)
        '===============================================================================
        Dim tabToRemove As Integer = Convert.ToInt32(e.TabId)
        Dim recordToBeRemoved As TabRecordData = (From ta In ListOfTabRecords Where ta.TabId = tabToRemove Select ta).FirstOrDefault
        If recordToBeRemoved IsNot Nothing Then
            ListOfTabRecords.Remove(recordToBeRemoved)
        End If
        ' After a close, the first remaining tab becomes the selected one.
        stkTabControl.Children.Remove(sender)
        If ListOfTabRecords.Count >= 1 Then
            Dim newTabToSelect As Integer = ListOfTabRecords(0).TabId
            SelectedTabNum = newTabToSelect
            DisplayTabRecordData(SelectedTabNum)
            ChangeSelectedTabUi(SelectedTabNum)
        End If
        '===============================================================================

        RaiseEvent CloseTabEvent(Me, New TabEventsClass.TabClosedEventArgs(tabToRemove))
    End Sub

    Private Sub ChangeSelectedTab(sender As Object, e As TabEventsClass.TabSelectedEventArgs)
        '==============================================================
        If Not (BusyIndicator.IsBusy) And SelectedTabNum >= 1 Then
            BusyIndicator.IsBusy = True
            Dim newSelect As Integer = Convert.ToInt32(e.TabId)
            SelectedTabNum = newSelect
            DisplayTabRecordData(newSelect)
            ChangeSelectedTabUi(newSelect)
            BusyIndicator.IsBusy = False
        Else
            MessageBox.Show("Please wait. Another process is already running.", "Process already running.", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

        '==============================================================
    End Sub

    Private Sub ChangeSelectedTabUi(tabId As Integer)
        '//Change the UI of the tab so the user can see which tab is selected.
        For Each tab As UIElement In stkTabControl.Children
            ' Every child of stkTabControl is an AdvancedResTab, because CreateTabsForData is the
            ' only place that adds to it.
            Dim adTab As AdvancedResTab = CType(tab, AdvancedResTab)
            If adTab.TabId = tabId Then
                adTab.SelectTabUi()
            Else
                adTab.DeselectTabUi()
            End If
        Next

    End Sub

    Private Property SelectedTabNum As Integer = 1
    Private Sub DisplayTabRecordData(tabId As Integer)
        '//Clear the StackPanel
        '//Loop through the items of the tabrecordata and get the data for a specific tab.
        '//Display the records data to the users.
        '//Update the page number, TotalnumberOfPages and total number of records.
        If ListOfTabRecords IsNot Nothing Then
            Dim TabToDisplayData As TabRecordData = (From det In ListOfTabRecords Where det.TabId = tabId Select det).FirstOrDefault
            If TabToDisplayData IsNot Nothing Then
                Dim PageToDisplayData As PageRecord = (From se In TabToDisplayData.ListPageRecords Where se.PageNumOfData = TabToDisplayData.CurrentPageNumber Select se).FirstOrDefault
                ' A page that was never stored leaves the current results and labels on screen
                ' unchanged.
                If PageToDisplayData IsNot Nothing Then
                    ClearStackPanelAndShowData(PageToDisplayData)
                    DisplayPageNumberAndRecsFound(TabToDisplayData.CurrentPageNumber, TabToDisplayData.NumberOfPages, TabToDisplayData.TotalNumRecords)
                End If
            End If

        End If
    End Sub

    Private Sub ClearStackPanelAndShowData(rec As PageRecord)
        stkResultsView.Children.Clear() '//Empty the StackPanel and display the records Data.
        ' One InstanceResult block is added per instance, holding one list item per found form.
        For Each Inst In rec.LstInsDetail
            Dim instRes As New InstanceResult(Inst.InstanceId, Inst.InstanceName)
            For Each foundForm In Inst.FoundForms
                Dim resultListItem As New SearchFormListItem(_Main, _Instance, foundForm.FilledFormID, foundForm.FormID, Inst.InstanceId, _AdvSearch)
                resultListItem.DescriptionTextBox.Text = foundForm.FilledFormName
                instRes.FormsStackPanel.Children.Add(resultListItem)
            Next
            stkResultsView.Children.Add(instRes)
        Next

    End Sub

    Public Sub DisplayNextPageData(JsonData As String, pageNum As Integer, tabId As Integer)
        Dim sucess As Boolean = AddTabRecordToList(JsonData, pageNum, tabId)
        If sucess AndAlso tabId = SelectedTabNum Then DisplayTabRecordData(tabId)
        ' Cleared even when the reply was dropped, so the panel does not stay busy.
        BusyIndicator.IsBusy = False
    End Sub


    Private Function AddTabRecordToList(JsonData As String, pageNum As Integer, tabId As Integer) As Boolean '//Returns True or False. True if worked and False if failed.
        Dim pageRec As PageRecord = CreatePageRecordDataFromJson(JsonData, pageNum)
        Dim tabRecordToUpdate As TabRecordData = (From ta In ListOfTabRecords Where ta.TabId = tabId Select ta).FirstOrDefault
        If tabRecordToUpdate IsNot Nothing Then
            Dim pageDataToDel As PageRecord = (From se In tabRecordToUpdate.ListPageRecords Where se.PageNumOfData = pageNum Select se).FirstOrDefault
            ' A page fetched again replaces the stored copy, so a tab never holds two entries for
            ' one page number.
            If pageDataToDel IsNot Nothing Then tabRecordToUpdate.ListPageRecords.Remove(pageDataToDel)
            tabRecordToUpdate.ListPageRecords.Add(pageRec)
            Return True
        End If
        ' False when the tab was closed before its page arrived; the reply is then dropped.
        Return False
    End Function

    Event UpdateRecordNumEvent As EventHandler(Of TabEventsClass.UpdateNumberOfRecords)
    Private Sub btnUpdate_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnUpdate.MouseLeftButtonUp
        '==============================================================
        If Not (BusyIndicator.IsBusy) And SelectedTabNum >= 1 Then
            '//Check the number in the textbox is a numeric value if not display a msgbox.
            Dim regex As New Regex("^[0-9]+$")
            ' Digits only, so signs, spaces and empty text are rejected; "0" passes this check.
            Dim match As Boolean = regex.IsMatch(txtNumRecords.Text) AndAlso Integer.TryParse(txtNumRecords.Text, Nothing)
            If match Then
                Dim newNumOfRecords As Integer = Convert.ToInt32(txtNumRecords.Text)
                '//This should bubble up to the Advanced Class which will then call a function in this class. 
                RaiseEvent UpdateRecordNumEvent(Me, New TabEventsClass.UpdateNumberOfRecords(newNumOfRecords))
            Else
                MessageBox.Show("Number of records was not in the correct format. Please provide a number.", "Wrong record number format.", MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        Else
            MessageBox.Show("Please wait. Another process is already running.", "Process already running.", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

        '==============================================================
    End Sub

    Private Sub btnPrevious_MoustLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnPrevious.MouseLeftButtonUp
        '//Need to check first its not busy. If its busy display an error message to the user and break/return
        '//I need to show the loading icon now
        '//Check the number in the textbox is a numeric value if not display a msgbox.
        '//Check to see if the currentPageNum is more than 1 (second page or higher)
        '//Decrement the TabsCurrentPageNumber field
        '//Call the DisplayTabRecordData
        '//Loading icon stopped
        If Not (BusyIndicator.IsBusy) And SelectedTabNum >= 1 Then

            BusyIndicator.IsBusy = True

            Dim regex As New Regex("^[0-9]+$")
            Dim match As Boolean = regex.IsMatch(txtNumRecords.Text) AndAlso Integer.TryParse(txtNumRecords.Text, Nothing)
            If match Then
                Dim newNumRecperPage As Integer = Convert.ToInt32(txtNumRecords.Text)
                Dim tabRecordToLookAt As TabRecordData = (From ta In ListOfTabRecords Where ta.TabId = SelectedTabNum Select ta).FirstOrDefault
                ' Previous never asks the parent for data; it only shows pages already stored for
                ' this tab, and page 1 is always stored from construction.
                If tabRecordToLookAt IsNot Nothing AndAlso tabRecordToLookAt.CurrentPageNumber >= 2 Then
                    Dim pageNumMinus = tabRecordToLookAt.CurrentPageNumber - 1
                    tabRecordToLookAt.CurrentPageNumber = pageNumMinus
                    DisplayTabRecordData(SelectedTabNum)
                End If
            Else
                MessageBox.Show("Number of records was not in the correct format. Please provide a number.", "Wrong record number format.", MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        Else
            MessageBox.Show("Please wait. Another process is already running.", "Process already running.", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

        BusyIndicator.IsBusy = False

    End Sub

    Event GetNextRecordOfData As EventHandler(Of TabEventsClass.GetNextPageEvent)

    Private Sub btnNext_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnNext.MouseLeftButtonUp
        '==============================================================
        '//Need to check first its not busy. If its busy display an error message to the user and break/return
        '//I need to show the loading icon now
        '//Check the number in the textbox is a numeric value if not display a msgbox.
        '//Increment the TabsCurrentPageNumber field
        '//Check to see if new pagenum is not to big for the total number of pages data has.
        '//Ask the AdvancedClass for the next page of data for this tab. 
        '//AdvancedClass calls the AdvancedSearchResultContorl with the new pages data.
        '//Loading icon stopped

        If Not (BusyIndicator.IsBusy) And SelectedTabNum >= 1 Then
            BusyIndicator.IsBusy = True
            Dim regex As New Regex("^[0-9]+$")
            Dim match As Boolean = regex.IsMatch(txtNumRecords.Text) AndAlso Integer.TryParse(txtNumRecords.Text, Nothing)
            If match Then
                Dim newNumRecperPage As Integer = Convert.ToInt32(txtNumRecords.Text)
                Dim tabRecordToLookAt As TabRecordData = (From ta In ListOfTabRecords Where ta.TabId = SelectedTabNum Select ta).FirstOrDefault
                If tabRecordToLookAt IsNot Nothing Then
                    Dim pageNumPlus = tabRecordToLookAt.CurrentPageNumber + 1
                    ' Stops at the last page: with 3 pages and the tab on page 3, pageNumPlus is 4
                    ' and nothing is requested.
                    If Not tabRecordToLookAt.NumberOfPages < pageNumPlus Then
                        ' The page number is moved on before the data arrives, so that
                        ' DisplayTabRecordData finds the stored page whose number matches
                        ' CurrentPageNumber when DisplayNextPageData adds it.
                        tabRecordToLookAt.CurrentPageNumber = pageNumPlus
                        RaiseEvent GetNextRecordOfData(Me, New TabEventsClass.GetNextPageEvent(tabRecordToLookAt.TabId, pageNumPlus, newNumRecperPage))
                    End If
                End If
            Else
                MessageBox.Show("Number of records was not in the correct format. Please provide a number.", "Wrong record number format.", MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        Else
            MessageBox.Show("Please wait. Another process is already running.", "Process already running.", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

        ' The busy flag is cleared as soon as this handler returns, so it only blocks clicks while
        ' the handler itself runs.
        BusyIndicator.IsBusy = False
    End Sub
End Class
