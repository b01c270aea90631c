Imports System.Reflection
Imports System.Runtime.Serialization
''' <summary>
''' A lookup list as the server sends it: the rows, and when they were read from the server. A client
''' adds filters and reads the rows that pass all of them (GetFilteredLookupList); the list itself
''' stays whole, so a cached copy serves other filters later.
''' </summary>
<Serializable()>
<DataContract()>
Public Class DataObjectLookupBase(Of T As DataObjectLookupRowBase)

    <Serializable()>
    Private Class LookupFilter
        Public ColumnName As String
        Public [Operator] As DataObjectLookupRowBase.FilterOperator
        Public Value As Object
    End Class

    <NonSerialized()>
    Private m_Filters As List(Of LookupFilter)

    Private m_LookupList As List(Of T)

    <DataMember()>
    Public Property LookupList As List(Of T)
        Get
            If m_LookupList Is Nothing Then m_LookupList = New List(Of T)
            Return m_LookupList
        End Get
        Set(value As List(Of T))
            m_LookupList = value
        End Set
    End Property

    <DataMember()>
    Public Property LastServerRefresh As DateTime

    Public Sub New()
    End Sub

    Public Sub New(LookupList As List(Of T))
        m_LookupList = LookupList
        LastServerRefresh = Now
    End Sub

    Private ReadOnly Property Filters As List(Of LookupFilter)
        Get
            If m_Filters Is Nothing Then m_Filters = New List(Of LookupFilter)
            Return m_Filters
        End Get
    End Property

    ''' <summary>
    '''  Adds a filter on a column (a property of the lookup row) for GetFilteredLookupList
    ''' </summary>
    Public Sub AddFilter(ColumnName As String, [Operator] As DataObjectLookupRowBase.FilterOperator, Value As Object)
        Filters.Add(New LookupFilter With {.ColumnName = ColumnName, .Operator = [Operator], .Value = Value})
    End Sub

    ''' <summary>
    '''  Returns the rows that pass every filter added
    ''' </summary>
    Public Function GetFilteredLookupList() As List(Of T)
        Return LookupList.Where(Function(row) Filters.All(Function(f) IsMatch(row, f))).ToList
    End Function

    Private Shared Function IsMatch(row As T, Filter As LookupFilter) As Boolean
        Dim pi As PropertyInfo = row.GetType.GetProperty(Filter.ColumnName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.IgnoreCase)
        If pi Is Nothing Then Throw New Exception(String.Format("Lookup {0} has no column {1}", GetType(T).Name, Filter.ColumnName))

        Dim ColumnValue As Object = pi.GetValue(row, Nothing)

        Select Case Filter.Operator
            Case DataObjectLookupRowBase.FilterOperator.Equals
                Return Object.Equals(ColumnValue, ConvertTo(Filter.Value, pi.PropertyType))
            Case DataObjectLookupRowBase.FilterOperator.NotEqual
                Return Not Object.Equals(ColumnValue, ConvertTo(Filter.Value, pi.PropertyType))
            Case DataObjectLookupRowBase.FilterOperator.GreaterThanOrEqual
                If ColumnValue Is Nothing Then Return False
                Return CType(ColumnValue, IComparable).CompareTo(ConvertTo(Filter.Value, pi.PropertyType)) >= 0
            Case DataObjectLookupRowBase.FilterOperator.Contains
                Return CStr(If(ColumnValue, "")).Contains(CStr(Filter.Value))
            Case DataObjectLookupRowBase.FilterOperator.LikeMultiple
                Return CStr(Filter.Value).Split(","c).Any(Function(v) String.Equals(v.Trim, CStr(If(ColumnValue, "")), StringComparison.OrdinalIgnoreCase))
            Case DataObjectLookupRowBase.FilterOperator.BitMask
                Return CStr(Filter.Value).Any(Function(c) CStr(If(ColumnValue, "")).Contains(c))
        End Select

        Return False
    End Function

    Private Shared Function ConvertTo(Value As Object, PropertyType As Type) As Object
        If Value Is Nothing Then Return Nothing
        Dim TargetType As Type = If(Nullable.GetUnderlyingType(PropertyType), PropertyType)
        If TargetType.IsInstanceOfType(Value) Then Return Value
        If TargetType Is GetType(Guid) Then Return New Guid(CStr(Value))
        Return Convert.ChangeType(Value, TargetType)
    End Function

End Class
