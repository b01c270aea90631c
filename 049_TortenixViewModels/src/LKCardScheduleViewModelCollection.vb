Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKCardScheduleViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKCardScheduleViewModel)
    Private m_LoadGeneration As Integer
    Private m_StartedGeneration As Integer = -1

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKCardScheduleViewModel)
        Get
            Try

                If vmLK Is Nothing Then
                    ' the list is set to nothing when the filter changes
                    If LoadLargeTableLKRecords() = False Then
                        ' Below three characters nothing is loaded, so the getter keeps returning
                        ' Nothing until the filter is long enough.
                        ' Only one load is started for each filter generation.
                        Dim generation As Integer = m_LoadGeneration
                        If 3 <= LKFilter.Length AndAlso Interlocked.Exchange(m_StartedGeneration, generation) <> generation Then
                            ' The load is not awaited; the getter returns Nothing now and is read
                            ' again when the load raises the change.
                            Task.Run(Async Function()
                                         ' Quotes are doubled so the filter text stays inside the
                                         ' literal, and the trailing % makes it a prefix match,
                                         ' e.g. "AB" matches "AB123".
                                         Try
                                             Await LoadLookupItemsAsync("InvoiceTransID like '" & LKFilter.Replace("'", "''") & "%'", False)
                                         Finally
                                             ' A load that throws lets the next read try again.
                                             Interlocked.CompareExchange(m_StartedGeneration, -1, generation)
                                         End Try
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' await the loading of data on a thread and just return null while that happens
                    Return Nothing
                End If

                Dim vmFilteredList As IEnumerable(Of LKCardScheduleViewModel) = GetFilteredLKList()

                If vmFilteredList IsNot Nothing Then
                    Return vmFilteredList
                End If

                ' if either no filter has been applied or the Filter is too short
                If EnsembleViewModel.IncludeArchive = True Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If

            Catch ex As Exception
                ' ignore any errors and just return nothing
                Return Nothing
            End Try

        End Get

    End Property

#Region " Public Properties "
    Public Property vmLK As ObservableCollection(Of LKCardScheduleViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKCardScheduleViewModel))
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' -1 selects the first shown, non-archived entry, or Nothing if there is none.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' Index counts positions in the filtered and capped sequence, not in vmLK.
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then Return
        Dim LKCardschedulevm As LKCardScheduleViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If LKCardschedulevm IsNot Nothing Then LKCardschedulevm.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK start a fresh load for the new
        ' filter.
        Interlocked.Increment(m_LoadGeneration)
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DP As CardScheduleProxy
        Dim RealData As ServerLKModelListReplyContext(Of LKCardScheduleModel)
        Dim vmList As ObservableCollection(Of LKCardScheduleViewModel)
        Dim generation As Integer = m_LoadGeneration

        DP = New CardScheduleProxy

        RealData = Await DP.CardScheduleLookupAsync(Predicate, UseMaster)

        If RealData.Success = False Then
            ' Even on failure vmLK gets an empty list, not Nothing, so the getter does not start
            ' another load until the filter changes.
            vmList = New ObservableCollection(Of LKCardScheduleViewModel)
        Else
            vmList = New ObservableCollection(Of LKCardScheduleViewModel)

            For Each LKCardSchedule As LKCardScheduleModel In RealData.ModelList
                Dim vmLKCardscheduleItem As LKCardScheduleViewModel
                vmLKCardscheduleItem = New LKCardScheduleViewModel
                vmLKCardscheduleItem.LKCardScheduleModel = LKCardSchedule
                vmLKCardscheduleItem.ParentCollection = Me
                vmList.Add(vmLKCardscheduleItem)
            Next

        End If
        ' A reply for a filter that has since changed is dropped.
        If generation <> m_LoadGeneration Then Return RealData
        vmLK = vmList
        RaisePropertyChanged("vmFilteredLK")
        ' 5.16.79
        If vmLK.Count > 0 Then Call SetSelected(-1)
        Return RealData
    End Function


    ''' <summary>
    ''' Using this function preserves the vmLK Collection against the excessive calls to CollectionChanged
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply without loading, so vmLK is left unchanged.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

End Class
