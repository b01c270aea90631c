' Stand-in for the summaries, sorted columns and column filters of Infragistics.Win.UltraWinGrid of the
' commercial WinForms control library, which can't be had (shared by the dashboard 006 and the analysis
' grid of 046): a band's summaries are worked out over its rows (sum, average, count, minimum,
' maximum), its sorted columns mark each column's sort direction and grouping, and its column filters
' hold conditions that each row is tested against (a row that fails them is filtered out).

Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions

Namespace Infragistics.Win.UltraWinGrid

#Region " Summaries "

    Public Enum SummaryType
        Average = 0
        Count
        Formula
        Maximum
        Minimum
        Sum
        Custom
    End Enum

    Public Enum SummaryPosition
        Left = 0
        Center
        Right
        UseSummaryPositionColumn
    End Enum

    ''' <summary>One summary of a band: what is worked out over which column.</summary>
    Public Class SummarySettings
        Private m_SourceColumnKey As String

        Public Sub New()
        End Sub

        Public Sub New(summaryType As SummaryType, sourceColumn As UltraGridColumn)
            Me.SummaryType = summaryType
            Me.SourceColumn = sourceColumn
        End Sub

        ''' <summary>The form the designers write: the source column is named by key and found in the band once added.</summary>
        Public Sub New(key As String, summaryType As SummaryType, customSummaryCalculator As Object, sourceColumnKey As String, sourceColumnIndex As Integer, sourceColumnIsInBand As Boolean,
                       bandKey As String, bandIndex As Integer, summaryPosition As SummaryPosition, summaryPositionColumnKey As String, summaryPositionColumnIndex As Integer, summaryPositionColumnIsInBand As Boolean)
            Me.Key = key
            Me.SummaryType = summaryType
            Me.SummaryPosition = summaryPosition
            m_SourceColumnKey = sourceColumnKey
        End Sub

        Public Property Key As String
        Public Property SummaryType As SummaryType
        Public Property SummaryPosition As SummaryPosition
        Public Property DisplayFormat As String = "{0}"
        Public Property Appearance As New Appearance()
        Public Property GroupBySummaryValueAppearance As New Appearance()
        Public Property Band As UltraGridBand

        Private m_SourceColumn As UltraGridColumn
        Public Property SourceColumn As UltraGridColumn
            Get
                If m_SourceColumn Is Nothing AndAlso Band IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_SourceColumnKey) AndAlso Band.Columns.Exists(m_SourceColumnKey) Then
                    m_SourceColumn = Band.Columns(m_SourceColumnKey)
                End If
                Return m_SourceColumn
            End Get
            Set(value As UltraGridColumn)
                m_SourceColumn = value
            End Set
        End Property

        ''' <summary>Works the summary out over the given rows (rows that are filtered out don't count).</summary>
        Public Function Calculate(rows As IEnumerable(Of UltraGridRow)) As Object
            Dim col = SourceColumn
            Dim values As New List(Of Object)
            For Each r In rows
                If r.IsFilteredOut Then Continue For
                Dim v = If(col Is Nothing, Nothing, r.Cells(col).Value)
                If v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then values.Add(v)
            Next
            Select Case SummaryType
                Case SummaryType.Count
                    Return rows.Count(Function(r) Not r.IsFilteredOut)
                Case SummaryType.Sum
                    Return values.Sum(Function(v) CDec(v))
                Case SummaryType.Average
                    If values.Count = 0 Then Return DBNull.Value
                    Return values.Average(Function(v) CDec(v))
                Case SummaryType.Maximum
                    If values.Count = 0 Then Return DBNull.Value
                    Return values.OrderByDescending(Function(v) v, Comparer(Of Object).Default).First()
                Case SummaryType.Minimum
                    If values.Count = 0 Then Return DBNull.Value
                    Return values.OrderBy(Function(v) v, Comparer(Of Object).Default).First()
                Case Else
                    Return DBNull.Value
            End Select
        End Function
    End Class

    Public Class SummariesCollection
        Inherits Collection(Of SummarySettings)
        Private ReadOnly m_Band As UltraGridBand

        Public Sub New(band As UltraGridBand)
            m_Band = band
        End Sub

        Public Overloads Function Add(summaryType As SummaryType, sourceColumn As UltraGridColumn) As SummarySettings
            Return Add("", summaryType, sourceColumn)
        End Function

        Public Overloads Function Add(key As String, summaryType As SummaryType, sourceColumn As UltraGridColumn) As SummarySettings
            Dim s As New SummarySettings(summaryType, sourceColumn) With {.Key = key}
            Add(s)
            Return s
        End Function

        Public Sub AddRange(summaries As SummarySettings())
            For Each s In summaries
                Add(s)
            Next
        End Sub

        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(s) s.Key = key)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As SummarySettings)
            item.Band = m_Band
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>The value of one summary over a set of rows.</summary>
    Public Class SummaryValue
        Public Sub New(settings As SummarySettings, rows As IEnumerable(Of UltraGridRow))
            SummarySettings = settings
            Value = settings.Calculate(rows)
        End Sub
        Public ReadOnly Property SummarySettings As SummarySettings
        Public ReadOnly Property Value As Object
        Public ReadOnly Property SummaryText As String
            Get
                Return String.Format(SummarySettings.DisplayFormat, Value)
            End Get
        End Property
    End Class

    Public Class SummaryValuesCollection
        Inherits ReadOnlyCollection(Of SummaryValue)
        Public Sub New(values As IList(Of SummaryValue))
            MyBase.New(values)
        End Sub
    End Class

    Partial Public Class RowsCollection
        ''' <summary>The band's summaries worked out over these rows.</summary>
        Public ReadOnly Property SummaryValues As SummaryValuesCollection
            Get
                Dim band = If(Count > 0, Items(0).Band, Nothing)
                Dim values As New List(Of SummaryValue)
                If band IsNot Nothing Then
                    For Each s In band.Summaries
                        values.Add(New SummaryValue(s, Me))
                    Next
                End If
                Return New SummaryValuesCollection(values)
            End Get
        End Property
    End Class

    Public Class AfterSummaryDialogEventArgs
        Inherits EventArgs
        Public Sub New(column As UltraGridColumn, summariesChanged As Boolean)
            Me.Column = column
            Me.SummariesChanged = summariesChanged
        End Sub
        Public ReadOnly Property Column As UltraGridColumn
        Public ReadOnly Property SummariesChanged As Boolean
    End Class

    Partial Public Class UltraGrid
        ''' <summary>Raised once the summaries of a column were chosen.</summary>
        Public Event AfterSummaryDialog As EventHandler(Of AfterSummaryDialogEventArgs)

        Protected Overridable Sub OnAfterSummaryDialog(e As AfterSummaryDialogEventArgs)
            RaiseEvent AfterSummaryDialog(Me, e)
        End Sub
    End Class

#End Region

#Region " Sorted columns "

    ''' <summary>The columns a band is sorted (and grouped) by, in order.</summary>
    Public Class SortedColumnsCollection
        Inherits Collection(Of UltraGridColumn)
        Private ReadOnly m_Band As UltraGridBand

        Public Sub New(band As UltraGridBand)
            m_Band = band
        End Sub

        Public Overloads Function Add(key As String, descending As Boolean) As UltraGridColumn
            Return Add(key, descending, False)
        End Function

        Public Overloads Function Add(key As String, descending As Boolean, groupBy As Boolean) As UltraGridColumn
            Return Add(m_Band.Columns(key), descending, groupBy)
        End Function

        Public Overloads Function Add(column As UltraGridColumn, descending As Boolean) As UltraGridColumn
            Return Add(column, descending, False)
        End Function

        Public Overloads Function Add(column As UltraGridColumn, descending As Boolean, groupBy As Boolean) As UltraGridColumn
            column.SortIndicator = If(descending, SortIndicator.Descending, SortIndicator.Ascending)
            column.IsGroupByColumn = groupBy
            If Not Contains(column) Then Add(column)
            Return column
        End Function

        ''' <summary>Sorts again by the columns held; the stand-in grid keeps the rows in list order, so the marks alone stand.</summary>
        Public Sub RefreshSort(regroup As Boolean)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c In Me
                c.SortIndicator = SortIndicator.None
                c.IsGroupByColumn = False
            Next
            MyBase.ClearItems()
        End Sub
    End Class

#End Region

#Region " Column filters "

    Public Enum FilterComparisionOperator
        Equals = 0
        NotEquals
        LessThan
        LessThanOrEqualTo
        GreaterThan
        GreaterThanOrEqualTo
        [Like]
        Match
        NotLike
        DoesNotMatch
        StartsWith
        DoesNotStartWith
        EndsWith
        DoesNotEndWith
        Contains
        DoesNotContain
        Custom
    End Enum

    Public Enum FilterLogicalOperator
        [And] = 0
        [Or]
    End Enum

    ''' <summary>One test of a column's value.</summary>
    Public Class FilterCondition
        Public Sub New(comparisionOperator As FilterComparisionOperator, compareValue As Object)
            Me.ComparisionOperator = comparisionOperator
            Me.CompareValue = compareValue
        End Sub

        Public Sub New(column As UltraGridColumn, comparisionOperator As FilterComparisionOperator, compareValue As Object)
            Me.New(comparisionOperator, compareValue)
            Me.Column = column
        End Sub

        Public Property Column As UltraGridColumn
        Public Property ComparisionOperator As FilterComparisionOperator
        Public Property CompareValue As Object

        ''' <summary>Whether the row's value of the column passes this test.</summary>
        Public Function MeetsCriteria(row As UltraGridRow) As Boolean
            Dim value = row.Cells(Column).Value
            Dim isNull = value Is Nothing OrElse TypeOf value Is DBNull
            Dim compareNull = CompareValue Is Nothing OrElse TypeOf CompareValue Is DBNull
            Dim text = If(isNull, "", Convert.ToString(value))
            Dim pattern = If(compareNull, "", Convert.ToString(CompareValue))
            Select Case ComparisionOperator
                Case FilterComparisionOperator.Equals
                    If compareNull Then Return isNull
                    Return Not isNull AndAlso Compare(value, CompareValue) = 0
                Case FilterComparisionOperator.NotEquals
                    If compareNull Then Return Not isNull
                    Return isNull OrElse Compare(value, CompareValue) <> 0
                Case FilterComparisionOperator.LessThan
                    Return Not isNull AndAlso Compare(value, CompareValue) < 0
                Case FilterComparisionOperator.LessThanOrEqualTo
                    Return Not isNull AndAlso Compare(value, CompareValue) <= 0
                Case FilterComparisionOperator.GreaterThan
                    Return Not isNull AndAlso Compare(value, CompareValue) > 0
                Case FilterComparisionOperator.GreaterThanOrEqualTo
                    Return Not isNull AndAlso Compare(value, CompareValue) >= 0
                Case FilterComparisionOperator.Like
                    Return text Like pattern
                Case FilterComparisionOperator.NotLike
                    Return Not text Like pattern
                Case FilterComparisionOperator.Match
                    Return Regex.IsMatch(text, pattern, RegexOptions.IgnoreCase)
                Case FilterComparisionOperator.DoesNotMatch
                    Return Not Regex.IsMatch(text, pattern, RegexOptions.IgnoreCase)
                Case FilterComparisionOperator.StartsWith
                    Return text.StartsWith(pattern, StringComparison.CurrentCultureIgnoreCase)
                Case FilterComparisionOperator.DoesNotStartWith
                    Return Not text.StartsWith(pattern, StringComparison.CurrentCultureIgnoreCase)
                Case FilterComparisionOperator.EndsWith
                    Return text.EndsWith(pattern, StringComparison.CurrentCultureIgnoreCase)
                Case FilterComparisionOperator.DoesNotEndWith
                    Return Not text.EndsWith(pattern, StringComparison.CurrentCultureIgnoreCase)
                Case FilterComparisionOperator.Contains
                    Return text.IndexOf(pattern, StringComparison.CurrentCultureIgnoreCase) >= 0
                Case FilterComparisionOperator.DoesNotContain
                    Return text.IndexOf(pattern, StringComparison.CurrentCultureIgnoreCase) < 0
                Case Else
                    Return True
            End Select
        End Function

        Private Shared Function Compare(value As Object, compareValue As Object) As Integer
            Try
                Dim target = Convert.ChangeType(compareValue, value.GetType())
                Return Comparer.Default.Compare(value, target)
            Catch ex As Exception
                Return String.Compare(Convert.ToString(value), Convert.ToString(compareValue), StringComparison.CurrentCultureIgnoreCase)
            End Try
        End Function
    End Class

    Public Class FilterConditionsCollection
        Inherits Collection(Of FilterCondition)
        Private ReadOnly m_Filter As ColumnFilter

        Public Sub New(filter As ColumnFilter)
            m_Filter = filter
        End Sub

        Public Overloads Function Add(comparisionOperator As FilterComparisionOperator, compareValue As Object) As FilterCondition
            Dim fc As New FilterCondition(m_Filter.Column, comparisionOperator, compareValue)
            Add(fc)
            Return fc
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As FilterCondition)
            If item.Column Is Nothing Then item.Column = m_Filter.Column
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>The conditions on one column, joined by the logical operator.</summary>
    Public Class ColumnFilter
        Public Sub New(column As UltraGridColumn)
            Me.Column = column
            FilterConditions = New FilterConditionsCollection(Me)
        End Sub
        Public ReadOnly Property Column As UltraGridColumn
        Public Property LogicalOperator As FilterLogicalOperator
        Public ReadOnly Property FilterConditions As FilterConditionsCollection

        Public Function MeetsCriteria(row As UltraGridRow) As Boolean
            If FilterConditions.Count = 0 Then Return True
            If LogicalOperator = FilterLogicalOperator.Or Then
                Return FilterConditions.Any(Function(fc) fc.MeetsCriteria(row))
            End If
            Return FilterConditions.All(Function(fc) fc.MeetsCriteria(row))
        End Function

        Public Sub ClearFilterConditions()
            FilterConditions.Clear()
        End Sub
    End Class

    ''' <summary>A band's column filters, one for each column (made when first asked for).</summary>
    Public Class ColumnFiltersCollection
        Implements IEnumerable(Of ColumnFilter)
        Private ReadOnly m_Band As UltraGridBand
        Private ReadOnly m_Filters As New Dictionary(Of UltraGridColumn, ColumnFilter)

        Public Sub New(band As UltraGridBand)
            m_Band = band
        End Sub

        Default Public ReadOnly Property Item(column As UltraGridColumn) As ColumnFilter
            Get
                Dim f As ColumnFilter = Nothing
                If Not m_Filters.TryGetValue(column, f) Then
                    f = New ColumnFilter(column)
                    m_Filters.Add(column, f)
                End If
                Return f
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As ColumnFilter
            Get
                Return Item(m_Band.Columns(key))
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ColumnFilter
            Get
                Return Item(m_Band.Columns(index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Band.Columns.Count
            End Get
        End Property

        Public Sub ClearAllFilters()
            For Each f In m_Filters.Values
                f.FilterConditions.Clear()
            Next
        End Sub

        ''' <summary>Whether the row passes the filters of every column.</summary>
        Public Function RowMeetsCriteria(row As UltraGridRow) As Boolean
            Return m_Filters.Values.All(Function(f) f.MeetsCriteria(row))
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ColumnFilter) Implements IEnumerable(Of ColumnFilter).GetEnumerator
            Return m_Band.Columns.Select(Function(c) Item(c)).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Partial Public Class UltraGridBand
        Private m_ColumnFilters As ColumnFiltersCollection
        Public ReadOnly Property ColumnFilters As ColumnFiltersCollection
            Get
                If m_ColumnFilters Is Nothing Then m_ColumnFilters = New ColumnFiltersCollection(Me)
                Return m_ColumnFilters
            End Get
        End Property
    End Class

    Partial Public Class UltraGridLayout
        ''' <summary>Tests the rows against the filters anew (a row's IsFilteredOut reads them as asked), and redraws the grid.</summary>
        Public Sub RefreshFilters()
            If Grid IsNot Nothing Then Grid.Invalidate()
        End Sub
    End Class

#End Region

End Namespace
