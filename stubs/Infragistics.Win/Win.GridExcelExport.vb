' Stand-in for Infragistics.Win.UltraWinGrid.ExcelExport of the commercial WinForms control library,
' which can't be had: writes a grid's visible columns and rows into a workbook (see
' Documents.Excel.vb) and raises the row and cell events as it goes.

Imports Infragistics.Documents.Excel

Namespace Infragistics.Win.UltraWinGrid.ExcelExport

    Public Enum ExportFormattingOptions
        None = 0
        All = -1
    End Enum

    Public Class RowExportedEventArgs
        Inherits EventArgs
        Friend Sub New(workbook As Workbook, row As UltraGridRow, rowIndex As Integer, outlineLevel As Integer)
            Me.Workbook = workbook
            GridRow = row
            CurrentRowIndex = rowIndex
            CurrentOutlineLevel = outlineLevel
        End Sub
        Public ReadOnly Property Workbook As Workbook
        Public ReadOnly Property GridRow As UltraGridRow
        Public ReadOnly Property CurrentRowIndex As Integer
        Public ReadOnly Property CurrentOutlineLevel As Integer
        Public ReadOnly Property CurrentWorksheet As Worksheet
            Get
                Return Workbook.WindowOptions.SelectedWorksheet
            End Get
        End Property
    End Class

    Public Class CellExportedEventArgs
        Inherits EventArgs
        Friend Sub New(workbook As Workbook, row As UltraGridRow, column As UltraGridColumn, value As Object, rowIndex As Integer, columnIndex As Integer, outlineLevel As Integer)
            Me.Workbook = workbook
            GridRow = row
            GridColumn = column
            Me.Value = value
            CurrentRowIndex = rowIndex
            CurrentColumnIndex = columnIndex
            CurrentOutlineLevel = outlineLevel
        End Sub
        Public ReadOnly Property Workbook As Workbook
        Public ReadOnly Property GridRow As UltraGridRow
        Public ReadOnly Property GridColumn As UltraGridColumn
        Public ReadOnly Property Value As Object
        Public ReadOnly Property CurrentRowIndex As Integer
        Public ReadOnly Property CurrentColumnIndex As Integer
        Public ReadOnly Property CurrentOutlineLevel As Integer
        Public ReadOnly Property CurrentWorksheet As Worksheet
            Get
                Return Workbook.WindowOptions.SelectedWorksheet
            End Get
        End Property
    End Class

    Public Class UltraGridExcelExporter
        Inherits Component
        Public Event RowExported As EventHandler(Of RowExportedEventArgs)
        Public Event CellExported As EventHandler(Of CellExportedEventArgs)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property ExportFormattingOptions As ExportFormattingOptions

        Public Function Export(grid As UltraGrid, fileName As String) As Workbook
            Dim book = Export(grid)
            book.Save(fileName)
            Return book
        End Function

        ''' <summary>Writes a header row and one row per grid row of band 0's visible columns.</summary>
        Public Function Export(grid As UltraGrid) As Workbook
            Dim book As New Workbook()
            Dim sheet = book.Worksheets.Add("Sheet1")
            Dim band = If(grid.DisplayLayout.Bands.Count > 0, grid.DisplayLayout.Bands(0), Nothing)
            If band Is Nothing Then Return book
            Dim cols = band.Columns.Where(Function(c) Not c.Hidden).OrderBy(Function(c) c.Header.VisiblePosition).ToList()
            For i = 0 To cols.Count - 1
                sheet.Rows(0).Cells(i).Value = If(cols(i).Header.Caption, cols(i).Key)
            Next
            Dim rowIndex = 1
            For Each r In grid.Rows
                If r.Hidden Then Continue For
                For i = 0 To cols.Count - 1
                    Dim v = r.Cells(cols(i)).Value
                    sheet.Rows(rowIndex).Cells(i).Value = v
                    RaiseEvent CellExported(Me, New CellExportedEventArgs(book, r, cols(i), v, rowIndex, i, 0))
                Next
                RaiseEvent RowExported(Me, New RowExportedEventArgs(book, r, rowIndex, 0))
                rowIndex += 1
            Next
            Return book
        End Function
    End Class

End Namespace
