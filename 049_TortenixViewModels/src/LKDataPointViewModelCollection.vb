Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKDataPointViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKDataPointViewModel)

    ''' <summary>
    ''' Computed on each read; anything that alters vmLK, the filter or the archive setting raises
    ''' "vmFilteredLK" itself.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKDataPointViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Dim lv As IEnumerable(Of LKDataPointViewModel) = GetFilteredLKList()
            If lv Is Nothing Then lv = vmLK.Where(Function(x) x.DataPointDsc.ToLower.StartsWith(LKFilter.ToLower))
            If EnsembleViewModel.IncludeArchive Then Return lv.Take(EnsembleViewModel.LookupTakeNo)
            Return lv.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKDataPointViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDataPointViewModel))
            m_vmLK = value
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    ''' <summary>
    ''' Index is a position in vmFilteredLK. With -1, the first shown, non-archived item is picked.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
            Return
        End If
        CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim LK As LKDataPointViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        LK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New DataPointProxy()
        Dim Result = Await proxy.DataPointLookupAsync(Predicate, UseMaster)

        vmLK = New ObservableCollection(Of LKDataPointViewModel)()
        If Result.Success Then
            For Each Item As LKDataPointModel In Result.ModelList
                vmLK.Add(New LKDataPointViewModel With {.LKDataPointModel = Item, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Result
    End Function

End Class
