Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKDocumentTemplateViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKDocumentTemplateViewModel)

    ''' <summary>
    ''' Computed on each read; anything that alters vmLK, the filter or the archive setting raises
    ''' "vmFilteredLK" itself.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKDocumentTemplateViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Dim lv As IEnumerable(Of LKDocumentTemplateViewModel) = GetFilteredLKList()
            If lv Is Nothing Then lv = vmLK.Where(Function(x) x.DocumentTemplateVariationName.ToLower.StartsWith(LKFilter.ToLower))
            If EnsembleViewModel.IncludeArchive Then Return lv.Take(EnsembleViewModel.LookupTakeNo)
            Return lv.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKDocumentTemplateViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDocumentTemplateViewModel))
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
        Dim LK As LKDocumentTemplateViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        LK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New DocumentTemplateProxy()
        Dim Result = Await proxy.DocumentTemplateLookupAsync(Predicate, UseMaster)

        vmLK = New ObservableCollection(Of LKDocumentTemplateViewModel)()
        If Result.Success Then
            For Each Item As LKDocumentTemplateModel In Result.ModelList
                vmLK.Add(New LKDocumentTemplateViewModel With {.LKDocumentTemplateModel = Item, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Result
    End Function

End Class

Public Class LKDocumentTemplateViewModel
    Inherits LKBaseViewModel
    Implements ILKDocumentTemplateViewModel

    Public Property LKDocumentTemplateModel() As LKDocumentTemplateModel Implements ILKDocumentTemplateViewModel.LKDocumentTemplateModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateModel Is Nothing Then Return Guid.Empty
            Return LKDocumentTemplateModel.ID
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplate]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateModel.DocumentTemplate
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateVariationName]() As String Implements ILKDocumentTemplateViewModel.DocumentTemplateVariationName
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateModel.DocumentTemplateVariationName
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateName]() As String Implements ILKDocumentTemplateViewModel.DocumentTemplateName
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateModel.DocumentTemplateName
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateDateModified]() As Date Implements ILKDocumentTemplateViewModel.DocumentTemplateDateModified
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateModel.DocumentTemplateDateModified
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateType]() As Integer Implements ILKDocumentTemplateViewModel.DocumentTemplateType
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateModel.DocumentTemplateType
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateModel Is Nothing Then Return False
            Return LKDocumentTemplateModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = DocumentTemplateVariationName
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
        Dim proxy = New DocumentTemplateProxy()
        Dim Result = Await proxy.DocumentTemplateLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKDocumentTemplateModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
