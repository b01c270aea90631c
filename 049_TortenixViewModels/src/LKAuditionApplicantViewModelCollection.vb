' Keeps the audition-applicant lookup list and loads it from the server on demand. Reading
' vmFilteredLK while vmLK is Nothing may start a background prefix search through
' LoadLookupItemsAsync. That load fills vmLK, raises vmFilteredLK again and selects the first
' shown, non-archived item. FilterChanged sets vmLK to Nothing, so the next read goes back through
' the loading path; m_LoadingFilter is shared between the getter and the background task.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Public Class LKAuditionApplicantViewModelCollection
  Inherits LKBaseViewModelCollection
  '/////////////////////////////////////////////////////
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionApplicantViewModel)
    Get
      Try
        ' Until vmLK is loaded the getter returns Nothing, and bindings pick up the list when the
        ' load raises vmFilteredLK.
        If ( vmLK Is Nothing ) Then
          If ( Not LoadLargeTableLKRecords() ) Then
            ' The server is queried only once the filter has three or more characters. Quotes are
            ' doubled to keep the text inside the literal, and the trailing % makes it a prefix
            ' match: "O'Br" becomes Audition like 'O''Br%'. Reads made while a search for the same
            ' filter is running start no other.
            If ( LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter ) Then
              ' The filter is copied so the task searches with the text of this read, even if
              ' LKFilter changes meanwhile.
              Dim Filter As String = LKFilter
              ' Set before the task starts, so a read made straight after sees the search as
              ' running.
              m_LoadingFilter = Filter
              Task.Run(Async Function()
                         Try
                           Await LoadLookupItemsAsync("Audition like '" & Filter.Replace("'", "''") & "%'", False)
                         Finally
                           ' Cleared only if no newer filter has replaced it; if the load throws,
                           ' it is still cleared but the notification below is skipped.
                           If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                         End Try
                         RaisePropertyChanged("vmFilteredLK")
                       End Function).ConfigureAwait(False)
            End If
          End If
          Return Nothing
        End If

        ' A list from GetFilteredLKList wins; otherwise the first LookupTakeNo rows are used,
        ' skipping archived ones unless IncludeArchive is set.
        Dim dList As IEnumerable(Of LKAuditionApplicantViewModel) = GetFilteredLKList()
        If ( dList IsNot Nothing ) Then
          Return dList
        End If

        If EnsembleViewModel.IncludeArchive Then
          Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
        Else
          Return vmLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
        End If

      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property
  '/////////////////////////////////////////////////////
  Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantViewModel)
  Private m_LoadingFilter As String
  Public Property vmLK As Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantViewModel))
      ' The handler moves from the old collection to the new one, so a replaced list is no longer
      ' listened to.
      If ( m_vmLK IsNot Nothing ) Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If ( m_vmLK IsNot Nothing ) Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("vmLK")
    End Set
  End Property
  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

  Public Sub SetSelected(Index As Integer)
    If ( Index = -1 ) Then
      ' A failed read or no match leaves the selection as Nothing.
      CurrentLKModel = vmFilteredLK?.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK(Index)
    End If
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' An unknown ID or an unloaded list does nothing.
    vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
  End Sub
  '/////////////////////////////////////////////////////
  Public Overrides Sub FilterChanged()
    ' The next vmFilteredLK read then starts a search for the new filter.
    vmLK = Nothing 'force a refresh... bad
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "",
                                                        Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
    Try
      Dim AuditionProxy As New AuditionApplicantProxy
      Dim serverReply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await AuditionProxy.AuditionApplicantLookupAsync(Predicate, UseMaster)
      If Not serverReply.Success Then
        ' A failed reply still sets an empty list rather than Nothing, so reads don't query again
        ' until the filter changes.
        vmLK = New ObjectModel.ObservableCollection(Of LKAuditionApplicantViewModel)
      Else
        vmLK = New ObjectModel.ObservableCollection(Of LKAuditionApplicantViewModel)
        For Each AuditionApplicantModel As LKAuditionApplicantModel In serverReply.ModelList
          Dim AuditionApplicantViewModel = New LKAuditionApplicantViewModel
          AuditionApplicantViewModel.LKAuditionApplicantModel = AuditionApplicantModel
          AuditionApplicantViewModel.ParentCollection = Me
          vmLK.Add(AuditionApplicantViewModel)
        Next
      End If
      RaisePropertyChanged("vmFilteredLK")

      ' With no rows the current selection is left as it was.
      If ( vmLK.Count > 0 ) Then
        SetSelected(-1)
      End If
      Return serverReply

    Catch ex As Exception
      Throw
    End Try
  End Function
  Public Overrides Async Function InitialLoadLookupItemsAsync() As Threading.Tasks.Task(Of ServerReplyContext)
    Try


      ' Nothing is loaded here; an empty reply is returned.
      Return Await Task.FromResult(New ServerReplyContext)

    Catch ex As Exception
      Throw
    End Try
  End Function




End Class
