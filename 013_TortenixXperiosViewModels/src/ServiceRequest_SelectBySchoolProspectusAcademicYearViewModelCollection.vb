' Loads the service requests matching a school, prospectus item and academic year through the data
' proxy, and holds them as a list of item view models. GetItemsAsync fetches the reply and hands
' it to LoadListAsync. LoadListAsync rebuilds the list only when the reply succeeded, loading each
' item's data before raising the change notification. The two parameterised constructors set the
' parent links before InitialiseViewModel runs, while the parameterless one sets nothing.
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Enums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class ServiceRequest_SelectBySchoolProspectusAcademicYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel)

#Region "Constructors"
    Public Sub New()
    End Sub
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' Container-only use: both parent links are cleared and the collection is marked as not a
        ' dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub
#End Region

#Region "viewModel Methods"
    Public Function Add(ServiceRequest_SelectBySchoolProspectusAcademicYearModel As ServiceRequest_SelectBySchoolProspectusAcademicYearModel) As ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel

        ' Builds a view model around the given model with this collection as its owner.
        Return New ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel(Me, True) With {.ItemModel = ServiceRequest_SelectBySchoolProspectusAcademicYearModel}

    End Function
    Public Async Function GetItemsAsync(ByVal SchoolID As Guid, ByVal ProspectusItem As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequest_SelectBySchoolProspectusAcademicYearModel))
        Dim ServerReply As ServerModelListReplyContext(Of ServiceRequest_SelectBySchoolProspectusAcademicYearModel) = Await (New DataProxy.ServiceRequestProxy(Me.UseMaster, False)).SelectBySchoolProspectusAcademicYearAsync(SchoolID, ProspectusItem, AcademicYear)
        Await LoadListAsync(ServerReply)
        ' The reply is returned even when it failed, so the caller can check Success.
        Return ServerReply
    End Function
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ServiceRequest_SelectBySchoolProspectusAcademicYearModel)) As Task
        If ServerReply.Success Then
            ' On a failed reply this is skipped, leaving the earlier items in place.
            VmList.Clear()
            For Each Item In ServerReply.ModelList
                Dim ViewModel As New ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel(Me, True) With {.ItemModel = Item}

                ' Each item's data load is awaited before the next item is built, so items load
                ' one at a time in server order.
                Await ViewModel.InitialiseDataloadAsync()

            Next
            Me.RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the reply succeeded, moving the current record to the first item.
        Me.RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function
#End Region

End Class
