Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKActivityViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKActivityViewModel)

    ''' <summary>
    ''' Computed on each read; anything that alters vmLK, the filter or the archive setting raises
    ''' "vmFilteredLK" itself.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKActivityViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Dim lv As IEnumerable(Of LKActivityViewModel) = GetFilteredLKList()
            If lv Is Nothing Then lv = vmLK.Where(Function(x) x.ActivityDsc.ToLower.StartsWith(LKFilter.ToLower))
            If EnsembleViewModel.IncludeArchive Then Return lv.Take(EnsembleViewModel.LookupTakeNo)
            Return lv.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKActivityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityViewModel))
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
        Dim LK As LKActivityViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        LK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New ActivityProxy()
        Dim Result = Await proxy.ActivityLookupAsync(Predicate, UseMaster)

        vmLK = New ObservableCollection(Of LKActivityViewModel)()
        If Result.Success Then
            For Each Item As LKActivityModel In Result.ModelList
                vmLK.Add(New LKActivityViewModel With {.LKActivityModel = Item, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Result
    End Function

End Class

Public Class LKActivityViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityViewModel

    Public Property LKActivityModel() As LKActivityModel Implements ILKActivityViewModel.LKActivityModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityModel Is Nothing Then Return Guid.Empty
            Return LKActivityModel.ID
        End Get
    End Property

    Public ReadOnly Property [Activity]() As System.Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityModel Is Nothing Then Return Nothing
            Return LKActivityModel.Activity
        End Get
    End Property

    Public ReadOnly Property [ActivityDsc]() As String Implements ILKActivityViewModel.ActivityDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityModel Is Nothing Then Return Nothing
            Return LKActivityModel.ActivityDsc
        End Get
    End Property

    Public ReadOnly Property [ActivityGroup]() As System.Guid? Implements ILKActivityViewModel.ActivityGroup
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityModel Is Nothing Then Return Nothing
            Return LKActivityModel.ActivityGroup
        End Get
    End Property

    Public ReadOnly Property [DefaultSubject]() As System.Guid? Implements ILKActivityViewModel.DefaultSubject
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityModel Is Nothing Then Return Nothing
            Return LKActivityModel.DefaultSubject
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityModel Is Nothing Then Return False
            Return LKActivityModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = ActivityDsc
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
        Dim proxy = New ActivityProxy()
        Dim Result = Await proxy.ActivityLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKActivityModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
