' Holds hire billing lookup rows as view models and exposes a filtered, size-limited view of them
' for binding. Reading vmFilteredLK while vmLK is empty can start a background server load through
' LoadLookupItemsAsync. That load rebuilds vmLK, raises a change for vmFilteredLK so bindings read
' it again, and selects a default item. FilterChanged clears vmLK, so the next read of
' vmFilteredLK starts a fresh load.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class LKHireBillingViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKHireBillingViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() = False Then
                        ' A server load starts only when LoadLargeTableLKRecords returns False and
                        ' the filter has at least three characters. The query matches HireIDs that
                        ' start with the filter, with single quotes doubled, so O'Br becomes
                        ' HireID like 'O''Br%'.
                        If LKFilter.Length >= 3 Then
                            Task.Run(Async Function()
                                         Await LoadLookupItemsAsync($"HireID like '{LKFilter.Replace("'", "''")}%'")
                                         RaisePropertyChanged(NameOf(vmFilteredLK))
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If
                Dim BaseResult As IEnumerable(Of LKHireBillingViewModel) = GetFilteredLKList()
                ' A non-Nothing result from the base filter takes precedence over the default Take
                ' below, which leaves out archived rows unless IncludeArchive is set.
                If BaseResult IsNot Nothing Then Return BaseResult
                If EnsembleViewModel.IncludeArchive = True Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKHireBillingViewModel)

    Public Property vmLK As ObservableCollection(Of LKHireBillingViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKHireBillingViewModel))
            ' Moving the CollectionChanged handler from the old collection to the new one stops a
            ' discarded collection from still calling ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(vmLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' Index -1 selects the first item that is both shown and not archived.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DataProxy = New HireBillingProxy()
        Dim ServerData As ServerLKModelListReplyContext(Of LKHireBillingModel) = Await DataProxy.HireBillingLookupAsync(Predicate, UseMaster)
        ' vmLK is replaced on both paths, so a failed reply leaves an empty list rather than
        ' Nothing, and later reads of vmFilteredLK do not start another load.
        If ServerData.Success = False Then
            vmLK = New ObservableCollection(Of LKHireBillingViewModel)
        Else : vmLK = New ObservableCollection(Of LKHireBillingViewModel)
            For Each m In ServerData.ModelList
                Dim item = New LKHireBillingViewModel
                item.LKHireBillingModel = m
                item.ParentCollection = Me
                vmLK.Add(item)
            Next
        End If
        RaisePropertyChanged(NameOf(vmFilteredLK))
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return ServerData

    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns a new default reply without contacting the server.
        Dim replyContext As ServerReplyContext = Await Task.FromResult(New ServerReplyContext())
        Return replyContext
    End Function
End Class
