''' <summary>
''' Holds one tab's paging state plus its loaded pages, each PageRecord pairing a page number with
''' that page's search result instance details.
''' </summary>
Public Class TabRecordData
    Public Property TabId As Integer
    Public Property NumberOfPages As Integer
    Public Property TotalNumRecords As Integer
    Public Property CurrentPageNumber As Integer
    Public Property ListPageRecords As List(Of PageRecord)
End Class

Public Class PageRecord
    Public Property PageNumOfData As Integer
    Public Property LstInsDetail As List(Of FormsManagerServiceConnector.FormsManagerSvc.AdvancedSearchResult.InstanceDetail)
End Class
