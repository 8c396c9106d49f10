' Stand-in for Excel's automation interface (Microsoft.Office.Interop.Excel), which needs Excel
' and COM. It holds only the members that Form1 calls and hands the work on to NPOI: it reads and
' writes .xls workbooks itself, with no Excel process behind it.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        ' There is no Excel process to end.
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(Filename As String) As Workbook
            Using stream As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                Return New Workbook(New HSSFWorkbook(stream))
            End Using
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly book As IWorkbook

        Friend Sub New(book As IWorkbook)
            Me.book = book
        End Sub

        ' Excel counts sheets from 1.
        Public ReadOnly Property Worksheets(Index As Integer) As Worksheet
            Get
                Return New Worksheet(book.GetSheetAt(Index - 1))
            End Get
        End Property

        Public Sub SaveAs(Filename As String)
            Using stream As New FileStream(Filename, FileMode.Create, FileAccess.Write)
                book.Write(stream)
            End Using
        End Sub

        Public Sub Close()
            book.Close()
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly sheet As ISheet

        Friend Sub New(sheet As ISheet)
            Me.sheet = sheet
        End Sub

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(sheet)
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Dim corner As New CellReference(Cell1)
                Return New Range(sheet, corner.Row, corner.Col, 1, 1)
            End Get
        End Property
    End Class

    Public Class PageSetup
        Private ReadOnly sheet As ISheet

        Friend Sub New(sheet As ISheet)
            Me.sheet = sheet
        End Sub

        Public WriteOnly Property CenterHeader As String
            Set(value As String)
                sheet.Header.Center = value
            End Set
        End Property

        Public WriteOnly Property CenterFooter As String
            Set(value As String)
                sheet.Footer.Center = value
            End Set
        End Property
    End Class

    Public Class Range
        Private ReadOnly sheet As ISheet
        Private ReadOnly top, left, rows, columns As Integer

        Friend Sub New(sheet As ISheet, top As Integer, left As Integer, rows As Integer, columns As Integer)
            Me.sheet = sheet
            Me.top = top
            Me.left = left
            Me.rows = rows
            Me.columns = columns
        End Sub

        Public Function Resize(RowSize As Integer, ColumnSize As Integer) As Range
            Return New Range(sheet, top, left, RowSize, ColumnSize)
        End Function

        ' Writes a 2-D array from the top-left corner, as far as both the range and the array reach.
        ' Empty array cells leave the sheet's cells as they are.
        Public WriteOnly Property Value As Object
            Set(value As Object)
                Dim cells As Array = value
                For i = 0 To Math.Min(rows, cells.GetLength(0)) - 1
                    For j = 0 To Math.Min(columns, cells.GetLength(1)) - 1
                        Dim item As Object = cells.GetValue(i, j)
                        If item Is Nothing Then Continue For
                        Dim row As IRow = If(sheet.GetRow(top + i), sheet.CreateRow(top + i))
                        Dim cell As ICell = If(row.GetCell(left + j), row.CreateCell(left + j))
                        cell.SetCellValue(CStr(item))
                    Next
                Next
            End Set
        End Property
    End Class

End Namespace
