' Holds a list of group equipment order item view models and fills it from
' GroupEquipmentOrderProxy, either as lookup rows or as full models for editing, then saves
' changes back through the same proxy. Column captions come from user-defined labels, with a
' language string lookup when no user label exists. The group equipment and VAT code lookups are
' read from ParentViewModel when the collection is a dependency; otherwise LoadLookupsAsync loads
' them once, guarded by LookupsLoaded. UpdateListAsync runs item hooks before and after a batch
' save, refreshes lookup rows, syncs link-table copies, then accepts changes and removes deleted
' items. VmList, LookupsLoaded and the RootViewModel counters are the state these methods share.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class GroupEquipmentOrderViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupEquipmentOrderViewModel)

    ''' <summary>
    ''' The root, parent and dependency flag are assigned before InitialiseViewModel runs, so
    ''' initialisation already sees them; IsDependancyViewModel defaults to True, which makes the
    ''' lookup properties read through ParentViewModel.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        MyBase.ComplexViewModel = False

        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Each _ColLabel property asks UserGetLabelDsc for a user label keyed by the field name; only
    ''' when that returns False is the language string for the same key used, passed alongside the
    ''' plain English caption.
    ''' </summary>
    Public ReadOnly Property GoodsValue_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("GoodsValue", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return strColumnLabel
        End Get
    End Property

    Public ReadOnly Property GroupEquipment_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("GroupEquipment", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("GroupEquipment", "Group Equipment")
            End If
            Return strColumnLabel
        End Get
    End Property


    Public ReadOnly Property GroupEquipmentOrder_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("GroupEquipmentOrder", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("GroupEquipmentOrder", "Group Equipment Order")
            End If
            Return strColumnLabel
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("GroupMemberID", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return strColumnLabel
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("InvoiceTransID", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return strColumnLabel
        End Get
    End Property

    Public ReadOnly Property OrderDate_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("OrderDate", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("OrderDate", "Order Date")
            End If
            Return strColumnLabel
        End Get
    End Property

    Public ReadOnly Property Qty_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("Qty", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("Qty", "Qty")
            End If
            Return strColumnLabel
        End Get
    End Property

    Public ReadOnly Property Size_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("Size", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("Size", "Size")
            End If
            Return strColumnLabel
        End Get
    End Property

    ''' <summary>
    ''' Both the key and the English caption are VATCode, with no space, unlike the other captions.
    ''' </summary>
    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim strColumnLabel As String = ""
            If UserGetLabelDsc("VATCode", strColumnLabel) = False Then
                strColumnLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strColumnLabel
        End Get
    End Property


    ''' <summary>
    ''' Counts this collection as one update stage on the root only when some item has a model that
    ''' is added, modified or deleted; items with no ItemModelBase are ignored, and nothing happens
    ''' without a root.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If Me.RootViewModel IsNot Nothing Then
            ' The count only decides yes or no, so three modified items still add 1 to
            ' UpdateStages; UpdateListAsync adds 1 to UpdateProgress only when it actually saves
            ' something.
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backing store that is read only when the collection is not a dependency.
    ''' </summary>
    Private m_GroupEquipmentLK As List(Of LKGroupEquipmentViewModel)
    ''' <summary>
    ''' Shadows hides a base member of the same name. In dependency mode the getter fetches the
    ''' parent's GroupEquipmentLK by property name, while the setter still writes the field, so a
    ''' value set here is only read back when IsDependancyViewModel is False.
    ''' </summary>
    Public Shadows Property GroupEquipmentLK As List(Of LKGroupEquipmentViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKGroupEquipmentViewModel))("GroupEquipmentLK")
            Else
                Return m_GroupEquipmentLK
            End If
        End Get
        Set(value As List(Of LKGroupEquipmentViewModel))
            m_GroupEquipmentLK = value
        End Set
    End Property

    ''' <summary>
    ''' Computed on every read: in dependency mode it is the parent's list, otherwise FilterLookup
    ''' applied to GroupEquipmentLK with the field name GroupEquipment; LoadLookupsAsync raises
    ''' PropertyChanged for it after replacing the source list.
    ''' </summary>
    Public Shadows ReadOnly Property AvailableGroupEquipmentLK As List(Of LKGroupEquipmentViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKGroupEquipmentViewModel))("AvailableGroupEquipmentLK")
            Else
                Return FilterLookup(Of LKGroupEquipmentViewModel)("GroupEquipment", GroupEquipmentLK)
            End If
        End Get
    End Property

    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    ''' <summary>
    ''' Same split as GroupEquipmentLK: parent value in dependency mode, backing field otherwise.
    ''' </summary>
    Public Shadows Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' VAT code counterpart of AvailableGroupEquipmentLK, filtered with the field name VATCode.
    ''' </summary>
    Public Shadows ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fetches one lookup row by ID, wraps it in a new item view model that has no full model and
    ''' an LK view model holding the row, initialises it and makes it the current item. On failure
    ''' the proxy's error context is copied into the reply, ReplyObject stays unset and the list is
    ''' left untouched.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of GroupEquipmentOrderViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of GroupEquipmentOrderViewModel)
        Dim ListItem As GroupEquipmentOrderViewModel

        Using itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)

            Dim LookupItemResult As ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel) = Await itemProxy.GroupEquipmentOrderLookupItemAsync(ID)
            ' Returning from inside the Using block still disposes the proxy.
            If LookupItemResult.Success = False Then
                ServerReply.SetError(LookupItemResult.ErrorContext)
                Return ServerReply
            End If


            ListItem = New GroupEquipmentOrderViewModel(Me, True, Nothing, New LKGroupEquipmentOrderViewModel() With {.LKGroupEquipmentOrderModel = LookupItemResult.Model})

            Await ListItem.InitialiseDataloadAsync()
            ServerReply.ReplyObject = ListItem

            ' The item becomes current only after its data load has finished and it has been
            ' placed in the reply.
            Await Me.SetCurrentListItemAsync(ListItem)

        End Using

        Return ServerReply

    End Function

    ''' <summary>
    ''' Loads lookup rows matching Predicate, empty by default. With ClearList True the list is
    ''' emptied before the server call, so a failed call leaves it empty; on failure the proxy reply
    ''' is converted and returned, and RefreshCollectionList is skipped. Rows are taken as returned,
    ''' with no check against existing items.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)

            Dim LkList As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel) = Await itemProxy.GroupEquipmentOrderLookupAsync(Predicate)
            If LkList.Success = False Then
                Return LkList.ToServerReplyContext()
            End If

            ' Each row becomes an item view model owned by this collection and is initialised in
            ' server order; this loop does not add to VmList directly.
            For Each lkItem In LkList.ModelList
                Dim ListItem As GroupEquipmentOrderViewModel = New GroupEquipmentOrderViewModel(Me, True, Nothing, New LKGroupEquipmentOrderViewModel() With {.LKGroupEquipmentOrderModel = lkItem})
                Await ListItem.InitialiseDataloadAsync
            Next

        End Using

        ' Called with SetCurrentRecordEnum.None so no current record is picked; of the lookup
        ' loaders, only this one refreshes the collection here.
        Me.RefreshCollectionList(SetCurrentRecordEnum.None)

        ' The successful proxy reply is not passed on; callers receive a new ServerReplyContext.
        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Same flow as GetLookupListAsync, filtered by invoice transaction ID and without
    ''' RefreshCollectionList. When ClearList is False, rows whose GroupEquipmentOrder key already
    ''' appears in VmList are skipped; for example, appending rows A and B to a list holding A
    ''' creates only B.
    ''' </summary>
    Public Async Function GetLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)

            Dim LkList As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel) = Await itemProxy.GroupEquipmentOrderLookupByInvoiceTransIDAsync(InvoiceTransID)
            If LkList.Success = False Then
                Return LkList.ToServerReplyContext()
            End If

            For Each lkItem In LkList.ModelList
                ' The key check runs only in append mode, because after a clear VmList was emptied
                ' before the call; each check scans the whole list.
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.GroupEquipmentOrder = lkItem.GroupEquipmentOrder) Then Continue For
                Dim ListItem As GroupEquipmentOrderViewModel = New GroupEquipmentOrderViewModel(Me, True, Nothing, New LKGroupEquipmentOrderViewModel() With {.LKGroupEquipmentOrderModel = lkItem})
                Await ListItem.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()

    End Function
    ''' <summary>
    ''' Same as GetLookupByInvoiceTransIDAsync, filtered by group equipment instead.
    ''' </summary>
    Public Async Function GetLookupByGroupEquipmentAsync(GroupEquipment As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)

            Dim LkList As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel) = Await itemProxy.GroupEquipmentOrderLookupByGroupEquipmentAsync(GroupEquipment)
            If LkList.Success = False Then
                Return LkList.ToServerReplyContext()
            End If

            For Each lkItem In LkList.ModelList
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.GroupEquipmentOrder = lkItem.GroupEquipmentOrder) Then Continue For
                Dim ListItem As GroupEquipmentOrderViewModel = New GroupEquipmentOrderViewModel(Me, True, Nothing, New LKGroupEquipmentOrderViewModel() With {.LKGroupEquipmentOrderModel = lkItem})
                Await ListItem.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()

    End Function
    ''' <summary>
    ''' Same as GetLookupByInvoiceTransIDAsync, filtered by group member ID instead.
    ''' </summary>
    Public Async Function GetLookupByGroupMemberIDAsync(GroupMemberID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)

            Dim LkList As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel) = Await itemProxy.GroupEquipmentOrderLookupByGroupMemberIDAsync(GroupMemberID)
            If LkList.Success = False Then
                Return LkList.ToServerReplyContext()
            End If

            For Each lkItem In LkList.ModelList
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.GroupEquipmentOrder = lkItem.GroupEquipmentOrder) Then Continue For
                Dim ListItem As GroupEquipmentOrderViewModel = New GroupEquipmentOrderViewModel(Me, True, Nothing, New LKGroupEquipmentOrderViewModel() With {.LKGroupEquipmentOrderModel = lkItem})
                Await ListItem.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()

    End Function
    ''' <summary>
    ''' Same as GetLookupByInvoiceTransIDAsync, filtered by VAT code instead.
    ''' </summary>
    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)

            Dim LkList As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel) = Await itemProxy.GroupEquipmentOrderLookupByVATCodeAsync(VATCode)
            If LkList.Success = False Then
                Return LkList.ToServerReplyContext()
            End If

            For Each lkItem In LkList.ModelList
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.GroupEquipmentOrder = lkItem.GroupEquipmentOrder) Then Continue For
                Dim ListItem As GroupEquipmentOrderViewModel = New GroupEquipmentOrderViewModel(Me, True, Nothing, New LKGroupEquipmentOrderViewModel() With {.LKGroupEquipmentOrderModel = lkItem})
                Await ListItem.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Loads the full model for one ID for editing. VmList is cleared only when the server
    ''' succeeded and returned a model, so a failed or empty reply keeps the current items. A
    ''' non-dependency collection then loads its own lookups, and the typed reply is returned as the
    ''' wider ServerReplyContext.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of GroupEquipmentOrderModel) = Await New GroupEquipmentOrderProxy(Me.UseMaster).GetGroupEquipmentOrderModelAsync(ID)

        If ServerReply.Success = True Then

            If ServerReply.Model IsNot Nothing Then
                Me.VmList.Clear()

                ' Edit Mode
                Await New GroupEquipmentOrderViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync()

                If Me.IsDependancyViewModel = False Then
                    Me.LookupsLoaded = Await Me.LoadLookupsAsync()
                End If

                ' Both list names are raised so bindings to the full and filtered lists refresh
                ' after the item has loaded.
                Me.RaisePropertyChanged("VmList")
                Me.RaisePropertyChanged("VmFilteredList")

            End If
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads one page of full models using the global IncludeArchive setting. Offset 0 replaces the
    ''' list and any later offset appends; for example, Offset 50 with Take 50 adds the next page
    ''' after the first fifty. Lookups are not loaded here, and a failed reply leaves the list as it
    ''' was.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of GroupEquipmentOrderModel)

        Using itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)

            ServerReply = Await itemProxy.GetGroupEquipmentOrderModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await Me.LoadListAsync(ServerReply, (Offset = 0))

        End Using

        Return ServerReply.ToServerReplyContext()


    End Function


    ''' <summary>
    ''' Unlike the GetLookupBy methods, ClearList defaults to False, so results are appended, and
    ''' LoadListAsync applies no key check. LoadLookupsAsync is still called when the server call
    ''' failed, and the typed reply is returned unchanged.
    ''' </summary>
    Public Async Function GetItemsByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim ServerReply As ServerModelListReplyContext(Of GroupEquipmentOrderModel) = Await New GroupEquipmentOrderProxy(Me.UseMaster).GetGroupEquipmentOrderModelListByInvoiceTransIDAsync(InvoiceTransID)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Same as GetItemsByInvoiceTransIDAsync, filtered by group equipment.
    ''' </summary>
    Public Async Function GetItemsByGroupEquipmentAsync(GroupEquipment As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim ServerReply As ServerModelListReplyContext(Of GroupEquipmentOrderModel) = Await New GroupEquipmentOrderProxy(Me.UseMaster).GetGroupEquipmentOrderModelListByGroupEquipmentAsync(GroupEquipment)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function
    ''' <summary>
    ''' Same as GetItemsByInvoiceTransIDAsync, filtered by group member ID.
    ''' </summary>
    Public Async Function GetItemsByGroupMemberIDAsync(GroupMemberID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim ServerReply As ServerModelListReplyContext(Of GroupEquipmentOrderModel) = Await New GroupEquipmentOrderProxy(Me.UseMaster).GetGroupEquipmentOrderModelListByGroupMemberIDAsync(GroupMemberID)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function
    ''' <summary>
    ''' Same as GetItemsByInvoiceTransIDAsync, filtered by VAT code.
    ''' </summary>
    Public Async Function GetItemsByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim ServerReply As ServerModelListReplyContext(Of GroupEquipmentOrderModel) = Await New GroupEquipmentOrderProxy(Me.UseMaster).GetGroupEquipmentOrderModelListByVATCodeAsync(VATCode)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Does nothing on a failed reply, not even the clear, so existing items survive an error. On
    ''' success it optionally clears, builds and initialises one full-model item per returned model
    ''' in server order, and then notifies both list properties once.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of GroupEquipmentOrderModel), Optional ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each ItemModel As GroupEquipmentOrderModel In ServerReply.ModelList
                Await New GroupEquipmentOrderViewModel(Me, True, ItemModel).InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If


    End Function

    ''' <summary>
    ''' Merges models supplied by a caller into the list by GroupEquipmentOrder key. A matching item
    ''' has its ItemModel replaced; otherwise a new item is built. Either way the item is
    ''' re-initialised and its linked tables are loaded, and items whose keys are absent from
    ''' ItemList are left as they are.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of GroupEquipmentOrderModel)) As Task
        For Each ItemModel As GroupEquipmentOrderModel In ItemList
            ' FirstOrDefault takes the first match if a key appears more than once in VmList.
            Dim ItemViewModel As GroupEquipmentOrderViewModel = Me.VmList.Where(Function(x) x.GroupEquipmentOrder = ItemModel.GroupEquipmentOrder).FirstOrDefault

            If ItemViewModel Is Nothing Then
                ItemViewModel = New GroupEquipmentOrderViewModel(Me, True, ItemModel)
            Else
                ItemViewModel.ItemModel = ItemModel
            End If

            Await ItemViewModel.InitialiseDataloadAsync()
            Await ItemViewModel.GetLinkedTablesAsync()

        Next

    End Function

    ''' <summary>
    ''' Saves in a fixed order: process hooks for all items, update hooks for changed items, one
    ''' batch save, a lookup refresh, link-table sync, after-update hooks, root progress, process
    ''' hooks again, and finally accepting changes. Any failing step returns its reply at once, so
    ''' later steps do not run and model states are not accepted.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        ' This one proxy serves every server call below.
        Dim itemProxy As New GroupEquipmentOrderProxy(Me.UseMaster)
        Dim LinkListToSave As New List(Of GroupEquipmentOrderModel)
        Dim ListToDelete As New List(Of Guid)

        'Before Update Subclasses do things here
        For Each ItemViewModel In Me.VmList
            ' This runs for every item, even unchanged ones. ListToSave is built only after these
            ' hooks, so any state they change is reflected in what is saved.
            ServerReply = Await ItemViewModel.BeforeUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
        Next

        For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await ItemViewModel.BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
        Next

        ' Only the underlying ItemModel of items whose ItemModelBase needs an update for the
        ' chosen ObjectStateAction is sent; items with no ItemModelBase are never saved.
        Dim ListToSave As List(Of GroupEquipmentOrderModel) = Me.VmList.Where(Function(GroupEquipmentOrderViewModel) GroupEquipmentOrderViewModel.ItemModelBase IsNot Nothing AndAlso GroupEquipmentOrderViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(GroupEquipmentOrderViewModel) GroupEquipmentOrderViewModel.ItemModel).ToList()

        ' With nothing to save, every step through UpdateProgress is skipped, but the process
        ' hooks and the accept loop below still run.
        If ListToSave.Count > 0 Then
            ServerReply = Await itemProxy.UpdateGroupEquipmentOrderModelListAsync(ListToSave)
            If ServerReply.Success = False Then Return ServerReply

            If ServerReply.Success = True Then

                ' Items flagged WasAddedOrModified are re-read as lookup rows, so their LK view
                ' model holds the server's current row. A failed re-read or a missing model is
                ' passed over and does not stop the save.
                For Each vmItem In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel) = Await itemProxy.GroupEquipmentOrderLookupItemAsync(vmItem.GroupEquipmentOrder)
                    If ServerLKModelReply.Success Then
                        If vmItem.LKGroupEquipmentOrderViewModel IsNot Nothing AndAlso ServerLKModelReply.Model IsNot Nothing Then
                            vmItem.LKGroupEquipmentOrderViewModel.LKGroupEquipmentOrderModel = ServerLKModelReply.Model
                        End If
                    End If
                Next

            Else
                Return ServerReply
            End If

            ' Only items whose LK view model has ModifyProperties set take part in link-table
            ' sync. Added or modified items are copied field by field into a new model, and
            ' deleted items contribute only their key.
            For Each vmItem In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If vmItem.LKGroupEquipmentOrderViewModel IsNot Nothing AndAlso vmItem.LKGroupEquipmentOrderViewModel.ModifyProperties Then
                    If vmItem.ItemModel.IsAddedOrModified Then
                        ' The copy carries exactly the nine fields listed, so a new model column
                        ' must also be added here to reach the sync call.
                        Dim LinkTableModel As New GroupEquipmentOrderModel() With {
                              .GroupEquipmentOrder = vmItem.GroupEquipmentOrder,
                              .GroupMemberID = vmItem.GroupMemberID,
                              .GroupEquipment = vmItem.GroupEquipment,
                              .OrderDate = vmItem.OrderDate,
                              .Size = vmItem.Size,
                              .Qty = vmItem.Qty,
                              .GoodsValue = vmItem.GoodsValue,
                              .VATCode = vmItem.VATCode,
                              .InvoiceTransID = vmItem.InvoiceTransID}
                        LinkListToSave.Add(LinkTableModel)
                    ElseIf vmItem.ItemModelBase.IsDeleted Then
                        ListToDelete.Add(vmItem.GroupEquipmentOrder)
                    End If
                End If
            Next

            If LinkListToSave.Count > 0 Then
                ' Both sync calls receive True as the first argument; saves are sent before
                ' deletes, and a failure in either stops the method.
                ServerReply = Await itemProxy.UpdateGroupEquipmentOrderListToSyncAsync(True, LinkListToSave)
                If ServerReply.Success = False Then Return ServerReply
            End If

            If ListToDelete.Count > 0 Then
                ServerReply = Await itemProxy.DeleteGroupEquipmentOrderListToSyncAsync(True, ListToDelete)
                If ServerReply.Success = False Then Return ServerReply
            End If

            ' The filter includes deletions, unlike the lookup refresh loop above, so deleted
            ' items also get their after-update hook.
            For Each ItemViewModel As GroupEquipmentOrderViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync()
                If ServerReply.Success = False Then Return ServerReply
            Next

            ' Progress rises by one per successful save of this collection, not per item.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        ' This runs for every item whether or not anything was saved. On the first failure, that
        ' item's Modified flag is cleared before returning, and the accept loop is skipped.
        For Each ItemViewModel As GroupEquipmentOrderViewModel In Me.VmList
            ServerReply = Await ItemViewModel.AfterUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then
                ItemViewModel.Modified = False

                Return ServerReply
            End If
        Next

        'After Update Subclasses do things here
        For Each ItemViewModel As GroupEquipmentOrderViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' ToList snapshots the filtered items, so removing from VmList does not disturb the
            ' loop. ObjectState is tested after AcceptAllChanges, so an item is removed only if it
            ' still reports Deleted at that point.
            ItemViewModel.ItemModel.AcceptAllChanges()
            If ItemViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(ItemViewModel)
            End If
        Next

        ' Returns the last reply assigned: the final AfterUpdateProcessUserCodeAsync result, or
        ' the initial new ServerReplyContext when VmList is empty.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Loads the two lookups at most once, guarded by LookupsLoaded. A dependency collection skips
    ''' the server calls, because its lookup properties read from the parent. Each lookup is fetched
    ''' with an empty predicate, and a failed reply yields an empty list rather than keeping an
    ''' older one. It returns True in every case, which callers assign back to LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = False Then

            If Me.IsDependancyViewModel = False Then

                Dim GroupEquipmentLKReply As ServerLKModelListReplyContext(Of LKGroupEquipmentModel) = Await New GroupEquipmentProxy(Me.UseMaster).GroupEquipmentLookupAsync("")
                ' The local list is filled completely before the property is assigned, so readers
                ' never see a half-built lookup.
                Dim GroupEquipmentLK As New List(Of LKGroupEquipmentViewModel)

                If GroupEquipmentLKReply.Success = True Then
                    For Each lkItem In GroupEquipmentLKReply.ModelList
                        GroupEquipmentLK.Add(New LKGroupEquipmentViewModel() With {.LKGroupEquipmentModel = lkItem})
                    Next
                    ' Assigning through the property fills m_GroupEquipmentLK, which the getter
                    ' reads in this non-dependency branch.
                    Me.GroupEquipmentLK = GroupEquipmentLK

                Else
                    Me.GroupEquipmentLK = New List(Of LKGroupEquipmentViewModel)
                End If
                ' Derived values are notified after each replacement, because they are computed
                ' from the new list on read.
                Me.RaisePropertyChanged("AvailableGroupEquipmentLK")
                Me.RaisePropertyChanged("GroupEquipment_DisplayName")

                Dim VATCodeLKReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy(Me.UseMaster).VATCodeLookupAsync("")
                Dim VATCodeLK As New List(Of LKVATCodeViewModel)

                If VATCodeLKReply.Success = True Then
                    For Each lkItem In VATCodeLKReply.ModelList
                        VATCodeLK.Add(New LKVATCodeViewModel() With {.LKVATCodeModel = lkItem})
                    Next
                    ' Stored in m_VATCodeLK through the property setter, as with the group
                    ' equipment list.
                    Me.VATCodeLK = VATCodeLK

                Else
                    Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                End If
                Me.RaisePropertyChanged("AvailableVATCodeLK")
                Me.RaisePropertyChanged("VATCode_DisplayName")

            End If
            ' This is set outside the dependency test, so a dependency collection also counts as
            ' loaded after the first call, and later calls return straight away.
            Me.LookupsLoaded = True
        End If

        Return True
    End Function

End Class
