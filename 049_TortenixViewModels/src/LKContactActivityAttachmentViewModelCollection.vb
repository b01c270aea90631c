' Loads contact activity attachment lookups on demand and exposes a filtered, size-limited view of
' them. Reading vmFilteredLK with no loaded list starts a background prefix search through
' ContactActivityAttachmentProxy. LoadLookupItemsAsync fills vmLK, raises a change for
' vmFilteredLK so bound views read it again, and selects a default item. FilterChanged clears
' vmLK, so the next read of vmFilteredLK searches again with the current filter.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix

Public Class LKContactActivityAttachmentViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Local Variables"
    Private m_vmLK As ObservableCollection(Of LKContactActivityAttachmentViewModel)
    Private m_LoadingFilter As String
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Gets a filtered collection of Lookups
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKContactActivityAttachmentViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Below three characters no query is sent and the list stays empty.
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            Call Task.Run(Async Function() As Task
                                              Try
                                                  ' Doubling single quotes keeps the filter inside the
                                                  ' string literal, and the trailing % makes it a
                                                  ' prefix match: the filter O'Br becomes
                                                  ' AttachmentName like 'O''Br%'.
                                                  Await LoadLookupItemsAsync("AttachmentName like '" & Filter.Replace("'", "''") & "%'", False)
                                              Finally
                                                  ' The field is cleared only if no later filter has
                                                  ' replaced it, so a newer search in progress is
                                                  ' still recognised.
                                                  If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                              End Try
                                              ' Raised after the load so a reader that got Nothing
                                              ' earlier reads the property again.
                                              RaisePropertyChanged("vmFilteredLK")
                                          End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' Callers get Nothing until the background load finishes.
                    Return Nothing
                Else
                    Dim vmFilteredLKList As IEnumerable(Of LKContactActivityAttachmentViewModel) = GetFilteredLKList()
                    If vmFilteredLKList IsNot Nothing Then
                        Return vmFilteredLKList
                    ElseIf EnsembleViewModel.IncludeArchive Then
                        ' The list holds only what the prefix search returned, and at most
                        ' LookupTakeNo items are handed out.
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Reached when an exception was caught, so any failure also yields Nothing.
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Selects the CurrentLKModel
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first visible, non-archived item.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' An index outside the filtered list sets CurrentLKModel to Nothing.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' The null-conditional operators make this do nothing before a load or when no item has
        ' the ID.
        Dim LK = vmLK?.Where(Function(x) x.ID = ID).FirstOrDefault
        LK?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Setting Nothing also detaches the old collection's handler, and the next read of
        ' vmFilteredLK starts a new search.
        vmLK = Nothing
    End Sub

#End Region

#Region "Public Properties"
    Public Property vmLK As ObservableCollection(Of LKContactActivityAttachmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKContactActivityAttachmentViewModel))
            If m_vmLK IsNot Nothing Then
                ' Detaches from the outgoing collection so it no longer calls ListChanged.
                RemoveHandler m_vmLK.CollectionChanged, New Specialized.NotifyCollectionChangedEventHandler(AddressOf ListChanged)
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property


#End Region
#Region "Private Methods"
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ContactActivityAttachmentProxy As New ContactActivityAttachmentProxy
        'Assign results to LKViewModel
        Dim LKResults = Await ContactActivityAttachmentProxy.ContactActivityAttachmentLookupAsync(Predicate, UseMaster)
        If LKResults.Success = False Then
            ' A failed lookup still leaves an empty, non-null list, so vmFilteredLK returns an
            ' empty result and starts no new search until FilterChanged runs.
            vmLK = New ObservableCollection(Of LKContactActivityAttachmentViewModel)
        Else
            vmLK = New ObservableCollection(Of LKContactActivityAttachmentViewModel)
            For Each LKItem In LKResults.ModelList
                Dim NewLKModel = New LKContactActivityAttachmentViewModel With {.LKContactActivityAttachmentModel = LKItem, .ParentCollection = Me}
                vmLK.Add(NewLKModel)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            ' Only selects when there is something to select.
            SetSelected(-1)
        End If
        Return LKResults
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply and loads nothing, so records arrive only through the filter
        ' search.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region
End Class
