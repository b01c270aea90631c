' Loads register rows for one academic year term, activity plan year and teacher, and exposes them
' as a list of view models. GetItemsAsync fetches the rows through the diary proxy and hands the
' reply to LoadListAsync. LoadListAsync rebuilds the list and gives each row its own tuition
' applicant collection, loaded from the same reply. Each of those child collections gets this
' collection as its parent view model, along with the parents set by the constructor. After every
' load, the current record is moved to the first entry.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Diary_SelectRegisterViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectRegisterViewModel)

#Region "Constructors and initialisation"
    Public Sub New()

    End Sub
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        ' Used when the collection stands alone inside a container: no updateable parent or parent
        ' view model is kept, and it is not marked as a dependancy view model.
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as the parent view
        ' model.
        If (ParentViewModel Is Nothing) Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub
#End Region

#Region "Methods"
    Public Overloads Function Add(Diary_SelectRegisterModel As Diary_SelectRegisterModel) As Diary_SelectRegisterViewModel
        Return New Diary_SelectRegisterViewModel(Me, True) With {.ItemModel = Diary_SelectRegisterModel}
    End Function
    Public Async Function GetItemsAsync(AcademicYearTerm As Guid, ActivityPlanYear As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectRegisterModel))
        Dim RVal = Await New DiaryProxy(UseMaster, False).SelectRegisterAsync(AcademicYearTerm, ActivityPlanYear, TeacherID)
        ' The reply is returned whether or not it succeeded, so callers can check Success
        ' themselves.
        Await LoadListAsync(RVal)
        Return RVal
    End Function

#End Region

#Region "Privates"
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectRegisterModel)) As Task
        If ServerReply.Success Then
            ' Only a successful reply replaces the list; on failure the rows already loaded stay
            ' as they were.
            Me.VmList.Clear()
            For Each Diary_SelectRegisterModel As Diary_SelectRegisterModel In ServerReply.ModelList
                Dim Diary_SelectRegisterViewModel As New Diary_SelectRegisterViewModel(Me, True) With {.ItemModel = Diary_SelectRegisterModel}
                Await Diary_SelectRegisterViewModel.InitialiseDataloadAsync()
                Diary_SelectRegisterViewModel.Diary_SelectRegister_TuitionApplicantViewModelCollection = New Diary_SelectRegister_TuitionApplicantViewModelCollection(ParentUpdateableViewModel, ParentContainerViewModel, Me)
                Await Diary_SelectRegisterViewModel.Diary_SelectRegister_TuitionApplicantViewModelCollection.LoadListAsync(Diary_SelectRegisterModel.Diary_SelectRegister_TuitionApplicantModelList)
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This also runs after a failed reply, resetting the current record to the first of the
        ' rows that were kept.
        RefreshCollectionList(SetCurrentRecordEnum.SetToFirstRecord)
    End Function

#End Region

End Class
