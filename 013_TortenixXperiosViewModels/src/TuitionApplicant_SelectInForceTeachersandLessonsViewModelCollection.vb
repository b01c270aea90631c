' Holds a list of view models, each wrapping one in-force teacher-and-lesson record for a tuition
' applicant, and fills it from the server. A caller builds the collection with one of the
' parent-linking constructors, which initialise it and define its toolbar, then calls
' GetItemsAsync. The proxy reply goes to LoadListAsync, which rebuilds the list and gives each row
' a nested diary collection whose parent is this collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class TuitionApplicant_SelectInForceTeachersandLessonsViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectInForceTeachersandLessonsViewModel)


#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Used when there is only a container, so both parent links are cleared and
    ''' IsDependancyViewModel is set to False.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With ParentViewModel omitted, the updateable parent also serves as the direct parent:
        ' New(p, c) sets both links to p.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

    Public Overloads Function Add(TuitionApplicant_SelectInForceTeachersandLessonsModel As TuitionApplicant_SelectInForceTeachersandLessonsModel) As TuitionApplicant_SelectInForceTeachersandLessonsViewModel
        ' Wraps the model in a new view model bound to this collection and returns it, raising no
        ' list change here.
        Return New TuitionApplicant_SelectInForceTeachersandLessonsViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectInForceTeachersandLessonsModel}
    End Function
#Region "List Data Access Methods"    'Asynch Methods
    Public Async Function GetItemsAsync(Debtor As Guid, AcademicYear As Guid, FromDate As Date, ToDate As Date) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectInForceTeachersandLessonsModel))
        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectInForceTeachersandLessonsModel) = Await New Tortenix.Xperios.DataProxy.TuitionApplicantProxy(Me.UseMaster, False).SelectInForceTeachersandLessonsAsync(Debtor, AcademicYear, FromDate, ToDate)
        ' The reply is returned even after loading so the caller can check Success itself.
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function
#End Region
#Region "Client/Server Data Transfer Methods"
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectInForceTeachersandLessonsModel)) As Task
        ' On a failed reply the current rows stay as they are.
        If ServerReply.Success = True Then
            Me.VmList.Clear()
            For Each Model As TuitionApplicant_SelectInForceTeachersandLessonsModel In ServerReply.ModelList
                Dim NewViewModel As New Tortenix.Xperios.ViewModels.TuitionApplicant_SelectInForceTeachersandLessonsViewModel(Me, True) With {.ItemModel = Model}
                ' Each row finishes initialising before its diary collection is built, so rows
                ' load one after another.
                Await NewViewModel.InitialiseDataloadAsync()

                ' The nested collection shares this collection's updateable and container parents
                ' but names this collection as its direct parent.
                NewViewModel.TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection = New Tortenix.Xperios.ViewModels.TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection(ParentUpdateableViewModel:=Me.ParentUpdateableViewModel, ParentContainerViewModel:=Me.ParentContainerViewModel, ParentViewModel:=Me)
                Await NewViewModel.TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection.LoadListAsync(Model.TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModelList)

            Next
            ' One notification is raised after the whole list is rebuilt, not one per row.
            Me.RaisePropertyChanged(NameOf(vmList))
        End If
        ' Runs on success and failure alike, moving the current record to the last one.
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.Last)
    End Function
#End Region
End Class
