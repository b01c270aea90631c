' Loads report data rows for one debtor and report period from the server and exposes them as a
' list of item view models. GetItemsAsync fetches through ReportPupilProxy, and LoadListAsync then
' rebuilds VmList, giving each row its own nested LevelDsc collection filled from that row's
' model. The parent references set by the constructors are handed on to every nested collection
' during loading.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks

Public Class ReportPupil_SelectReportDataByDebtorViewModelCollection

    Inherits ListBaseViewModelCollection(Of ReportPupil_SelectReportDataByDebtorViewModel)

    ''' <summary>
    ''' Leaves the parents unset and calls neither InitialiseViewModel nor DefineMenuToolBar.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Top-level use under a container only, so both parent view model references are cleared and
    ''' the collection is marked as not a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Function Add(ByVal ReportPupil_SelectReportDataByDebtorModel As ReportPupil_SelectReportDataByDebtorModel) As ReportPupil_SelectReportDataByDebtorViewModel

        ' The row is created with this collection as its owner and gets only its model here;
        ' unlike rows built by LoadListAsync, it is not initialised and has no nested collection.
        Dim ReportPupil_SelectReportDataByDebtorViewModel As New ReportPupil_SelectReportDataByDebtorViewModel(Me, True)
        ReportPupil_SelectReportDataByDebtorViewModel.ItemModel = ReportPupil_SelectReportDataByDebtorModel

        Return ReportPupil_SelectReportDataByDebtorViewModel
    End Function

    Public Async Function GetItemsAsync(Debtor As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupil_SelectReportDataByDebtorModel))

        ' UseMaster is passed through to the proxy, together with a fixed False second argument.
        Dim ServerReply = Await (New ReportPupilProxy(Me.UseMaster, False)).SelectReportDataByDebtorAsync(Debtor, ReportPeriod)

        Await Me.LoadListAsync(ServerReply)

        ' The reply is returned so the caller can check Success or read the models itself.
        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReportPupil_SelectReportDataByDebtorModel)) As Task

        ' On a failed reply VmList keeps its previous rows, but the refresh below still runs.
        If ServerReply.Success Then

            'Clear the VmList
            Me.VmList.Clear()

            For Each Model In ServerReply.ModelList
                Dim ReportPupil_SelectReportDataByDebtorViewModel As New ReportPupil_SelectReportDataByDebtorViewModel(Me, True)
                ReportPupil_SelectReportDataByDebtorViewModel.ItemModel = Model

                ' Each row is initialised before its nested collection is attached.
                Await ReportPupil_SelectReportDataByDebtorViewModel.InitialiseDataloadAsync()

                ' The nested collection gets this collection as its parent view model, with the
                ' same updateable and container parents.
                ReportPupil_SelectReportDataByDebtorViewModel.ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection = New ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await ReportPupil_SelectReportDataByDebtorViewModel.ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection.LoadListAsync(Model.ReportPupil_SelectReportDataByDebtor_LevelDscModelList)

            Next

            Me.RaisePropertyChanged("vmList")

        End If

        ' Runs whether or not the call succeeded, so the first row, if any, becomes current.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SelectFirstItem)

    End Function

End Class
