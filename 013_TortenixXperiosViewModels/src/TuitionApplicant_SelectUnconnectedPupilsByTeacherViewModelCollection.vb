' Holds the list of item view models and fills it from one server query keyed by a teacher and a
' school. GetItemsAsync fetches through the proxy, then LoadListAsync rebuilds VmList, where each
' item attaches itself in its constructor. The constructors only differ in which parent view
' models they link.
Option Explicit On
Option Infer Off

Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel)


#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Container-only setup: no updateable parent, and the list is not treated as a dependency view
    ''' model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given it defaults to the updateable parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

    ''' <summary>
    ''' The item constructor with Attach True already appends to VmList, so the returned item is in
    ''' the list without a further add.
    ''' </summary>
    Public Function Add(ByVal TuitionApplicant_SelectUnconnectedPupilsByTeacherModel As TuitionApplicant_SelectUnconnectedPupilsByTeacherModel) As TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel
        Dim ViewModel As TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel
        ViewModel = New TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectUnconnectedPupilsByTeacherModel}
        Return ViewModel
    End Function

#Region "Server Method Calls"

    '============================================================================
    'ServerCall: GetItemsAsync
    '============================================================================
    Public Async Function GetItemsAsync(ByVal TeacherID As Guid, ByVal SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectUnconnectedPupilsByTeacherModel))
        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectUnconnectedPupilsByTeacherModel)

        ServerReply = Await New TuitionApplicantProxy(UseMaster, False).SelectUnconnectedPupilsByTeacherAsync(TeacherID, SchoolID)

        ' The reply is returned after loading so callers can check Success themselves.
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectUnconnectedPupilsByTeacherModel)) As Task
        Dim ItemModel As TuitionApplicant_SelectUnconnectedPupilsByTeacherModel
        Dim ViewModel As TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel

        ' On failure the current items are kept, but RefreshCollectionList still runs.
        If ServerReply.Success Then
            ' Cleared first; each new item then appends itself, and its data load is awaited one
            ' item at a time, in server order.
            VmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                ViewModel = New TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel(Me, True) With {.ItemModel = ItemModel}
                Await ViewModel.InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If

        RefreshCollectionList()
    End Function

#End Region

End Class
