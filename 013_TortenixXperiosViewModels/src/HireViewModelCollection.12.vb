' Loads hire records from the server into this collection, filtered by subsidy, VAT code,
' transferred-from id or status. Each public loader asks a new HireProxy for the filtered list,
' passes the reply to LoadListAsync, then loads lookups unless IsDependancyViewModel is set. The
' raw reply is returned so callers can check Success themselves.
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System
Imports Tortenix.Xperios.Models.Static
Imports Tortenix.Xperios.ViewModels.TypeLookup
Imports Tortenix.Xperios.ViewModels.ColumnSortDescription


Partial Public Class HireViewModelCollection

#Region "Load Methods"

    'Basic Loading Methods
    Public Async Function GetItemsBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' The proxy is built per call with UseMaster, so each load uses that setting as it stands
        ' at call time.
        Dim ServerReply As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListBySubsidyAsync(Subsidy)
        Await LoadListAsync(ServerReply, ClearList)
        ' Lookups load after the list, and LookupsLoaded records their outcome even when the list
        ' reply failed.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return ServerReply
    End Function
    Public Async Function GetItemsByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim ServerReply As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListByVATCodeAsync(VATCode)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return ServerReply
    End Function
    Public Async Function GetItemsByTransferedFromAsync(TransferedFrom As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim ServerReply As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListByTransferedFromAsync(TransferedFrom)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return ServerReply
    End Function
    Public Async Function GetItemsByStatusAsync(Status As String, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim ServerReply As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListByStatusAsync(Status)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return ServerReply
    End Function
    ''' <summary>
    ''' On a failed reply nothing changes: items stay and no notifications fire. The public loaders
    ''' always pass ClearList, so the True default only affects other callers.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of HireModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            ' Without clearing, new items are appended, so repeated loads can accumulate items.
            If ClearList Then Me.VmList.Clear()
            For Each itm In ServerReply.ModelList
                ' Items are initialised one at a time, each awaited before the next starts.
                Await New HireViewModel(Me, True, itm, Nothing, False).InitialiseDataloadAsync()
            Next
            ' Notifications fire once after all items, not per item.
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If
    End Function
#End Region
End Class
