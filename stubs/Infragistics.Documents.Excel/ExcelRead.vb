' Stand-in for more of Infragistics.Documents.Excel of the commercial document library, which can't be
' had: walking a worksheet's used rows and cells (each cell knowing its row and column index), a
' worksheet's columns with their cell format (counted to the last used one and walked), and the calc
' engine's conversion of an Excel date number; members the analysis designer of 046 and the V5
' spreadsheet import (050) call to read a spreadsheet.

Namespace Infragistics.Documents.Excel

    Partial Public Class WorksheetCell
        Public Property RowIndex As Integer
        Public Property ColumnIndex As Integer
    End Class

    Partial Public Class WorksheetCellCollection
        Implements IEnumerable(Of WorksheetCell)
        Friend Property OwnerRow As WorksheetRow
        ''' <summary>The cells that hold something, in column order.</summary>
        Public Function GetEnumerator() As IEnumerator(Of WorksheetCell) Implements IEnumerable(Of WorksheetCell).GetEnumerator
            Dim cells As New List(Of WorksheetCell)
            For Each kv In Used
                kv.Value.ColumnIndex = kv.Key
                If OwnerRow IsNot Nothing Then kv.Value.RowIndex = OwnerRow.Index
                cells.Add(kv.Value)
            Next
            Return cells.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Partial Public Class WorksheetRow
        Public Property Index As Integer
    End Class

    Partial Public Class WorksheetRowCollection
        Implements IEnumerable(Of WorksheetRow)
        ''' <summary>The rows that hold something, in row order.</summary>
        Public Function GetEnumerator() As IEnumerator(Of WorksheetRow) Implements IEnumerable(Of WorksheetRow).GetEnumerator
            Dim rows As New List(Of WorksheetRow)
            For Each kv In Used
                kv.Value.Index = kv.Key
                kv.Value.Cells.OwnerRow = kv.Value
                rows.Add(kv.Value)
            Next
            Return rows.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class WorksheetCellFormat
        ''' <summary>The number format; the stand-in reads none from a file, so "General".</summary>
        Public Property FormatString As String = "General"
    End Class

    Public Class WorksheetColumn
        Public Property Index As Integer
        Public Property Width As Integer
        Public ReadOnly Property CellFormat As New WorksheetCellFormat()
    End Class

    Public Class WorksheetColumnCollection
        Implements IEnumerable(Of WorksheetColumn)
        Private ReadOnly m_Columns As New SortedDictionary(Of Integer, WorksheetColumn)
        Friend Property Owner As Worksheet
        Default Public ReadOnly Property Item(index As Integer) As WorksheetColumn
            Get
                Dim c As WorksheetColumn = Nothing
                If Not m_Columns.TryGetValue(index, c) Then
                    c = New WorksheetColumn() With {.Index = index}
                    m_Columns(index) = c
                End If
                Return c
            End Get
        End Property
        ''' <summary>The last used column + 1: the furthest column that a cell of the worksheet fills or that was set up.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Dim last = If(m_Columns.Count > 0, m_Columns.Keys.Max(), -1)
                If Owner IsNot Nothing Then
                    For Each row In Owner.Rows.Used.Values
                        For Each kv In row.Cells.Used
                            If kv.Key > last AndAlso kv.Value.Value IsNot Nothing Then last = kv.Key
                        Next
                    Next
                End If
                Return last + 1
            End Get
        End Property
        ''' <summary>The columns from the first to the last used one.</summary>
        Public Function GetEnumerator() As IEnumerator(Of WorksheetColumn) Implements IEnumerable(Of WorksheetColumn).GetEnumerator
            Dim columns As New List(Of WorksheetColumn)
            For i = 0 To Count - 1
                columns.Add(Item(i))
            Next
            Return columns.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Partial Public Class Worksheet
        Public ReadOnly Property Columns As New WorksheetColumnCollection()
    End Class

End Namespace

Namespace Infragistics.Documents.Excel.CalcEngine

    Public Class ExcelCalcValue
        ''' <summary>The date of an Excel date number (days since 30 December 1899, as the 1900 date system counts them).</summary>
        Public Shared Function ExcelDateToDateTime(workbook As Workbook, excelDate As Double) As DateTime
            Return DateTime.FromOADate(excelDate)
        End Function
    End Class

End Namespace
