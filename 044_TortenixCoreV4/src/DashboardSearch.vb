''' <summary>
''' Holds one named dashboard search: its selectable columns, the column currently chosen and the
''' entered value, which is free text or a dropdown Guid.
''' </summary>
Public Class DashboardSearch

  Public Sub New()
    ' Starts with an empty list, so callers can add columns without first checking for Nothing.
    Me.SearchColumns = New List(Of DashboardSearchColumn)
  End Sub

  Public Property SearchName As String
  Public Property CurrentSearchColumn As DashboardSearchColumn
  Public Property DropDownValue As Guid
  Public Property TextValue As String
  Public Property SearchColumns As List(Of DashboardSearchColumn)
  Public Class DashboardSearchColumn

    Public Property ColumnName As String
    Public Property ColumnText As String
    Public Property SearchType As SearchType

    Public Sub New(ColumnName As String, ColumnText As String, SearchType As SearchType)
      Me.ColumnName = ColumnName
      Me.ColumnText = ColumnText
      Me.SearchType = SearchType
    End Sub

  End Class
  Public Enum SearchType
    [None]
    Text
    DropDown
    Filter
    ' The names the dashboard's callers use, as aliases.
    [NotSet] = [None]
    ''' <summary>
    ''' StartsWith and Exact both store Text's value, so a stored SearchType cannot tell them apart
    ''' from Text or from each other.
    ''' </summary>
    [StartsWith] = Text
    [Exact] = Text
    [Contains] = Filter
  End Enum
End Class
