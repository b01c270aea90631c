' Keeps the list of event extra view models for an editing screen and moves it between the server
' proxies and the UI. Items come in through the GetItem and GetItemsBy fetches, through
' LoadDependantList, or through Add, and each item is built with this collection as its owner.
' IsDependancyViewModel picks where the event, ledger code and VAT code lookup lists come from:
' the parent view model, read by property name, or this collection's own fields, which LoadLookups
' fills. UpdateListAsync saves changes, and both it and IncrementUpdateStages report to the parent
' record card by raising its UpdateStages and UpdateProgress counters by one.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class EventExtraViewModelCollection
    Inherits ListBaseViewModelCollection(Of EventExtraViewModel)

    ''' <summary>
    ''' Backing lists for the lookup properties. The getters read them only when
    ''' IsDependancyViewModel is False, and the setters always write them.
    ''' </summary>
    Private m_EventLK As List(Of LKEventViewModel)
    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ParentViewModel defaults to the record card when it is not passed. With the default
    ''' IsDependancyViewModel of True, every lookup getter reads from that parent instead of the
    ''' fields above.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = Me.ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' Shared by the three GetItemsBy fetches. On success it clears vmList and builds an item for
    ''' each model in the reply. On failure vmList keeps its old items, and the count check below
    ''' still runs on them.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of EventExtraModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each Model In ServerReply.ModelList
                ' The item gets this collection as its owner and takes the server model through
                ' ItemModelBase. li is not used after it is built.
                Dim li = New EventExtraViewModel(Me, True) With {.ItemModelBase = Model}
            Next

            'set UI
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' A selection reset only happens when there is at least one item, so an empty reply leaves
        ' the selection state alone.
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    Public Sub LoadDependantList(ItemList As List(Of EventExtraModel))
        ' Replaces the collection instance instead of clearing it. The two property-change
        ' notifications below let bindings that held the old instance pick up the new one. The
        ' models are set through ItemModel, not ItemModelBase.
        vmList = New ObservableCollection(Of EventExtraViewModel)
        For Each Model In ItemList
            Dim li = New EventExtraViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Sets the item ID from the model's EventExtra key before the model is attached, then returns
    ''' the new item to the caller.
    ''' </summary>
    Public Function Add(EventExtraModel As EventExtraModel) As EventExtraViewModel
        Dim li = New EventExtraViewModel(Me, True)
        li.ID = EventExtraModel.EventExtra
        li.ItemModelBase = EventExtraModel
        Return li
    End Function


    ''' <summary>
    ''' Raising PropertyChanged with an empty name tells bindings that every property of the item
    ''' changed. The ID must belong to an item in vmList, because FirstOrDefault returns Nothing
    ''' when nothing matches.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

#Region "Dependant properties"

    ''' <summary>
    ''' Adds at most one stage, whatever the number of pending changes. For example, three changed
    ''' items still raise UpdateStages by exactly 1, and no changed items leave it as it is. A
    ''' missing record card turns this into a no-op.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not ParentRecordCardViewModel Is Nothing Then
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region "Event"
    ''' <summary>
    ''' In dependency mode the parent's "EventLK" value is returned, and anything set here is stored
    ''' but not returned.
    ''' </summary>
    Public Property EventLK() As List(Of LKEventViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKEventViewModel))("EventLK")
            Else
                Return m_EventLK
            End If
        End Get
        Set(value As List(Of LKEventViewModel))
            m_EventLK = value
        End Set
    End Property


    ''' <summary>
    ''' Outside dependency mode this filters out archived entries and builds a new list on every
    ''' read. EventLK must already be filled by LoadLookups, or Where is called on Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableEventLK() As List(Of LKEventViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKEventViewModel))("AvailableEventLK")
            Else
                Return EventLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
#End Region

#Region "LedgerCode"
    ''' <summary>
    ''' Same split as EventLK: in dependency mode the parent's "LedgerCodeLK" is read, otherwise the
    ''' local field.
    ''' </summary>
    Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("LedgerCodeLK")
            Else
                Return m_LedgerCodeLK
            End If
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            m_LedgerCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived ledger codes. Outside dependency mode this needs LedgerCodeLK to be filled
    ''' first.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("AvailableLedgerCodeLK")
            Else
                Return LedgerCodeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
#End Region

#Region "VATCode"
    ''' <summary>
    ''' Same split as EventLK, for the parent's "VATCodeLK" value.
    ''' </summary>
    Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived VAT codes. Outside dependency mode this needs VATCodeLK to be filled first.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                Return VATCodeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Built through the parameterless constructor, so no parent view models are assigned to the
    ''' sample collection.
    ''' </summary>
    Public Shared ReadOnly Property EventExtraViewModelCollection_DesignMode As EventExtraViewModelCollection
        Get
            ' Provide sample data for the Visual Studio designer.
            Dim vml = New EventExtraViewModelCollection
            vml.vmList.Add(EventExtraViewModel.EventExtraViewModel_DesignMode)
            Return vml
        End Get
    End Property

    ''' <summary>
    ''' Loads a single item. vmList is cleared and rebuilt only when the reply succeeds and carries
    ''' a model, otherwise the list stays as it was. The raw reply is returned in every case.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim EventExtraProxy As New EventExtraProxy
        Dim ServerReply = Await EventExtraProxy.GetEventExtraAsync(ID, False)
        If ServerReply.Success Then
            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()
                Dim EventExtraViewModel = New EventExtraViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If Not IsDependancyViewModel Then
                    ' LoadLookups sets LookupsLoaded itself and always returns True, so this
                    ' assignment stores True. A later call then skips the fetch.
                    Me.LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' The lookups load after LoadList whether or not the reply succeeded. The caller checks
    ''' Success on the returned reply.
    ''' </summary>
    Public Async Function GetItemsByEventID(EventID As Guid) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim EventExtraProxy As New EventExtraProxy
        Dim ServerReply = Await EventExtraProxy.GetEventExtraByEventIDAsync(EventID, False)
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByEventID, filtered by VAT code.
    ''' </summary>
    Public Async Function GetItemsByVATCode(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim EventExtraProxy As New EventExtraProxy
        Dim ServerReply = Await EventExtraProxy.GetEventExtraByVATCodeAsync(VATCode, False)
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByEventID, filtered by ledger code.
    ''' </summary>
    Public Async Function GetItemsByLedgerCode(LedgerCode As Guid) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim EventExtraProxy As New EventExtraProxy
        Dim ServerReply = Await EventExtraProxy.GetEventExtraByLedgerCodeAsync(LedgerCode, False)
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Sends pending changes in stages: sync records for kept items whose lookup entry allows
    ''' property changes, then the ids of deleted items, then the full changed models. Each of
    ''' the first two stages returns at once if it fails, so later stages run only after earlier
    ''' ones succeed.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply = New ServerReplyContext
        Dim EventExtraProxy As New EventExtraProxy
        Dim ModelList As New List(Of syncEventExtraModel)
        Dim ListGuid_Deleted As New List(Of Guid)
        For Each Item In vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' Kept items with no lookup entry, or whose entry has ModifyProperties False, add no
            ' sync record. They still reach the full update in the third stage if they have
            ' changes.
            If (Not Item.ItemModelBase.IsDeleted) AndAlso (Not Item.LKEventExtraViewModel Is Nothing) AndAlso (Item.LKEventExtraViewModel.ModifyProperties = True) Then
                Dim SyncModel As New syncEventExtraModel
                With SyncModel
                    .EventExtra = Item.EventExtra
                    .EventExtraDsc = Item.EventExtraDsc
                    .EventExtraInfo = Item.EventExtraInfo
                    .EventID = Item.EventID
                    .EventExtraTags = Item.EventExtraTags
                    .EventExtraFee = Item.EventExtraFee
                    .LedgerCode = Item.LedgerCode
                    .VATCode = Item.VATCode
                    .SelectionGroup = Item.SelectionGroup
                    .Capacity = Item.Capacity
                    .Position = Item.Position
                End With
                ModelList.Add(SyncModel)
            ElseIf Item.ItemModelBase.IsDeleted Then  'Deleted item
                ListGuid_Deleted.Add(Item.EventExtra)
            End If
        Next
        ' A fresh ServerReplyContext is returned unchanged when no stage has anything to send.
        If ModelList.Count > 0 Then
            ServerReply = Await EventExtraProxy.UpdateEventExtraListToSyncAsync(True, ModelList, False)
            If Not ServerReply.Success Then Return ServerReply
        End If
        If ListGuid_Deleted.Count > 0 Then
            ServerReply = Await EventExtraProxy.DeleteEventExtraListToSyncAsync(True, ListGuid_Deleted, False)
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' This set also takes in deleted items, because the filter is IsAddedOrModifiedOrDeleted.
        ' Their models go to UpdateEventExtraListAsync together with the added and modified ones.
        Dim ModelList_Changes = vmList.Where(Function(EventExtraViewModel) Not EventExtraViewModel.ItemModelBase Is Nothing AndAlso EventExtraViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(EventExtraViewModel) EventExtraViewModel.ItemModel).ToList
        If ModelList_Changes.Count > 0 Then
            ServerReply = Await EventExtraProxy.UpdateEventExtraListAsync(ModelList_Changes, False)
            If ServerReply.Success Then
                'update look up tables for newly added item
                For Each Item In vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim ServerLKReply = Await EventExtraProxy.EventExtraLookupItemAsync(Item.EventExtra, False)
                    If ServerLKReply.Success Then
                        If Not Item.LKEventExtraViewModel Is Nothing Then Item.LKEventExtraViewModel.LKEventExtraModel = ServerLKReply.Model
                    End If
                Next
            End If
            ' Progress goes up whenever changed models were sent, even if that update failed.
            If Not ParentRecordCardViewModel Is Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' LookupsLoaded is set before the first await, so a second call made while the fetches are
    ''' still running returns at once. In dependency mode the flag is still set, but nothing is
    ''' fetched.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            Me.LookupsLoaded = True
            If Not Me.IsDependancyViewModel Then

                'Event
                Dim EventProxy As New EventProxy
                Dim ServerReply_Event = Await EventProxy.EventLookupAsync("", False)

                Dim List_EventLK As New List(Of LKEventViewModel)
                ' A failed reply leaves an empty list rather than Nothing, so the Available
                ' filters still work and return no entries.
                If ServerReply_Event.Success Then
                    For Each Model In ServerReply_Event.ModelList
                        Dim LKEventViewModel As New LKEventViewModel With {.LKEventModel = Model}
                        List_EventLK.Add(LKEventViewModel)
                    Next
                    Me.EventLK = List_EventLK
                Else
                    Me.EventLK = New List(Of LKEventViewModel)
                End If
                ' The notifications go out after the list is replaced, so bindings re-read the
                ' filtered list and the display names.
                RaisePropertyChanged("AvailableEventLK")
                RaisePropertyChanged("Event_DisplayName")
                RaisePropertyChanged("EventID_DisplayName")

                'LedgerCode
                Dim LedgerCodeProxy As New LedgerCodeProxy
                Dim ServerReply_LedgerCode = Await LedgerCodeProxy.LedgerCodeLookupAsync("", False)

                Dim List_LedgerCodeLK As New List(Of LKLedgerCodeViewModel)
                ' Same success and empty-list handling as the event lookup.
                If ServerReply_LedgerCode.Success Then
                    For Each Model In ServerReply_LedgerCode.ModelList
                        Dim LKLedgerCodeViewModel As New LKLedgerCodeViewModel With {.LKLedgerCodeModel = Model}
                        List_LedgerCodeLK.Add(LKLedgerCodeViewModel)
                    Next
                    Me.LedgerCodeLK = List_LedgerCodeLK
                Else
                    Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
                End If
                RaisePropertyChanged("AvailableLedgerCodeLK")
                RaisePropertyChanged("LedgerCode_DisplayName")
                RaisePropertyChanged("LedgerCode_DisplayName")

                'VATCode
                Dim VATCodeProxy As New VATCodeProxy
                Dim ServerReply_VATCode = Await VATCodeProxy.VATCodeLookupAsync("", False)

                Dim List_VATCodeLK As New List(Of LKVATCodeViewModel)
                ' Same success and empty-list handling as the event lookup.
                If ServerReply_VATCode.Success Then
                    For Each Model In ServerReply_VATCode.ModelList
                        Dim LKVATCodeViewModel As New LKVATCodeViewModel With {.LKVATCodeModel = Model}
                        List_VATCodeLK.Add(LKVATCodeViewModel)
                    Next
                    Me.VATCodeLK = List_VATCodeLK
                Else
                    Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                End If
                RaisePropertyChanged("AvailableVATCodeLK")
                RaisePropertyChanged("VATCode_DisplayName")
                RaisePropertyChanged("VATCode_DisplayName")

            End If
        End If
        ' The result is True in every path, including failed lookup replies and dependency mode.
        Return True
    End Function


End Class
