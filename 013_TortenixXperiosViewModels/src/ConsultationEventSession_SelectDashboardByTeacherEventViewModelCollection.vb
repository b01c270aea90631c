' Fetches the dashboard rows for one teacher and one consultation event from the server proxy and
' builds a child view model for each returned model. GetItemsAsync makes the request and passes
' the reply to LoadListAsync, which rebuilds the list only when the reply succeeded. The current
' record is then reset to the first row in every case. The constructors assign the parent
' references before calling InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class ConsultationEventSession_SelectDashboardByTeacherEventViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventSession_SelectDashboardByTeacherEventViewModel)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' This constructor has no updateable parent, so both parent references are set to Nothing and
    ''' the dependency flag is cleared before initialisation.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' If ParentViewModel is omitted, ParentUpdateableViewModel fills both parent roles.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' The new view model wraps the given model, but unlike LoadListAsync this does not await
    ''' InitialiseDataloadAsync.
    ''' </summary>
    Public Function Add(ConsultationEventSession_SelectDashboardByTeacherEventModel As ConsultationEventSession_SelectDashboardByTeacherEventModel) As ConsultationEventSession_SelectDashboardByTeacherEventViewModel


        Return New ConsultationEventSession_SelectDashboardByTeacherEventViewModel(Me, True) With {.ItemModel = ConsultationEventSession_SelectDashboardByTeacherEventModel}


    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Does nothing for ListBase Table
    End Sub

    Public Async Function GetItemsAsync(TeacherID As Guid, ConsultationEvent As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of ConsultationEventSession_SelectDashboardByTeacherEventModel))
        Dim ServerReply = Await New DataProxy.ConsultationEventSessionProxy(Me.UseMaster, False).SelectDashboardByTeacherEventAsync(TeacherID, ConsultationEvent)
        ' The reply is returned to the caller even when it failed, so callers should check
        ' Success.
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ConsultationEventSession_SelectDashboardByTeacherEventModel)) As Task

        ' On a failed reply the existing list is kept unchanged.
        If ServerReply.Success Then

            Me.VmList.Clear()

            For Each foundModel In ServerReply.ModelList
                ' Each item's load is awaited before the next one starts, so items load one at a
                ' time.
                Await New ConsultationEventSession_SelectDashboardByTeacherEventViewModel(Me, True) With {.ItemModel = foundModel}.InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("vmList")
        End If

        ' This runs whether or not the reply succeeded.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRowInList)
    End Function


End Class
