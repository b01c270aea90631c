Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKActivityRateViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKActivityRateViewModel)

    ''' <summary>
    ''' Computed on each read; anything that alters vmLK, the filter or the archive setting raises
    ''' "vmFilteredLK" itself.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKActivityRateViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Dim lv As IEnumerable(Of LKActivityRateViewModel) = GetFilteredLKList()
            If lv Is Nothing Then lv = vmLK.Where(Function(x) x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower))
            If EnsembleViewModel.IncludeArchive Then Return lv.Take(EnsembleViewModel.LookupTakeNo)
            Return lv.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKActivityRateViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityRateViewModel))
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
        Dim LK As LKActivityRateViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        LK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New ActivityRateProxy()
        Dim Result = Await proxy.ActivityRateLookupAsync(Predicate, UseMaster)

        vmLK = New ObservableCollection(Of LKActivityRateViewModel)()
        If Result.Success Then
            For Each Item As LKActivityRateModel In Result.ModelList
                vmLK.Add(New LKActivityRateViewModel With {.LKActivityRateModel = Item, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Result
    End Function

End Class

Public Class LKActivityRateViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityRateViewModel

    Public Property LKActivityRateModel() As LKActivityRateModel Implements ILKActivityRateViewModel.LKActivityRateModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateModel Is Nothing Then Return Guid.Empty
            Return LKActivityRateModel.ID
        End Get
    End Property

    Public ReadOnly Property [ActivityRate]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateModel Is Nothing Then Return Nothing
            Return LKActivityRateModel.ActivityRate
        End Get
    End Property

    Public ReadOnly Property [ActivityRateDsc]() As String Implements ILKActivityRateViewModel.ActivityRateDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateModel Is Nothing Then Return Nothing
            Return LKActivityRateModel.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property [ActivityRateType]() As String Implements ILKActivityRateViewModel.ActivityRateType
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateModel Is Nothing Then Return Nothing
            Return LKActivityRateModel.ActivityRateType
        End Get
    End Property

    Public ReadOnly Property [ActivityRateChargeBasis]() As String Implements ILKActivityRateViewModel.ActivityRateChargeBasis
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateModel Is Nothing Then Return Nothing
            Return LKActivityRateModel.ActivityRateChargeBasis
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateModel Is Nothing Then Return False
            Return LKActivityRateModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = ActivityRateDsc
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
        Dim proxy = New ActivityRateProxy()
        Dim Result = Await proxy.ActivityRateLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKActivityRateModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
