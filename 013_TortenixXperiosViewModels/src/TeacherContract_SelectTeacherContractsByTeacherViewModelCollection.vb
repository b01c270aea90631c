' Fetches a teacher's contracts for one academic year from the server and wraps each returned
' model in an item view model, whose nested agreement collection is filled from the agreement list
' inside that same model. GetItemsAsync fetches the data, then LoadListAsync rebuilds VmList and
' moves to the first record. Every non-design constructor sets the parent links before
' initialising and defining the toolbar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports System.String
Imports Tortenix.Core.DataEnums

Public Class TeacherContract_SelectTeacherContractsByTeacherViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of TeacherContract_SelectTeacherContractsByTeacherViewModel)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
        'Used for Design Time only
    End Sub

    ''' <summary>
    ''' Top-level use: there is no updateable or plain parent, and the collection is not a
    ''' dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate ParentViewModel, the updateable parent also acts as the plain parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub

#End Region

    ''' <summary>
    ''' Returns an item tied to this collection, but skips InitialiseDataloadAsync and the agreement
    ''' collection that LoadListAsync sets up.
    ''' </summary>
    Public Overloads Function Add(TeacherContract_SelectTeacherContractsByTeacherModel As TeacherContract_SelectTeacherContractsByTeacherModel) As TeacherContract_SelectTeacherContractsByTeacherViewModel
        Return New TeacherContract_SelectTeacherContractsByTeacherViewModel(Me, True) With {.ItemModel = TeacherContract_SelectTeacherContractsByTeacherModel}
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Not required until Server Push is implemented
    End Sub

    Public Async Function GetItemsAsync(TeacherID As Guid, AcademicYear As Guid) As Task(Of Core.ServerModelListReplyContext(Of TeacherContract_SelectTeacherContractsByTeacherModel))
        ' The reply is returned even when Success is false, so callers must check it themselves.
        Dim ServerReply = Await New Tortenix.Xperios.DataProxy.TeacherContractProxy(UseMaster, False).SelectTeacherContractsByTeacherAsync(TeacherID, AcademicYear)
        'Load the List
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherContract_SelectTeacherContractsByTeacherModel)) As Task
        ' On failure the previous items stay in VmList.
        If ServerReply.Success Then
            VmList.Clear()
            For Each TeacherContract_SelectTeacherContractsByTeacherModel In ServerReply.ModelList
                Dim vm = New TeacherContract_SelectTeacherContractsByTeacherViewModel(Me, True) With {.ItemModel = TeacherContract_SelectTeacherContractsByTeacherModel}
                Await vm.InitialiseDataloadAsync
                'Instantiate any dependancy collections
                vm.TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection = New TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                ' The nested collection takes this collection's parent links with Me as its
                ' parent, and loads from the reply's own agreement models without another server
                ' call.
                Await vm.TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection.LoadListAsync(TeacherContract_SelectTeacherContractsByTeacherModel.TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModelList)
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the load succeeded.
        Me.RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function


End Class
