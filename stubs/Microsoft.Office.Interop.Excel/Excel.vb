' Stand-in for Microsoft Office's Excel interop (Microsoft.Office.Interop.Excel). Excel is a host
' program that can't be had here, so a workbook is read with ExcelDataReader instead of through
' Excel. Only the members that 017 User.xaml.vb and 018 CsvImport.xaml.vb call are given; the
' workbook is read-only.
Imports System.IO
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public Property DisplayAlerts As Boolean = True
        Public Property UserControl As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Nothing runs outside this process, so quitting only drops the open workbooks.
        ''' </summary>
        Public Sub Quit()
            Workbooks.Opened.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Opened As New List(Of Workbook)

        ''' <summary>
        ''' Reads every sheet of the .xls or .xlsx file into memory.
        ''' </summary>
        Public Function Open(Filename As String) As Workbook
            Dim book As New Workbook
            Using stream = File.Open(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader = ExcelReaderFactory.CreateReader(stream)
                    Do
                        Dim sheet As New Worksheet With {.Name = reader.Name}
                        While reader.Read()
                            Dim row(reader.FieldCount - 1) As Object
                            For i = 0 To reader.FieldCount - 1
                                row(i) = reader.GetValue(i)
                            Next
                            sheet.Rows.Add(row)
                        End While
                        book.Worksheets.List.Add(sheet)
                    Loop While reader.NextResult()
                End Using
            End Using
            Opened.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets

        Public Sub Close()
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly List As New List(Of Worksheet)

        ''' <summary>
        ''' A sheet by its name (compared as Excel does, ignoring case) or by its 1-based number.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim sheet = List.FirstOrDefault(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If sheet Is Nothing Then Throw New ArgumentException("The workbook has no sheet named " & CStr(Index))
                    Return sheet
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public Property Name As String
        Friend ReadOnly Rows As New List(Of Object())

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0, 0)
            End Get
        End Property

        ''' <summary>
        ''' The rows that were read, from row 1.
        ''' </summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Return New Range(Me, 1, 1)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row As Integer
        Private ReadOnly _column As Integer

        Friend Sub New(sheet As Worksheet, row As Integer, column As Integer)
            _sheet = sheet
            _row = row
            _column = column
        End Sub

        ''' <summary>
        ''' The cell at a 1-based row and column.
        ''' </summary>
        Default Public ReadOnly Property Item(RowIndex As Object, ColumnIndex As Object) As Range
            Get
                Return New Range(_sheet, CInt(RowIndex), CInt(ColumnIndex))
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        ''' <summary>
        ''' The rows read from this cell's row down to the last one; only their Count is asked for.
        ''' </summary>
        Public ReadOnly Property Rows As ICollection
            Get
                Return _sheet.Rows.Skip(_row - 1).ToList
            End Get
        End Property

        ''' <summary>
        ''' The cell's value: Nothing for an empty cell or one outside the used rows and columns.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                If _row < 1 OrElse _row > _sheet.Rows.Count Then Return Nothing
                Dim cells = _sheet.Rows(_row - 1)
                If _column < 1 OrElse _column > cells.Length Then Return Nothing
                Return cells(_column - 1)
            End Get
        End Property
    End Class

End Namespace
