Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKVisionObservationCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKVisionObservationCategoryViewModel)

    ''' <summary>
    ''' Computed on each read; anything that alters vmLK, the filter or the archive setting raises
    ''' "vmFilteredLK" itself.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKVisionObservationCategoryViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Dim lv As IEnumerable(Of LKVisionObservationCategoryViewModel) = GetFilteredLKList()
            If lv Is Nothing Then lv = vmLK.Where(Function(x) x.VisionObservationCategoryDsc.ToLower.StartsWith(LKFilter.ToLower))
            If EnsembleViewModel.IncludeArchive Then Return lv.Take(EnsembleViewModel.LookupTakeNo)
            Return lv.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKVisionObservationCategoryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationCategoryViewModel))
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
        Dim LK As LKVisionObservationCategoryViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        LK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New VisionObservationCategoryProxy()
        Dim Result = Await proxy.VisionObservationCategoryLookupAsync(Predicate, UseMaster)

        vmLK = New ObservableCollection(Of LKVisionObservationCategoryViewModel)()
        If Result.Success Then
            For Each Item As LKVisionObservationCategoryModel In Result.ModelList
                vmLK.Add(New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = Item, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Result
    End Function

End Class

Public Class LKVisionObservationCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationCategoryViewModel

    Public Property LKVisionObservationCategoryModel() As LKVisionObservationCategoryModel Implements ILKVisionObservationCategoryViewModel.LKVisionObservationCategoryModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return Guid.Empty
            Return LKVisionObservationCategoryModel.ID
        End Get
    End Property

    Public ReadOnly Property [VisionObservationCategory]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryModel.VisionObservationCategory
        End Get
    End Property

    Public ReadOnly Property [VisionObservationCategoryDsc]() As String Implements ILKVisionObservationCategoryViewModel.VisionObservationCategoryDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryModel.VisionObservationCategoryDsc
        End Get
    End Property

    Public ReadOnly Property [VisionObservationCategoryNo]() As Byte Implements ILKVisionObservationCategoryViewModel.VisionObservationCategoryNo
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryModel.VisionObservationCategoryNo
        End Get
    End Property

    Public ReadOnly Property [CategoryExplanation]() As String Implements ILKVisionObservationCategoryViewModel.CategoryExplanation
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryModel.CategoryExplanation
        End Get
    End Property

    Public ReadOnly Property [NoOfQuestions]() As Byte Implements ILKVisionObservationCategoryViewModel.NoOfQuestions
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryModel.NoOfQuestions
        End Get
    End Property

    Public ReadOnly Property [VisionObservationSection]() As Guid Implements ILKVisionObservationCategoryViewModel.VisionObservationSection
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryModel.VisionObservationSection
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryModel Is Nothing Then Return False
            Return LKVisionObservationCategoryModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = VisionObservationCategoryDsc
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
        Dim proxy = New VisionObservationCategoryProxy()
        Dim Result = Await proxy.VisionObservationCategoryLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKVisionObservationCategoryModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
