Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class ReportPupilLevel_SelectReportCommentInfoByVenueViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilLevel_SelectReportCommentInfoByVenueViewModel)

#Region "Sub New()"
    Public Sub New()
        ' Disconnected non-database view model
    End Sub

    ''' <summary>
    ''' Used when there is only a container: both parent references stay Nothing and this is not a
    ''' dependency view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        MyBase.ParentUpdateableViewModel = Nothing
        MyBase.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False

        MyBase.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' If no separate parent is given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            MyBase.ParentViewModel = ParentUpdateableViewModel
        Else
            MyBase.ParentViewModel = ParentViewModel
        End If
        MyBase.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub
#End Region

#Region "Overridable Methods"
    ''' <summary>
    ''' Wraps the model in a new item view model; this method itself does not change VmList.
    ''' </summary>
    Public Function Add(ByVal ReportPupilLevel_SelectReportCommentInfoByVenueModel As ReportPupilLevel_SelectReportCommentInfoByVenueModel) As ReportPupilLevel_SelectReportCommentInfoByVenueViewModel
        Return New ReportPupilLevel_SelectReportCommentInfoByVenueViewModel(Me, True) With {
            .ItemModel = ReportPupilLevel_SelectReportCommentInfoByVenueModel
        }
    End Function
#End Region

#Region "IContainerViewModel Command Methods-Overrides"
    Public Async Function GetItemsAsync(ByVal VenueID As Guid, ByVal ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilLevel_SelectReportCommentInfoByVenueModel))
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths

        Dim ServerReply As ServerModelListReplyContext(Of ReportPupilLevel_SelectReportCommentInfoByVenueModel) = Await (New DataProxy.ReportPupilLevelProxy(MyBase.UseMaster, False)).SelectReportCommentInfoByVenueAsync(VenueID, ReportPeriod)

        Await LoadListAsync(ServerReply)

        ' The reply is returned even when Success is false, so callers must check it themselves.
        Return ServerReply

#Enable Warning BC42106 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReportPupilLevel_SelectReportCommentInfoByVenueModel)) As Task
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
        ' On a failed reply VmList is not cleared, so the previously loaded items stay in place.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Model As ReportPupilLevel_SelectReportCommentInfoByVenueModel In ServerReply.ModelList
                ' Items load one at a time in server order, each awaiting its own
                ' InitialiseDataloadAsync before the next is created.
                Await (New ReportPupilLevel_SelectReportCommentInfoByVenueViewModel(Me, True) With {
                    .ItemModel = Model
                }).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs whether or not the reply succeeded, so the current record is reset to the
        ' first item either way.
        MyBase.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

#Enable Warning BC42106 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Function
#End Region


End Class
