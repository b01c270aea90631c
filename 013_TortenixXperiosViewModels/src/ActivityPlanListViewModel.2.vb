' Fetches activity plans for a VAT code from the server and turns each model into an
' ActivityPlanViewModel owned by this collection, or merges supplied dependant models into
' existing view models. Server replies pass through LoadListAsync before lookups are loaded.
Imports BindingBaseExtensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Loading methods"
    ''' <summary>
    ''' ClearList defaults to False here, so results are appended unless the caller asks otherwise;
    ''' the raw reply is returned so the caller can check Success.
    ''' </summary>
    Public Async Function GetItemsByVATCodeAsync(VATCode As Guid, Optional IncludeActivityPlanDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim ListServerReply = Await New ActivityPlanProxy(Me.UseMaster, False).GetActivityPlanModelListByVATCodeAsync(VATCode, IncludeActivityPlanDependantsMask)
        Await LoadListAsync(ListServerReply, ClearList)
        ' Lookups load even when the reply failed, but are skipped for dependency collections.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return ListServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ActivityPlanModel), Optional ClearList As Boolean = True) As Threading.Tasks.Task
        ' A failed reply leaves the list and its notifications untouched.
        If ServerReply.Success Then
            If ClearList Then Me.VmList.Clear()
            For Each item In ServerReply.ModelList
                Await New ActivityPlanViewModel(Me, True, item, Nothing, False).InitialiseDataloadAsync
            Next
            ' Both list properties are notified once after the whole loop, not once per item.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    Public Async Function LoadDependantListAsync(ItemList As List(Of ActivityPlanModel)) As Threading.Tasks.Task
        For Each item In ItemList
            ' Matches on ActivityPlan. The first existing view model with that plan takes the
            ' supplied model and is reloaded rather than duplicated.
            Dim ActivityPlanModel As ActivityPlanViewModel = Me.VmList.Where(Function(l) l.ItemModel.ActivityPlan = item.ActivityPlan).FirstOrDefault
            If ActivityPlanModel Is Nothing Then
                ActivityPlanModel = New ActivityPlanViewModel(Me, True, item, Nothing, False)
            Else
                ActivityPlanModel.ItemModel = item
            End If
            ' Every item, whether reused or new, is initialised before its linked tables are
            ' fetched.
            Await ActivityPlanModel.InitialiseDataloadAsync
            Await ActivityPlanModel.GetLinkedTablesAsync
        Next
    End Function
#End Region

End Class
