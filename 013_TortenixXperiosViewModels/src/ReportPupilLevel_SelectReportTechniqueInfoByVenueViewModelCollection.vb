' Holds the list of report-technique-by-venue item view models and loads them from the server.
' GetItemsAsync calls the ReportPupilLevel proxy with a venue and report period, then passes the
' reply to LoadListAsync. That method rebuilds VmList from the returned models and selects the
' first record. Items join VmList through their own constructor rather than through an explicit
' add here. The three constructors differ only in which parent links they set before initialising.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System

Public Class ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel)

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For a standalone list: clears updateable and parent links and marks the list as not a
    ''' dependency, then initialises.
    ''' </summary>
    Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)

        MyBase.ParentUpdateableViewModel = Nothing
        MyBase.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub

    'Constructor for Lookups
    Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent doubles as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        ''Call InitialiseViewModel here, but if you wish to filter the lookup pass any parameters into 'InitialiseViewModel' from the constructor and call it there instead.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()


    End Sub

    ''' <summary>
    ''' The item constructor with Attach True already appends to VmList, and ItemModel is assigned
    ''' afterwards through the With initialiser.
    ''' </summary>
    Public Function Add(ReportPupilLevel_SelectReportTechniqueInfoByVenueModel As Tortenix.Xperios.Models.ReportPupilLevel_SelectReportTechniqueInfoByVenueModel) As ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel
        Return New ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel(Me, True) With {.ItemModel = ReportPupilLevel_SelectReportTechniqueInfoByVenueModel}
    End Function

    Public Async Function GetItemsAsync(VenueID As Guid, ReportPeriod As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of ReportPupilLevel_SelectReportTechniqueInfoByVenueModel))
        ' The reply is returned after loading so callers can inspect Success and the model list
        ' themselves.
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ReportPupilLevel_SelectReportTechniqueInfoByVenueModel) = Await New ReportPupilLevelProxy(UseMaster, False).SelectReportTechniqueInfoByVenueAsync(VenueID, ReportPeriod)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ReportPupilLevel_SelectReportTechniqueInfoByVenueModel)) As Task
        ' On failure the existing VmList is left untouched, but RefreshCollectionList still runs
        ' below.
        If ServerReply.Success Then
            Me.VmList.Clear()
            For Each Model As ReportPupilLevel_SelectReportTechniqueInfoByVenueModel In ServerReply.ModelList
                ' Constructing with Attach True adds each item to VmList, and each item's data
                ' load is awaited in turn before the next model is processed.
                Dim NewViewModel As New ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel(Me, True) With {.ItemModel = Model}
                Await NewViewModel.InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("vmList")
        End If
        ' Runs on success or failure and positions the current record on the first item.
        Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
