' Stands in for the selection and panes of the commercial WPF control library's spreadsheet
' (Infragistics.Controls.Grids: XamSpreadsheet.ActiveSelection, SpreadsheetSelection, SpreadsheetCellRange,
' XamSpreadsheet.ActivePane, SpreadsheetPane), which can't be had: the members that the V5 import view model
' (050 SpreadsheetImportViewModel) calls to mark and show the line or cell an issue was found in.

Namespace Infragistics.Controls.Grids

    ''' <summary>A block of cells from (FirstRow, FirstColumn) to (LastRow, LastColumn), zero-based, ends included.</summary>
    Public Class SpreadsheetCellRange
        Public Sub New(firstRow As Integer, firstColumn As Integer, lastRow As Integer, lastColumn As Integer)
            Me.FirstRow = Math.Min(firstRow, lastRow)
            Me.FirstColumn = Math.Min(firstColumn, lastColumn)
            Me.LastRow = Math.Max(firstRow, lastRow)
            Me.LastColumn = Math.Max(firstColumn, lastColumn)
        End Sub

        Public ReadOnly Property FirstRow As Integer
        Public ReadOnly Property FirstColumn As Integer
        Public ReadOnly Property LastRow As Integer
        Public ReadOnly Property LastColumn As Integer
    End Class

    ''' <summary>The selected ranges of the spreadsheet.</summary>
    Public Class SpreadsheetSelection
        Private ReadOnly m_CellRanges As New List(Of SpreadsheetCellRange)

        Public ReadOnly Property CellRanges As IList(Of SpreadsheetCellRange)
            Get
                Return m_CellRanges
            End Get
        End Property

        ''' <summary>Adds range to CellRanges (the stand-in's workbook holds no merged cells to extend it over).</summary>
        Public Sub AddCellRange(range As SpreadsheetCellRange, Optional extendRangeForMergedCells As Boolean = True)
            If range Is Nothing Then Throw New ArgumentNullException(NameOf(range))
            m_CellRanges.Add(range)
        End Sub

        ''' <summary>Clears CellRanges; True when there were ranges to clear.</summary>
        Public Function ClearCellRanges() As Boolean
            If m_CellRanges.Count = 0 Then Return False
            m_CellRanges.Clear()
            Return True
        End Function
    End Class

    ''' <summary>A pane of the spreadsheet: the part of the worksheet in view, from its TopLeftCell.</summary>
    Public Class SpreadsheetPane
        Public ReadOnly Property TopLeftCell As New SpreadsheetCell(0, 0)

        ''' <summary>Scrolls so that cell is in view (at the top left); False when it was there already.</summary>
        Public Function ScrollCellIntoView(cell As SpreadsheetCell) As Boolean
            If cell Is Nothing OrElse cell.Equals(_TopLeftCell) Then Return False
            _TopLeftCell = New SpreadsheetCell(cell.Row, cell.Column)
            Return True
        End Function
    End Class

    Partial Public Class XamSpreadsheet
        Private ReadOnly m_ActiveSelection As New SpreadsheetSelection
        Private ReadOnly m_ActivePane As New SpreadsheetPane

        ''' <summary>The selection of the active worksheet.</summary>
        Public ReadOnly Property ActiveSelection As SpreadsheetSelection
            Get
                Return m_ActiveSelection
            End Get
        End Property

        ''' <summary>The pane that holds the active cell.</summary>
        Public ReadOnly Property ActivePane As SpreadsheetPane
            Get
                Return m_ActivePane
            End Get
        End Property
    End Class

End Namespace
