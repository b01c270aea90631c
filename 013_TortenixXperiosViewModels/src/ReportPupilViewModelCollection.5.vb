' Loads report pupil records from the server into view models, either by tuition applicant or from
' a model list the caller supplies. The applicant loader fetches through the proxy, hands the
' reply to the private list loader, then loads lookups unless the collection is a dependency.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilViewModel)

#Region "Properties - Lookups"
#End Region

#Region "Methods - Loading"
    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls append unless asked otherwise; the reply
    ''' is returned for callers to check Success.
    ''' </summary>
    Public Async Function GetItemsByTuitionApplicantAsync(TuitionApplicant As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim ServerReply As ServerModelListReplyContext(Of ReportPupilModel) = Await (New ReportPupilProxy(UseMaster, False)).GetReportPupilModelListByTuitionApplicantAsync(TuitionApplicant)
        Await Me.LoadListAsync(ServerReply, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync
        Return ServerReply
    End Function

    ''' <summary>
    ''' A failed reply leaves the list untouched; otherwise each model gets a view model owned by
    ''' this collection, initialised one at a time.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReportPupilModel), Optional ClearList As Boolean = True) As Task
        'Test connection before trying to load list
        If ServerReply.Success Then
            'Clear existing list as new one will be populated
            If ClearList Then VmList.Clear()
            For Each ItemModel As ReportPupilModel In ServerReply.ModelList
                Dim Vm As New ReportPupilViewModel(Me, True, ItemModel, Nothing, False)
                Await Vm.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ReportPupilModel)) As Task
        For Each Model In ItemList
            ' Matching the model's ReportPupil against view model IDs refreshes an existing entry
            ' instead of creating a second.
            Dim Vm As ReportPupilViewModel = Me.VmList.Where(Function(x) x.ID = Model.ReportPupil).FirstOrDefault
            If Vm Is Nothing Then
                Vm = New ReportPupilViewModel(Me, True, Model, Nothing, False)
            Else
                Vm.ItemModel = Model
            End If
            Await Vm.InitialiseDataloadAsync
            ' Unlike the applicant path, linked tables load here and no property-changed notice is
            ' raised.
            Await Vm.GetLinkedTablesAsync
        Next
    End Function
#End Region

#Region "Methods - Saving"
#End Region

#Region "Methods - Changing View"
#End Region

#Region "Methods - Filtering"
#End Region


End Class
