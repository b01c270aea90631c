' Holds event-extra lookup items as view models and exposes a filtered, size-capped view of them
' for binding. Reading vmFilteredLK while no list is loaded may start a background load keyed by
' the current filter text. That load replaces vmLK, raises change notification so bindings read
' again, and picks a default selection. FilterChanged clears vmLK, so the next read of
' vmFilteredLK triggers a fresh load. m_LoadingFilter is shared by the getter and the background
' task so a load already running for the same text is not started again.
Imports Tortenix.Core.Constants
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.ViewModels

Public Class LKEventExtraViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' A List of Look-Up objects
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKEventExtraViewModel)
        Get
            ' Any exception here makes the getter return Nothing instead of reaching the binding.
            Try

                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() = False Then
                        ' A load starts only when LoadLargeTableLKRecords returns False, the
                        ' filter has at least three characters, and no load for that same text is
                        ' running. For example, "ab" loads nothing and "abc" starts a load.
                        ' Nothing is returned meanwhile.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim loadFilter As String = LKFilter
                            m_LoadingFilter = loadFilter
                            Task.Run(Async Function()
                                         Try
                                             ' Single quotes are doubled so the filter text stays
                                             ' inside the literal, and the trailing % makes this a
                                             ' prefix match.
                                             Await LoadLookupItemsAsync("EventExtraDsc like '" & loadFilter.Replace("'", "''") & "%'", False)
                                         Finally
                                             ' The marker is cleared only if no newer load has
                                             ' replaced it.
                                             If loadFilter = m_LoadingFilter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' If the filter changed while loading, the result is
                                         ' discarded so the next read loads for the new text.
                                         If loadFilter <> LKFilter Then vmLK = Nothing
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If

                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList takes precedence. Otherwise the list
                ' is capped at LookupTakeNo, with archived items dropped unless IncludeArchive is
                ' set.
                Dim filterResult As IEnumerable(Of LKEventExtraViewModel) = GetFilteredLKList()

                If filterResult IsNot Nothing Then
                    Return filterResult
                End If

                If ViewModels.EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Take(ViewModels.EnsembleViewModel.LookupTakeNo)
                End If

                Return vmLK.Where(Function(x) x.Archive = False).Take(ViewModels.EnsembleViewModel.LookupTakeNo)

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' List of EventExtra lookup items
    ''' </summary>
    Public Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKEventExtraViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKEventExtraViewModel))
            ' The handler moves from the old collection to the new one, so ListChanged only
            ' follows the current list.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKEventExtraViewModel)
    Private m_LoadingFilter As String
    ''' <summary>
    ''' List Changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' -1 selects the first shown, non-archived item. Any other index is positional in the
            ' filtered view and yields Nothing when out of range.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional chain makes this a no-op when no list is loaded or the ID is not
        ' found.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "",
                                                         Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        '*****************************
        'Now begin the load process
        '*****************************
        Dim dp As New EventExtraProxy
        Dim lookupReplyContext As ServerLKModelListReplyContext(Of LKEventExtraModel)
        Dim vmViewModel As LKEventExtraViewModel
        Dim ModelLK As LKEventExtraModel

        lookupReplyContext = Await dp.EventExtraLookupAsync(Predicate, UseMaster)
        If lookupReplyContext.Success = False Then
            ' A failed load still sets an empty collection, so vmFilteredLK returns an empty
            ' result instead of starting another load.
            vmLK = New Collections.ObjectModel.ObservableCollection(Of LKEventExtraViewModel)
        Else
            vmLK = New Collections.ObjectModel.ObservableCollection(Of LKEventExtraViewModel)
            For Each ModelLK In lookupReplyContext.ModelList
                vmViewModel = New LKEventExtraViewModel
                vmViewModel.LKEventExtraModel = ModelLK
                vmViewModel.ParentCollection = Me
                vmLK.Add(vmViewModel)
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is made only when items came back.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return lookupReplyContext

    End Function

    ''' <summary>
    ''' To be called at Login.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply context without loading anything, since items load on demand
        ' through vmFilteredLK.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
