' Fetches consultation event service type models from the server, either by study or by teacher,
' and builds a view model for each one, passing this collection to it. Both fetch methods call the
' proxy, hand the reply to LoadListAsync, and then load lookups unless this collection is a
' dependency view model. LoadDependantListAsync instead works on models the caller already has: it
' reuses a matching view model or creates one, then initialises it and loads its linked tables.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventServiceTypeViewModelCollection

    ''' <summary>
    ''' ClearList defaults to False here, so by default the fetched items are added to the existing
    ''' list rather than replacing it.
    ''' </summary>
    Public Async Function GetItemsByStudyAsync(ByVal Study As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel)
        ServerReply = Await New ConsultationEventServiceTypeProxy(UseMaster, False).GetConsultationEventServiceTypeModelListByStudyAsync(Study)
        Await LoadListAsync(ServerReply, ClearList)
        ' Lookups load only after the list has loaded; for a dependency view model they are
        ' skipped and LookupsLoaded keeps its previous value.
        If (Not Me.IsDependancyViewModel) Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return ServerReply
    End Function

    Public Async Function GetItemsByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel)
        ServerReply = Await New ConsultationEventServiceTypeProxy(UseMaster, False).GetConsultationEventServiceTypeModelListByTeacherIDAsync(TeacherID)
        Await LoadListAsync(ServerReply, ClearList)
        If (Not Me.IsDependancyViewModel) Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ConsultationEventServiceTypeModel), Optional ByVal ClearList As Boolean = True) As Task
        ' On a failed reply nothing changes: the list is not cleared and no notifications are
        ' raised, but callers still get the reply to inspect.
        If ServerReply.Success Then
            If ClearList Then Me.VmList.Clear()
            For Each objItem As ConsultationEventServiceTypeModel In ServerReply.ModelList
                ' Each item is initialised and awaited one at a time, in the order the server
                ' returned them.
                Await (New ConsultationEventServiceTypeViewModel(Me, True, objItem, Nothing, False)).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ConsultationEventServiceTypeModel)) As Task
        Dim ItemVM As ConsultationEventServiceTypeViewModel
        For Each ItemModel As ConsultationEventServiceTypeModel In ItemList
            ' The matching view model, if found, is given the new model. Otherwise a new view
            ' model is built. This method never clears the list and raises no change
            ' notifications.
            ItemVM = Me.VmList.Where(Function(ObjItem) ObjItem.Equals(ItemModel)).FirstOrDefault()
            If ItemVM Is Nothing Then
                ItemVM = New ConsultationEventServiceTypeViewModel(Me, True, ItemModel, Nothing, False)
            Else
                ItemVM.ItemModel = ItemModel
            End If
            Await ItemVM.InitialiseDataloadAsync()

            Await ItemVM.GetLinkedTablesAsync()
        Next
    End Function

End Class
