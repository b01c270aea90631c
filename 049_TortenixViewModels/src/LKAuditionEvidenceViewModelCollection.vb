' Keeps a lookup list of audition evidence view models and gives bindings a filtered view of it,
' capped in size. While the list is unset, each read of vmFilteredLK may start a background server
' load keyed on the current filter text. That load replaces vmLK and raises a change notice, so
' the binding reads the property again. FilterChanged clears the list, and the next read then
' triggers a fresh load.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports System.ComponentModel
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Public Class LKAuditionEvidenceViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Presentation Model"
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionEvidenceViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' A load starts only when the filter has at least three characters and
                        ' differs from the one already loading, so repeated reads during a request
                        ' start no duplicates: "Sm" starts nothing, "Smi" starts one load.
                        If Not LKFilter.Length < 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' Copied to a local so the background task keeps the filter text as it
                            ' was, even if LKFilter changes later.
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Async Function()
                                         Try
                                             ' Quotes are doubled so the filter stays a single
                                             ' string literal, and the trailing % matches
                                             ' applicants whose name starts with it.
                                             Await LoadLookupItemsAsync("AuditionApplicant like '" & Filter.Replace("'", "''") & "%'")
                                         Finally
                                             ' Runs in Finally so a failed load still lets the
                                             ' same filter retry, and the marker is cleared only
                                             ' if no newer filter has replaced it.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' Bindings get Nothing while loading and refresh on the later change notice.
                    Return Nothing
                End If
                Dim filteredList As IEnumerable(Of LKAuditionEvidenceViewModel) = GetFilteredLKList()
                If filteredList IsNot Nothing Then Return filteredList
                ' The result is capped at LookupTakeNo, and archived rows are dropped unless
                ' IncludeArchive is set.
                If EnsembleViewModel.IncludeArchive Then Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property vmLK() As ObservableCollection(Of LKAuditionEvidenceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionEvidenceViewModel))
            ' The handler is detached from the old list so the replaced collection stops calling
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKAuditionEvidenceViewModel)
    Private m_LoadingFilter As String
    Private Sub ListChanged(sender As Object, e As System.EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' An index of -1 selects the first shown, non-archived item instead of a position.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
            Exit Sub
        End If
        CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing if the list is not loaded or the ID is absent.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub
#End Region
#Region "Model Collection"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply As ServerLKModelListReplyContext(Of LKAuditionEvidenceModel)
        Dim Proxy As New AuditionEvidenceProxy()
        reply = Await Proxy.AuditionEvidenceLookupAsync(Predicate, UseMaster)
        If Not reply.Success Then
            ' A failed reply still leaves an empty, non-null list, so later reads return empty
            ' rather than reloading.
            vmLK = New ObservableCollection(Of LKAuditionEvidenceViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAuditionEvidenceViewModel)
            Dim newVM As LKAuditionEvidenceViewModel
            For Each mdl As LKAuditionEvidenceModel In reply.ModelList
                newVM = New LKAuditionEvidenceViewModel
                newVM.LKAuditionEvidenceModel = mdl
                newVM.ParentCollection = Me
                vmLK.Add(newVM)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return reply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        ' Loads nothing; items arrive through the filter-driven path.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


#End Region
End Class
