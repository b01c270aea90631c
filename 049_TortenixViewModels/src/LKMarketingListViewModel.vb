Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKMarketingListViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKMarketingListViewModel)

    ''' <summary>
    ''' Computed on each read; anything that alters vmLK, the filter or the archive setting raises
    ''' "vmFilteredLK" itself.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKMarketingListViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Dim lv As IEnumerable(Of LKMarketingListViewModel) = GetFilteredLKList()
            If lv Is Nothing Then lv = vmLK.Where(Function(x) x.MarketingListDsc.ToLower.StartsWith(LKFilter.ToLower))
            If EnsembleViewModel.IncludeArchive Then Return lv.Take(EnsembleViewModel.LookupTakeNo)
            Return lv.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKMarketingListViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKMarketingListViewModel))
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
        Dim LK As LKMarketingListViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        LK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New MarketingListProxy()
        Dim Result = Await proxy.MarketingListLookupAsync(Predicate, UseMaster)

        vmLK = New ObservableCollection(Of LKMarketingListViewModel)()
        If Result.Success Then
            For Each Item As LKMarketingListModel In Result.ModelList
                vmLK.Add(New LKMarketingListViewModel With {.LKMarketingListModel = Item, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Result
    End Function

End Class

Public Class LKMarketingListViewModel
    Inherits LKBaseViewModel
    Implements ILKMarketingListViewModel

    Public Property LKMarketingListModel() As LKMarketingListModel Implements ILKMarketingListViewModel.LKMarketingListModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListModel Is Nothing Then Return Guid.Empty
            Return LKMarketingListModel.ID
        End Get
    End Property

    Public ReadOnly Property [MarketingList]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListModel Is Nothing Then Return Nothing
            Return LKMarketingListModel.MarketingList
        End Get
    End Property

    Public ReadOnly Property [MarketingListDsc]() As String Implements ILKMarketingListViewModel.MarketingListDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListModel Is Nothing Then Return Nothing
            Return LKMarketingListModel.MarketingListDsc
        End Get
    End Property

    Public ReadOnly Property [Query]() As String Implements ILKMarketingListViewModel.Query
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListModel Is Nothing Then Return Nothing
            Return LKMarketingListModel.Query
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListModel Is Nothing Then Return False
            Return LKMarketingListModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = MarketingListDsc
            Return Str
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            Dim Str As String = GetAbbrv()
            If Str = "" Then Str = CoreFunctions.GetAbbreviation(DisplayName)
            Return Str
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New MarketingListProxy()
        Dim Result = Await proxy.MarketingListLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKMarketingListModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
