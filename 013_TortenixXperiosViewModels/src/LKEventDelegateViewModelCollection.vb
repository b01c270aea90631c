' Holds lookup view models for event delegates and loads them lazily from the server. Reading
' VMFilteredLK while VMLK is empty starts a background query built from LKFilter and returns
' Nothing. LoadLookupItemsAsync then replaces VMLK and either auto-selects an item or raises a
' change notice for VMFilteredLK, so the view reads it again. FilterChanged clears VMLK so the
' next read queries afresh, and GettingData keeps overlapping reads from starting a second query.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel

Public Class LKEventDelegateViewModelCollection
  Inherits LKBaseViewModelCollection

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKEventDelegateViewModel)
    Get
      Try
        ' With no list yet, the getter returns Nothing at once and fills VMLK in the background;
        ' the later change notice causes a second read that reaches the filtering below.
        If VMLK Is Nothing Then
          If GettingData Then
            Return Nothing
          End If
          GettingData = True
          Task.Run(Async Function()
                     Try
                       ' A 36-character filter with a hyphen at index 8 is treated as a GUID and
                       ' matched exactly. Otherwise EventID is prefix-matched, but only when the
                       ' large-table load returns false and the filter has at least three
                       ' characters, so "ab" loads nothing. Single quotes are doubled in the query
                       ' text.
                       If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                         Await LoadLookupItemsAsync($"EventDelegate = '{LKFilter.ToLower.Replace("'", "''")}'")
                       Else
                         If Not (Await LoadLargeTableLKRecordsAsync() OrElse LKFilter.Length < 3) Then
                           Await LoadLookupItemsAsync($"EventID like '{LKFilter.Replace("'", "''")}%'")
                         End If
                         GettingData = False
                       End If
                     Finally
                       GettingData = False
                     End Try
                   End Function)
          Return Nothing
        End If
        ' A non-null result from GetFilteredLKList takes precedence; otherwise at most
        ' LookupTakeNo items are returned, with archived ones dropped unless IncludeArchive is
        ' set.
        Dim tmp As IEnumerable(Of LKEventDelegateViewModel) = GetFilteredLKList()
        If Not tmp Is Nothing Then
          Return tmp
        End If
        If XperiosViewModel.IncludeArchive Then
          Return VMLK.Take(XperiosViewModel.LookupTakeNo)
        End If
        Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
      Catch ex As Exception

        Return Nothing
      End Try
    End Get
  End Property


#Region "Member vars"
  Private m_vmLK As ObservableCollection(Of LKEventDelegateViewModel)
#End Region

#Region "Properties"
  Public Property VMLK As ObservableCollection(Of LKEventDelegateViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKEventDelegateViewModel))
      ' Moving the handler keeps ListChanged attached only to the current collection.
      If Not m_vmLK Is Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If Not m_vmLK Is Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("VMLK")
    End Set
  End Property
#End Region

#Region "Methods"
  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    VMLK?.Where(Function(x) x.LKEventDelegateModel.ID = ID).FirstOrDefault?.LookupChanged("")
  End Sub


  Public Overrides Sub FilterChanged()
    VMLK = Nothing
  End Sub

#Region "Lookup items"
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim tmpReply As ServerLKModelListReplyContext(Of LKEventDelegateModel)
    'load the lookup items into memory
    tmpReply = Await New EventDelegateProxy().EventDelegateLookupAsync(Predicate)

    ' A failed reply still yields an empty collection, so VMLK is no longer Nothing and the getter
    ' won't query again until FilterChanged.
    If Not tmpReply.Success Then
      VMLK = New ObservableCollection(Of LKEventDelegateViewModel)
    Else
      VMLK = New ObservableCollection(Of LKEventDelegateViewModel)

      For Each evetDele In tmpReply.ModelList
        VMLK.Add(New LKEventDelegateViewModel With {
          .LKEventDelegateModel = evetDele,
          .ParentCollection = Me
        })
      Next
    End If

    If AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    Else
      RaisePropertyChanged("VMFilteredLK")
    End If

    Return tmpReply
  End Function

  Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
  End Function
#End Region

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' -1 picks the first item that is shown and not archived.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
    End If


  End Function

#End Region


End Class
