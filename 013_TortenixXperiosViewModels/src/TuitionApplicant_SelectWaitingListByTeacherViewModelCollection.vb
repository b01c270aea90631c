' Loads a teacher's waiting-list applicants from the server and presents them as a list of item
' viewmodels for binding. GetItemsAsync asks TuitionApplicantProxy for the rows, then
' LoadListAsync wraps each returned model in an item viewmodel parented to this collection, awaits
' its data load, and refreshes the collection on the first record. The two parent-aware
' constructors set the parent links first, then call InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy

Public Class TuitionApplicant_SelectWaitingListByTeacherViewModelCollection
		Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectWaitingListByTeacherViewModel)
    ''' <summary>
    ''' Constructor used for binding
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor for unparented viewmodels
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' Unparented use: both parent links are cleared and the dependency flag is turned off, so
        ' only the container link is set.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
		Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Constructor for parented viewmodels
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, both parent links point at the same
        ' updateable viewmodel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
		Me.DefineMenuToolBar()
    End Sub
    Public Function Add(TuitionApplicant_SelectWaitingListByTeacherModel As TuitionApplicant_SelectWaitingListByTeacherModel) As TuitionApplicant_SelectWaitingListByTeacherViewModel
        ' Builds an item viewmodel tied to this collection with the model attached; this method
        ' itself does not touch VmList.
        Dim vm As New TuitionApplicant_SelectWaitingListByTeacherViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectWaitingListByTeacherModel}
        Return vm
    End Function

    ''' <summary>
    ''' Populates the List with all the records for SelectWaitingListByTeacher.. Calls GetReponse.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByTeacherModel))
        ' The reply is handed back after loading so the caller can check Success.
        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByTeacherModel) = Await New TuitionApplicantProxy(UseMaster, False).SelectWaitingListByTeacherAsync(TeacherID)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByTeacherModel)) As Task
        'Make a new List in this viewModel to represent the server list.
        'this viewmodel will maintain its own collection as the _Models collection is shared between several other viewmodels.
        If ServerReply.Success Then
            ' A failed reply leaves the existing items in place.
            Me.VmList.Clear()
        End If
        For Each Model As TuitionApplicant_SelectWaitingListByTeacherModel In ServerReply.ModelList
            ' Each item's data load is awaited in turn, so items initialise one by one in server
            ' order.
            Await (New TuitionApplicant_SelectWaitingListByTeacherViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
        Next
        If ServerReply.Success Then
            Me.RaisePropertyChanged("vmList")
        End If
        ' Runs on success and failure alike, moving the current record to the first.
        Me.RefreshCollectionList(SetCurrentRecordEnum.MoveFirst)
    End Function
End Class
