' Loads working-time lookup entries from the proxy into an observable list of view models, each
' given this collection as its parent, and exposes a filtered view for selection. Loading replaces
' VMLK, which moves the change handler to the new list and raises notification. It then may select
' an item and signals that VMFilteredLK changed.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKWorkingTimeViewModelCollection
  Inherits LKBaseViewModelCollection
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKWorkingTimeViewModel)
    Get
      ' A 36-character filter with "-" at position 8 is taken as a GUID. This branch is outside
      ' the Try, so text of that shape that is not a valid GUID goes to the normal filter instead.
      Dim FilterID As Guid
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, FilterID) Then
        ' A GUID filter skips GetFilteredLKList and matches on item ID alone.
        Return VMLK.Where(Function(x) x.ID = FilterID)
      Else
        Try
          If VMLK Is Nothing Then
            Return Nothing
          Else
            Dim FoundItems = GetFilteredLKList()
            If FoundItems IsNot Nothing Then
              Return FoundItems
            End If
            ' When GetFilteredLKList gives Nothing, the whole unfiltered list is returned.
            Return VMLK
          End If
        Catch ex As Exception
          ' Any exception while filtering yields Nothing instead of reaching the caller.
          Return Nothing
        End Try
      End If
    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKWorkingTimeViewModel)
  Public Property VMLK As ObservableCollection(Of LKWorkingTimeViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKWorkingTimeViewModel))
      ' Detaching from the old list first means a replaced collection no longer calls ListChanged.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("VMLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' An unknown ID is ignored because FirstOrDefault gives Nothing and ?. skips the call.
    VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim reply = Await New WorkingTimeProxy().WorkingTimeLookupAsync(Predicate)
    ' A failed reply still leaves an empty, non-null list for the Count check and filtering below.
    If reply.Success = False Then
      VMLK = New ObservableCollection(Of LKWorkingTimeViewModel)
    Else
      VMLK = New ObservableCollection(Of LKWorkingTimeViewModel)
      For Each model In reply.ModelList
          VMLK.Add(New LKWorkingTimeViewModel With {.LKWorkingTimeModel = model, .ParentCollection = Me})
      Next
    End If

    ' Runs only when AutoSelect is on and at least one item was loaded.
    If Not (AutoSelect = False OrElse VMLK.Count <= 0) Then
      Await SetSelectedAsync(-1)
    End If

    RaisePropertyChanged("VMFilteredLK")
    Return reply
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    ' Index -1 picks the first filtered item that is shown and not archived; for example, [hidden,
    ' archived, shown] selects the third.
    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
    Else
      ' An index outside the filtered list gives Nothing.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
    End If
  End Function

End Class
