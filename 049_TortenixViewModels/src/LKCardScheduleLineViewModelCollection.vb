Imports System.Collections.ObjectModel
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' Lookup list of card schedule lines. vmLK holds every loaded line, and vmFilteredLK is the
''' limited view that gets bound.
''' </summary>
Public Class LKCardScheduleLineViewModelCollection : Inherits LKBaseViewModelCollection

#Region "Properties"

    ''' <summary>
    ''' This would only be large if a filter has not been set AND AutoCompleteMinLetters are 0 OR if there are many records added in busy periods
    ''' The idea was that in a large table, setting AutoCompleteMinLetters ensures that there are not too many records to cause a lock as they are being filtered
    ''' </summary>
    ''' <value>The vm filtered lk.</value>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKCardScheduleLineViewModel)
        Get
            Try
                ' While vmLK is Nothing, the getter returns Nothing. Any load runs in the
                ' background and raises vmFilteredLK when done, so bindings read it again.
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        'If filter too short, probably because opening form, wait until a user enters more characters before updating the data
                        If LKFilter.Length < 3 Then
                            Return Nothing
                        End If
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter = m_LoadingFilter Then Return Nothing
                        Dim Filter As String = LKFilter
                        m_LoadingFilter = Filter
                        ' The task is not awaited, so the getter returns at once.
                        Task.Run(Async Function()
                                     ' Doubling quotes keeps the filter inside the literal.
                                     ' For example, O'B becomes CardSchedule like 'O''B%', a
                                     ' prefix match.
                                     Try
                                         Await LoadLookupItemsAsync(String.Concat("CardSchedule like '", Filter.Replace("'", "''"), "%'"))
                                     Finally
                                         If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                     End Try
                                     RaisePropertyChanged("vmFilteredLK")
                                 End Function).ConfigureAwait(False)
                    End If
                    Return Nothing
                Else
                    ' A list from GetFilteredLKList wins, and the Take limit applies only when
                    ' it is Nothing.
                    Dim lst As IEnumerable(Of LKCardScheduleLineViewModel) = GetFilteredLKList()
                    If lst IsNot Nothing Then Return lst
                    If EnsembleViewModel.IncludeArchive Then
                        'Use take for performance reasons
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        ' Archived lines are hidden unless IncludeArchive is set, and at most
                        ' LookupTakeNo lines are returned.
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Callers get Nothing both before a load and after an error.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKCardScheduleLineViewModel)
    Private m_LoadingFilter As String
    Public Property vmLK As ObservableCollection(Of LKCardScheduleLineViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCardScheduleLineViewModel))
            ' The old list is unhooked first, so ListChanged only fires for the current list.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

#End Region

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Set the Current Item
    ''' </summary>
    ''' <param name="Index">Index.</param>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 selects the first shown, non-archived line.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And Not x.Archive).FirstOrDefault
        Else
            ' ElementAtOrDefault gives Nothing for an index out of range.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The search uses the full loaded list, not the filtered view.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing vmLK makes the next read of vmFilteredLK load again with the new filter.
        vmLK = Nothing
    End Sub

#End Region

#Region "Load Data"

    ''' <summary>
    ''' Fills the CardScheduleLine viewmodel collection once CardScheduleLine model
    ''' list is retrieved
    ''' </summary>
    ''' <returns>Task.</returns>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Proxy As New CardScheduleLineProxy
        Dim reply As ServerLKModelListReplyContext(Of LKCardScheduleLineModel) = Await Proxy.CardScheduleLineLookupAsync(Predicate, UseMaster)

        If Not reply.Success Then
            ' A failed reply still leaves an empty list, so vmFilteredLK does not start a new
            ' load on every read.
            vmLK = New ObservableCollection(Of LKCardScheduleLineViewModel)
        Else
            Dim newLK As New ObservableCollection(Of LKCardScheduleLineViewModel)
            For Each LK In reply.ModelList
                'Hack for Studentbase.BaseViewModelList
                'The model itself is in .model.
                'Originally, I had the .Model in the (derived)  viewmodel, but changed it to the base viewmodel so
                'it could be used in other projects. But I kept the .MOdel only as the abse viweodle can have any model!
                'the "new" way is to set the .ID to ID and CardScheduleLine
                'the Model in the viewmodleBase is the unpopulated Lookup model which contains only ID, .cardschedule
                'the viewmodel is the viewmodelbase + the original we had here - model as the cardscheduleline
                'Not elegant, but makes reuseability possible
                'The "FilteredList property" returns Studentlist (or CardScheduleLineList) according to what is here
                'Do NOT confuse with vmFilteredLK which filters vmLK using the Core functionality.
                'BaseViewModelLaist<T> automatically uses the model if in the viewmodel
                Dim LK_VM As New LKCardScheduleLineViewModel With {.LKCardScheduleLineModel = LK,
                        .ParentCollection = Me}
                newLK.Add(LK_VM)
            Next
            vmLK = newLK
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' A line is only selected when something was loaded.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return reply
    End Function

    ''' <summary>
    ''' Initials the load lookup items asynchronous.
    ''' </summary>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Nothing loads up front; loading waits until vmFilteredLK is read.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function

#End Region

End Class
