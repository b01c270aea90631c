' Keeps a lookup list of exam session grades that loads lazily from the server. Reading
' vmFilteredLK while vmLK is empty starts a background query matching the current filter as a
' prefix. LoadLookupItemsAsync wraps each returned model in a view model, stores the list in vmLK,
' announces the change so binders read again, and selects the first eligible item. FilterChanged
' clears vmLK, so the next read reloads. m_LoadingFilter remembers which filter is loading, which
' stops repeated reads from starting duplicate loads.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class LKExamSessionGradeViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKExamSessionGradeViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        Dim sFilter As String = LKFilter
                        ' A load starts only when the filter has at least three characters and is
                        ' not already loading. For example, "Ab" does nothing, "Abc" starts one
                        ' load, and another read with "Abc" during that load starts none.
                        If LKFilter.Length >= 3 AndAlso sFilter <> m_LoadingFilter Then
                            m_LoadingFilter = sFilter
                            ' The load runs on another thread and is not awaited, so the getter
                            ' returns Nothing at once. The change notification raised later makes
                            ' binders read the property again.
                            Task.Run(Async Function()
                                         Try
                                             ' Doubling single quotes keeps the filter text inside
                                             ' the quoted prefix pattern, so "O'B" is sent as
                                             ' "O''B".
                                             Await LoadLookupItemsAsync("ExamSession like '" & sFilter.Replace("'", "''") & "%'", False)
                                         Finally
                                             ' The marker is cleared only if it still holds this
                                             ' filter, so a newer load's guard stays in place.
                                             If m_LoadingFilter = sFilter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' A result for a filter that has since changed is dropped.
                                         If sFilter <> LKFilter Then vmLK = Nothing
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                Else
                    'Return filtered List
                    Dim FilteredList As IEnumerable(Of LKExamSessionGradeViewModel) = GetFilteredLKList()
                    ' A non-Nothing result from GetFilteredLKList wins over the archive and count
                    ' rules below.
                    If FilteredList IsNot Nothing Then Return FilteredList
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception makes the getter return Nothing, the same result as "not loaded
                ' yet".
                Return Nothing
            End Try
        End Get
    End Property
    Public Overrides Async Function InitialLoadLookupItemsAsync() As [Task](Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim oLKProxy As New ExamSessionGradeProxy
        Dim oLKReply As ServerLKModelListReplyContext(Of LKExamSessionGradeModel) = Await oLKProxy.ExamSessionGradeLookupAsync(Predicate, UseMaster)
        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim LoadedList As New ObservableCollection(Of LKExamSessionGradeViewModel)
        ' A failed reply still sets vmLK to an empty list, so reads stop starting loads until
        ' FilterChanged clears it.
        If Not oLKReply.Success Then
            vmLK = LoadedList
        Else
            For Each oLKModel As LKExamSessionGradeModel In oLKReply.ModelList
                Dim oLKVM As New LKExamSessionGradeViewModel
                oLKVM.LKExamSessionGradeModel = oLKModel
                oLKVM.ParentCollection = Me
                LoadedList.Add(oLKVM)
            Next
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Passing -1 selects the first shown, non-archived item of the filtered view.
        If LoadedList.Count > 0 Then SetSelected(-1)
        Return oLKReply
    End Function
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Private m_LoadingFilter As String
    Private m_vmLK As ObservableCollection(Of LKExamSessionGradeViewModel)
    Public Property vmLK As ObservableCollection(Of LKExamSessionGradeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKExamSessionGradeViewModel))
            ' The handler is moved from the old list to the new one, so a replaced collection
            ' keeps no subscription.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Public Sub SetSelected(Index As Integer)
        ' A filter change during a load leaves no list to select from.
        Dim Items = vmFilteredLK
        If Items Is Nothing Then Return
        If Index = -1 Then
            Me.CurrentLKModel = Items.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            ' The index counts positions in the filtered sequence, not in vmLK.
            Me.CurrentLKModel = Items(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Nothing happens when vmLK is Nothing or no item has the given ID.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next vmFilteredLK read start a fresh load for the new
        ' filter.
        vmLK = Nothing
    End Sub
End Class
