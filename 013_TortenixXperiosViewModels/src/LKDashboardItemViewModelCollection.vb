' Holds the dashboard item lookup view models, which are loaded lazily through DashboardItemProxy.
' Reading VMFilteredLK while VMLK is Nothing starts GetData in the background and returns Nothing.
' GetData builds a predicate from LKFilter and calls LoadLookupItemsAsync, which rebuilds VMLK and
' then either selects the current item or raises a change notification for VMFilteredLK so bound
' views read it again. FilterChanged clears VMLK, so the next read reloads.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKDashboardItemViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "Properties"
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDashboardItemViewModel)
    Get
      Try
        ' object not created - task to create it underway
        If VMLK Is Nothing Then
          ' While GettingData is set, a load is already running, so no second task is started.
          If GettingData Then Return Nothing

          ' object not created - kick off task
          Task.Run(Function() GetData)
          Return Nothing
        End If

        Dim vmReturn As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
        If vmReturn IsNot Nothing Then Return vmReturn
        If XperiosViewModel.IncludeArchive Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)
        ' Without archive, archived entries are left out; at most LookupTakeNo are shown.
        Return VMLK.Where(Function(m) m.Archive = False).Take(XperiosViewModel.LookupTakeNo)
      Catch ex As Exception
        ' Any exception while filtering gives Nothing, the same result as "not loaded yet".
        Return Nothing
      End Try
    End Get
  End Property
  Public Property VMLK As ObservableCollection(Of LKDashboardItemViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKDashboardItemViewModel))
      ' The handler moves from the old collection to the new one, so only the current collection
      ' is observed.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("VMLK")
    End Set
  End Property
  Private m_vmLK As ObservableCollection(Of LKDashboardItemViewModel)

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub
#End Region

#Region "Refresh"
  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
    If VMLK Is Nothing Then Return
    ' Only the first item with a matching Id is notified; if none matches, nothing happens.
    Dim vmTest = VMLK.Where(Function(m) m.Id = ID).FirstOrDefault
    If vmTest IsNot Nothing Then vmTest.LookupChanged("")
  End Sub
#End Region

#Region "Public Overrides"
  Public Overrides Sub FilterChanged()
    ' Clearing VMLK makes the next VMFilteredLK read start a fresh GetData.
    VMLK = Nothing
  End Sub
#End Region

#Region "Data Retrieval"
  Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
    'Call to get data returns immediately
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
    Dim pReply As ServerLKModelListReplyContext(Of LKDashboardItemModel) = Await New DashboardItemProxy().DashboardItemLookupAsync(Predicate)
    ' On failure VMLK still becomes an empty collection rather than Nothing.
    If Not pReply.Success Then
      VMLK = New ObservableCollection(Of LKDashboardItemViewModel)()
    Else
      VMLK = New ObservableCollection(Of LKDashboardItemViewModel)()
      For Each pLKModel In pReply.ModelList
        VMLK.Add(New LKDashboardItemViewModel With {.LKDashboardItemModel = pLKModel, .ParentCollection = Me})
      Next
    End If

    If AutoSelect AndAlso VMLK.Count > 0 Then
      ' Index -1 selects the item flagged IsCurrent.
      Await SetSelectedAsync(-1)
    Else
      RaisePropertyChanged("VMFilteredLK")
    End If
    Return pReply
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(j) j.IsCurrent).FirstOrDefault)
    Else
      ' ElementAtOrDefault gives Nothing for an index out of range.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
    End If
  End Function

  Private Async Function GetData() As Task
    ' A filter shaped like a GUID string is matched exactly, lowercased, with single quotes
    ' doubled for the predicate.
    If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
      Await LoadLookupItemsAsync("DashboardItem = '" & LKFilter.ToLower.Replace("'", "''") & "'")

      Return
    End If

    If Not Await LoadLargeTableLKRecordsAsync() Then
      ' Prefix search runs only for filters of at least 3 characters, so "abc" gives
      ' DashboardItemDsc like 'abc%'.
      If LKFilter.Length >= 3 Then Await LoadLookupItemsAsync("DashboardItemDsc like '" & LKFilter.Replace("'", "''") & "%'")
    End If
    GettingData = False
  End Function

#End Region
End Class
