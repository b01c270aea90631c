' Stands in for the grids of the commercial WPF control library (Infragistics.Controls.Grids: XamSpreadsheet,
' XamPivotGrid, XamPivotDataSelector), which can't be had: controls that hold the workbook or pivot data source they
' show, as dependency properties for XAML to bind; they draw nothing.
Imports Infragistics.Documents.Excel
Imports Infragistics.Olap

Namespace Infragistics.Controls.Grids

    ''' <summary>A cell of the spreadsheet by zero-based Row and Column.</summary>
    Public Class SpreadsheetCell
        Public Sub New(row As Integer, column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, SpreadsheetCell)
            Return other IsNot Nothing AndAlso other.Row = Row AndAlso other.Column = Column
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Row * 16384 + Column
        End Function
    End Class

    ''' <summary>The spreadsheet: shows Workbook's ActiveWorksheet, with an ActiveCell.</summary>
    Public Class XamSpreadsheet
        Inherits Control

        Public Shared ReadOnly WorkbookProperty As DependencyProperty = DependencyProperty.Register(
            "Workbook", GetType(Workbook), GetType(XamSpreadsheet), New PropertyMetadata(Nothing, AddressOf OnWorkbookChanged))

        Public Shared ReadOnly ActiveWorksheetProperty As DependencyProperty = DependencyProperty.Register(
            "ActiveWorksheet", GetType(Worksheet), GetType(XamSpreadsheet), New PropertyMetadata(Nothing))

        Public Shared ReadOnly ActiveCellProperty As DependencyProperty = DependencyProperty.Register(
            "ActiveCell", GetType(SpreadsheetCell), GetType(XamSpreadsheet),
            New FrameworkPropertyMetadata(New SpreadsheetCell(0, 0), FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

        Public Property Workbook As Workbook
            Get
                Return DirectCast(GetValue(WorkbookProperty), Workbook)
            End Get
            Set(value As Workbook)
                SetValue(WorkbookProperty, value)
            End Set
        End Property

        Public Property ActiveWorksheet As Worksheet
            Get
                Return DirectCast(GetValue(ActiveWorksheetProperty), Worksheet)
            End Get
            Set(value As Worksheet)
                SetValue(ActiveWorksheetProperty, value)
            End Set
        End Property

        Public Property ActiveCell As SpreadsheetCell
            Get
                Return DirectCast(GetValue(ActiveCellProperty), SpreadsheetCell)
            End Get
            Set(value As SpreadsheetCell)
                SetValue(ActiveCellProperty, value)
            End Set
        End Property

        Private Shared Sub OnWorkbookChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim sheet = DirectCast(d, XamSpreadsheet)
            Dim book = TryCast(e.NewValue, Workbook)
            sheet.ActiveWorksheet = If(book Is Nothing, Nothing, book.WindowOptions.SelectedWorksheet)
            sheet.ActiveCell = New SpreadsheetCell(0, 0)
        End Sub
    End Class

    ''' <summary>The pivot grid over an OLAP (pivot) DataSource.</summary>
    Public Class XamPivotGrid
        Inherits Control

        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register(
            "DataSource", GetType(DataSourceBase), GetType(XamPivotGrid), New PropertyMetadata(Nothing))

        Public Property DataSource As DataSourceBase
            Get
                Return DirectCast(GetValue(DataSourceProperty), DataSourceBase)
            End Get
            Set(value As DataSourceBase)
                SetValue(DataSourceProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>The field chooser of a pivot DataSource.</summary>
    Public Class XamPivotDataSelector
        Inherits Control

        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register(
            "DataSource", GetType(DataSourceBase), GetType(XamPivotDataSelector), New PropertyMetadata(Nothing))

        Public Property DataSource As DataSourceBase
            Get
                Return DirectCast(GetValue(DataSourceProperty), DataSourceBase)
            End Get
            Set(value As DataSourceBase)
                SetValue(DataSourceProperty, value)
            End Set
        End Property
    End Class

End Namespace
