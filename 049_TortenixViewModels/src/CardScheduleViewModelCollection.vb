' Wraps card schedule records from the server in a bindable list of CardScheduleViewModel items.
' Records come in by invoice transaction, by debtor, by single ID, as lookup rows, or from a list
' the caller supplies, and each load rebuilds vmList and raises change notifications for vmList
' and vmFilteredList. UpdateListAsync sends changes back in a fixed order: sync updates, then sync
' deletes, then the full changed list, then a per-item lookup refresh. A parent record card view
' model, when there is one, is told about changes through UpdateStages and UpdateProgress.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class CardScheduleViewModelCollection
    Inherits ListBaseViewModelCollection(Of CardScheduleViewModel)

    Public Sub New()
    End Sub
    ''' <summary>
    ''' When no ParentViewModel is passed, the record card doubles as the parent, so ParentViewModel
    ''' is never left empty by this constructor unless the record card is too. IsDependancyViewModel
    ''' defaults to True, which makes the Get methods skip LoadLookups.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
    ''' <summary>
    ''' On a failed reply the current list is kept. SetSelected still runs if that old list has
    ''' items, because the Count check sits outside the Success branch.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of CardScheduleModel))
        If ServerReply.Success = True Then
            vmList.Clear()
            For Each Model As CardScheduleModel In ServerReply.ModelList
                Dim vm As New CardScheduleViewModel(Me, True) With {.ItemModelBase = Model}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            SetSelected()
        End If
    End Sub
    ''' <summary>
    ''' A new collection instance replaces vmList, rather than clearing the old one, before the
    ''' items are wrapped. The vmList notification is raised after selection so bindings pick up the
    ''' new instance.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of CardScheduleModel))
        vmList = New ObjectModel.ObservableCollection(Of CardScheduleViewModel)
        For Each Model As CardScheduleModel In ItemList
            Dim vm As New CardScheduleViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then
            SetSelected()
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
    Public Function Add(ByVal CardScheduleModel As CardScheduleModel) As CardScheduleViewModel
        ' The view model's ID is taken from the model's CardSchedule key. RefreshModifiedItem
        ' relies on that ID to find the item later.
        Dim newCardScheduleViewModel As CardScheduleViewModel = New CardScheduleViewModel(Me, True) With {.ID = CardScheduleModel.CardSchedule, .ItemModelBase = CardScheduleModel}
        Return newCardScheduleViewModel
    End Function
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        Dim x As CardScheduleViewModel = (From List In vmList Where List.ID = ID).FirstOrDefault
        ' An empty property name tells bindings that every property of the item may have changed.
        x.RaisePropertyChanged("")
    End Sub
    ''' <summary>
    ''' Increments the parent record card view model's update stages when any item in this list has been added, modified or deleted.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' The parent is incremented at most once per call, however many items changed. For
        ' example, three modified items and one deleted item still add exactly 1 to UpdateStages.
        If ParentRecordCardViewModel IsNot Nothing Then
            If (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Public Shared ReadOnly Property CardScheduleViewModelCollection_DesignMode As CardScheduleViewModelCollection
        Get
            ' Each read builds a fresh collection holding one design-time item, for use by
            ' designers rather than by live data.
            Dim newCardScheduleViewModelCollection_DesignMode As New CardScheduleViewModelCollection
            newCardScheduleViewModelCollection_DesignMode.vmList.Add(CardScheduleViewModel.CardScheduleViewModel_DesignMode)
            Return newCardScheduleViewModelCollection_DesignMode
        End Get
    End Property
    Public Overrides Sub ViewModeChanged()
        ' The view mode is pushed to the current item and to that item's line collection, so both
        ' follow this list's mode.
        If CurrentListViewModel IsNot Nothing Then
            CurrentListViewModel.ViewMode = Me.ViewMode
            CurrentListViewModel.CardScheduleLineViewModelCollection.ViewMode = Me.ViewMode
        End If
    End Sub
#Region "Model Get Commands"
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy As New CardScheduleProxy
        Dim ServerReply As ServerModelReplyContext(Of CardScheduleModel) = Await Proxy.GetCardScheduleAsync(ID, False)
        If ServerReply.Success = True Then
            If ServerReply.Model IsNot Nothing Then
                ' The list is cleared only when the server returns a model, so a successful reply
                ' with no model leaves the previous items in place.
                vmList.Clear()
                Dim newCardScheduleViewModel As New CardScheduleViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If Me.IsDependancyViewModel = False Then
                    Me.LookupsLoaded = Await Me.LoadLookups()
                End If
                SetSelected()
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        ' The typed reply is returned as a ServerReplyContext, so callers only see Success and
        ' related fields.
        Return ServerReply
    End Function
    Public Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleModel))
        Dim Proxy As New CardScheduleProxy
        Dim ServerReply As ServerModelListReplyContext(Of CardScheduleModel) = Await Proxy.GetCardScheduleByInvoiceTransIDAsync(InvoiceTransID, False)
        ' LoadList runs before lookups, so list notifications fire even while lookups are still
        ' loading.
        Me.LoadList(ServerReply)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByDebtor(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of CardScheduleModel))
        Dim Proxy As New CardScheduleProxy
        Dim ServerReply As ServerModelListReplyContext(Of CardScheduleModel) = Await Proxy.GetCardScheduleByDebtorAsync(Debtor, False)
        Me.LoadList(ServerReply)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Return ServerReply
    End Function
#End Region
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim returnServerReply As New ServerReplyContext
        Dim Proxy As New CardScheduleProxy

        Dim ListModelOutbound As New List(Of syncCardScheduleModel)
        Dim ListModelIDsToDelete As New List(Of Guid)
        ' An item whose lookup has ModifyProperties goes to the sync update unless it is
        ' deleted; deleted items reach the sync delete list.
        For Each Item As CardScheduleViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' Example: a modified item whose lookup has ModifyProperties True goes to
            ' ListModelOutbound; a deleted item goes to ListModelIDsToDelete by its CardSchedule
            ' key. A changed item with no lookup, or with ModifyProperties False, goes to neither
            ' list but is still sent later in ListModelToSend.
            If Item.LKCardScheduleViewModel IsNot Nothing AndAlso Item.LKCardScheduleViewModel.ModifyProperties = True AndAlso Item.ItemModelBase.IsDeleted = False Then
                Dim mObj As New syncCardScheduleModel
                With mObj
                    .CardSchedule = Item.CardSchedule
                    .InvoiceTransID = Item.InvoiceTransID
                    .TotalDue = Item.TotalDue
                    .DueBy = Item.DueBy
                    .Notes = Item.Notes
                    .Debtor = Item.Debtor
                    .Status = Item.Status
                    .CustomerRef = Item.CustomerRef
                    .CardTransRef = Item.CardTransRef
                    .Last4Digits = Item.Last4Digits
                    .CardType = Item.CardType
                    .Expires = Item.Expires
                End With
                ListModelOutbound.Add(mObj)
            Else
                If Item.ItemModelBase.IsDeleted = True Then
                    ListModelIDsToDelete.Add(Item.CardSchedule)
                End If
            End If
        Next

        If ListModelOutbound.Count > 0 Then
            ' Each phase returns at once on failure, so a failed sync update means no deletes and
            ' no full update are attempted.
            returnServerReply = Await Proxy.UpdateCardScheduleListToSyncAsync(True, ListModelOutbound, False)
            If returnServerReply.Success = False Then Return returnServerReply
        End If
        If ListModelIDsToDelete.Count > 0 Then
            Dim ServerReply As ServerReplyContext = Await Proxy.DeleteCardScheduleListToSyncAsync(True, ListModelIDsToDelete, False)
            returnServerReply = ServerReply
            If returnServerReply.Success = False Then Return returnServerReply
        End If

        ' This list holds every added, modified or deleted item, including those already sent
        ' through the sync calls above.
        Dim ListModelToSend As List(Of CardScheduleModel) = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList

        ' If nothing changed, no server call is made and the ServerReplyContext built at the start
        ' is returned untouched.
        If ListModelToSend.Count > 0 Then
            Dim ServerReply As ServerReplyContext = Await Proxy.UpdateCardScheduleListAsync(ListModelToSend, False)
            returnServerReply = ServerReply
            If returnServerReply.Success = True Then
                ' Lookups are fetched one item at a time, awaited in sequence, and only for items
                ' that were added or modified. Deleted items keep their old lookup.
                For Each Item As CardScheduleViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LKServerReply As ServerLKModelReplyContext(Of LKCardScheduleModel) = Await Proxy.CardScheduleLookupItemAsync(Item.CardSchedule, False)
                    If LKServerReply.Success = True Then
                        If Item.LKCardScheduleViewModel IsNot Nothing Then Item.LKCardScheduleViewModel.LKCardScheduleModel = LKServerReply.Model
                    End If
                Next
            End If

            If ParentRecordCardViewModel IsNot Nothing Then
                ' Progress is advanced whenever a full update was attempted, whether or not it
                ' succeeded.
                ParentRecordCardViewModel.UpdateProgress += 1.0
            End If
        End If
        Return returnServerReply
    End Function
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Nothing is loaded here; the method always reports success with True.
        Return Await Task.FromResult(True)
    End Function

    Public Async Function GetLookupItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy As New CardScheduleProxy
        ' The filter is a text expression that quotes the Guid's string form, for example
        ' InvoiceTransID='…', and is evaluated by the proxy.
        Dim ServerReply As ServerLKModelListReplyContext(Of LKCardScheduleModel) = Await Proxy.CardScheduleLookupAsync("InvoiceTransID='" & InvoiceTransID.ToString & "'", False)
        If ServerReply.Success = True Then
            vmList.Clear()
            For Each model As LKCardScheduleModel In ServerReply.ModelList
                ' These items carry only a lookup view model and no item model, so the
                ' ItemModelBase checks in UpdateListAsync and IncrementUpdateStages pass over
                ' them.
                Dim newCardScheduleViewModel As CardScheduleViewModel = New CardScheduleViewModel(Me, True)
                Dim newLKCardScheduleViewModel As New LKCardScheduleViewModel With {.LKCardScheduleModel = model}
                newCardScheduleViewModel.LKViewModel = newLKCardScheduleViewModel
            Next
            ' Selection runs on every successful reply, even when the server returned no rows.
            SetSelected()
        End If
        Return ServerReply.ToServerReplyContext
    End Function
End Class
