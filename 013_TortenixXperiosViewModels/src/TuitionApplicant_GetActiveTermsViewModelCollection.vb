' Loads the active terms for one tuition applicant and one academic year term into a bindable list
' of row view models. The constructors fix how the list links to its parent updateable, parent and
' container view models before initialisation and toolbar setup. GetItemsAsync fetches models
' through the applicant proxy and hands the reply to LoadListAsync, which rebuilds the list only
' when the server call succeeded.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicant_GetActiveTermsViewModelCollection
     Inherits ListBaseViewModelCollection(Of TuitionApplicant_GetActiveTermsViewModel)

    Public Sub New()

        MyBase.New()
    End Sub

    ''' <summary>
    ''' Used when the list stands alone under a container; it explicitly clears the updateable and
    ''' parent links and marks the list as not a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' The model is assigned after the row is constructed with Attach True.
    ''' </summary>
    Public Function Add(TuitionApplicant_GetActiveTermsModel As TuitionApplicant_GetActiveTermsModel) As TuitionApplicant_GetActiveTermsViewModel
        Return New TuitionApplicant_GetActiveTermsViewModel(Me, True) With {.ItemModel = TuitionApplicant_GetActiveTermsModel}
    End Function

    ''' <summary>
    ''' The reply is returned whether or not it succeeded, so callers can inspect Success and any
    ''' server detail themselves.
    ''' </summary>
    Public Async Function GetItemsAsync(TuitionApplicant As Guid, AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_GetActiveTermsModel))
        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_GetActiveTermsModel) = Await New TuitionApplicantProxy(UseMaster, False).GetActiveTermsAsync(TuitionApplicant, AcademicYearTerm)

        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_GetActiveTermsModel)) As Task
        ' On a failed reply the existing rows stay in place rather than being cleared.
        If ServerReply.Success = False Then Exit Function
        VmList.Clear()
        For Each TuitionApplicant_GetActiveTermsModel As TuitionApplicant_GetActiveTermsModel In ServerReply.ModelList
            ' Rows are built with Attach True and are not stored anywhere else here. Each row
            ' finishes its data load before the next one is created, so rows are initialised in
            ' server order.
            Await (New TuitionApplicant_GetActiveTermsViewModel(Me, True) With {.ItemModel = TuitionApplicant_GetActiveTermsModel}).InitialiseDataloadAsync()
        Next
        ' The change notice and the list refresh run only after every row has loaded.
        RaisePropertyChanged("vmList")
        RefreshCollectionList()
    End Function

End Class
