''' <summary>
''' Nests four EventArgs subclasses whose read-only fields are set once in their constructors: a tab
''' id for a selected or closed tab, a record count, and a page request naming the tab, page number
''' and page size.
''' </summary>
Public Class TabEventsClass
    Public Class TabSelectedEventArgs
        Inherits EventArgs
        Public ReadOnly TabId As Integer
        Public Sub New(selectedTabId As Integer)
            Me.TabId = selectedTabId
        End Sub
    End Class

    Public Class TabClosedEventArgs
        Inherits EventArgs
        Public ReadOnly TabId As Integer
        Public Sub New(closedTabId As Integer)
            Me.TabId = closedTabId
        End Sub
    End Class

    Public Class UpdateNumberOfRecords
        Inherits EventArgs
        Public ReadOnly NumOfRecords As Integer
        Public Sub New(numOfRecs As Integer)
            NumOfRecords = numOfRecs
        End Sub
    End Class

    Public Class GetNextPageEvent
        Inherits EventArgs
        Public ReadOnly RequestedPageNum As Integer
        Public ReadOnly TabId As Integer
        Public ReadOnly PageSize As Integer
        ''' <summary>
        ''' Parameters run tab, page number, page size, which is not the order the fields are
        ''' declared in, so positional callers must follow this signature.
        ''' </summary>
        Public Sub New(tab As Integer, pageNum As Integer, requestedPageSize As Integer)
            RequestedPageNum = pageNum
            TabId = tab
            Me.PageSize = requestedPageSize
        End Sub
    End Class
End Class
