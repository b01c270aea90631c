' Loads contact activity attachment records from the server through the proxy, wraps each record
' in an item view model built with this collection as its parent, and sends changed records back.
' Every load path clears or merges the items, initialises each item one at a time, and then raises
' change notifications for VmList and VmFilteredList so bound views refresh. UpdateListAsync sends
' all pending adds, edits and deletes in one proxy call, runs each item's hooks, then accepts the
' changes and drops deleted items. Progress is reported by bumping counters on the shared root
' view model. Column labels prefer a user label and fall back to a language string.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.StringEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class ContactActivityAttachmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivityAttachmentViewModel)

#Region "Constructors"

    ''' <summary>
    ''' The root, parent and dependency flag are set, and ComplexViewModel is cleared, before
    ''' InitialiseViewModel runs, so initialisation sees the final settings. IsDependancyViewModel
    ''' defaults to True, which makes the fetch methods skip LoadLookupsAsync.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub

#End Region

#Region "Column Label Properties"

    Public ReadOnly Property Attachment_ColLabel As String
        Get
            Dim ColumnLabel As String = ""
            ' UserGetLabelDsc fills ColumnLabel by reference and returns True when a user label
            ' exists. Otherwise the language string is used, with the English text as its default.
            ' Every label property below follows this same pattern.
            If Not (Me.UserGetLabelDsc("Attachment", ColumnLabel)) Then
                ColumnLabel = XperiosLanguage.GetLanguageString("Attachment", "Attachment")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property AttachmentName_ColLabel As String
        Get
            Dim ColumnLabel As String = ""
            If Not (Me.UserGetLabelDsc("AttachmentName", ColumnLabel)) Then
                ColumnLabel = XperiosLanguage.GetLanguageString("AttachmentName", "Attachment Name")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property AttachmentType_ColLabel As String
        Get
            Dim ColumnLabel As String = ""
            If Not (Me.UserGetLabelDsc("AttachmentType", ColumnLabel)) Then
                ColumnLabel = XperiosLanguage.GetLanguageString("AttachmentType", "Attachment Type")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property ContactActivity_ColLabel As String
        Get
            Dim ColumnLabel As String = ""
            If Not (Me.UserGetLabelDsc("ContactActivity", ColumnLabel)) Then
                ColumnLabel = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property ContactActivityAttachment_ColLabel As String
        Get
            Dim ColumnLabel As String = ""
            If Not (Me.UserGetLabelDsc("ContactActivityAttachment", ColumnLabel)) Then
                ColumnLabel = XperiosLanguage.GetLanguageString("ContactActivityAttachment", "Contact Activity Attachment")
            End If
            Return ColumnLabel
        End Get
    End Property

    Public ReadOnly Property Disposition_ColLabel As String
        Get
            Dim ColumnLabel As String = ""
            If Not (Me.UserGetLabelDsc("Disposition", ColumnLabel)) Then
                ColumnLabel = XperiosLanguage.GetLanguageString("Disposition", "Disposition")
            End If
            Return ColumnLabel
        End Get
    End Property

#End Region

#Region "Increment Update Stages"

    ''' <summary>
    ''' Adds at most one stage per call, however many items changed: three modified items still add
    ''' 1, and no changed items add 0. Items with no model are ignored, and without a root view
    ''' model nothing happens.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then Me.RootViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

    Public ReadOnly Property SaveAttachment_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SaveAttachment_ToolTip", "Save Attachment")
        End Get
    End Property

    Public ReadOnly Property Previous_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Previous_ToolTip", "Previous")
        End Get
    End Property

    Public ReadOnly Property Next_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Next_ToolTip", "Next")
        End Get
    End Property

#Region "Get Item/s From Server Methods"

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of ContactActivityAttachmentModel) = Await (New ContactActivityAttachmentProxy(UseMaster:=Me.UseMaster)).GetContactActivityAttachmentModelAsync(ID)
        ' The list is cleared only after a successful reply that carries a model, so a failed or
        ' empty fetch leaves the current items in place. The reply is returned in every case.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await New ContactActivityAttachmentViewModel(ParentCollection:=Me, Attach:=True, ItemModel:=ServerReply.Model).InitialiseDataloadAsync
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Paging clears the list only for the first page. Offset 0 with Take 50 replaces the items,
    ''' while Offset 50 with Take 50 appends to them. Unlike the other fetches, this one never loads
    ''' lookups.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityAttachmentModel)
        Using Contex As New ContactActivityAttachmentProxy(UseMaster:=Me.UseMaster)
            ServerReply = Await Contex.GetContactActivityAttachmentModelListAsync(IncludeArchive:=XperiosViewModel.IncludeArchive, Offset:=Offset, Take:=Take)
            Await Me.LoadListAsync(ServerReply:=ServerReply, ClearList:=(Offset = 0))
            Return ServerReply.ToServerReplyContext()
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so calls for several activities add up in one list unless the
    ''' caller asks for a clear.
    ''' </summary>
    Public Async Function GetItemsByContactActivityAsync(ContactActivity As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityAttachmentModel))
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityAttachmentModel) = Await (New ContactActivityAttachmentProxy(UseMaster:=Me.UseMaster)).GetContactActivityAttachmentModelListByContactActivityAsync(ContactActivity:=ContactActivity)
        Await Me.LoadListAsync(ServerReply:=ServerReply, ClearList:=ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ContactActivityAttachmentModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply changes nothing and raises no notification. Items are initialised one
        ' after another, in the order the server returned them.
        If ServerReply.Success Then
            If ClearList = True Then
                Me.VmList.Clear()
            End If
            For Each Model In ServerReply.ModelList
                Await (New ContactActivityAttachmentViewModel(ParentCollection:=Me, Attach:=True, ItemModel:=Model)).InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges by the ContactActivityAttachment key. A matching item gets the new model, and an
    ''' unmatched model becomes a new item. Items already in the list but absent from ItemList are
    ''' kept. Each item also loads its linked tables, and no change notification is raised here.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ContactActivityAttachmentModel)) As Task
        For Each Model In ItemList
            Dim ListItemVM As ContactActivityAttachmentViewModel = Me.VmList.Where(Function(x) x.ContactActivityAttachment = Model.ContactActivityAttachment).FirstOrDefault
            If ListItemVM Is Nothing Then
                ListItemVM = New ContactActivityAttachmentViewModel(ParentCollection:=Me, Attach:=True, ItemModel:=Model)
            Else
                ListItemVM.ItemModel = Model
            End If
            Await ListItemVM.InitialiseDataloadAsync()
            Await ListItemVM.GetLinkedTablesAsync()
        Next
    End Function

#End Region

#Region "Update List Data To Server"

    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AddModDel) As Task(Of ServerReplyContext)
        Dim UpdateReply As New ServerReplyContext
        Dim Context As New ContactActivityAttachmentProxy(UseMaster:=Me.UseMaster)
        ' Selects the models whose state needs sending under ObjectStateAction. With the default
        ' AddModDel, added, modified and deleted models all qualify.
        Dim ListToUpdate As List(Of ContactActivityAttachmentModel) = Me.VmList.Where(
                                                          Function(ContactActivityAttachmentViewModel)
                                                              Return ContactActivityAttachmentViewModel.ItemModelBase IsNot Nothing AndAlso ContactActivityAttachmentViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                          End Function).Select(Function(ContactActivityAttachmentViewModel) ContactActivityAttachmentViewModel.ItemModel).ToList
        ' When nothing qualifies, the server call, the after-update hooks and the progress
        ' increment are all skipped. The per-item process hook below still runs.
        If ListToUpdate.Count > 0 Then
            UpdateReply = Await Context.UpdateContactActivityAttachmentModelListAsync(ListToUpdate)
            ' Returning here comes before AcceptAllChanges, so the models keep their pending
            ' states and a later call sends them again.
            If Not UpdateReply.Success Then Return UpdateReply
            For Each ItemVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                UpdateReply = Await ItemVm.AfterUpdateUserCodeAsync
                If Not UpdateReply.Success Then Return UpdateReply
            Next
            ' UpdateProgress rises by one per collection that actually sent data, not once per
            ' item.
            If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1
        End If
        ' This hook runs for every item, changed or not. On the first failure, that item's
        ' Modified flag is cleared and the method returns, so later items are not processed and no
        ' changes are accepted.
        For Each ItemVm In Me.VmList
            UpdateReply = Await ItemVm.AfterUpdateProcessUserCodeAsync
            If Not UpdateReply.Success Then
                ItemVm.Modified = False
                Return UpdateReply
            End If
        Next
        ' ToList takes a snapshot first, because removing deleted items from VmList while
        ' enumerating the live list would break the loop. Items are filtered with the same
        ' condition used to build the update list.
        For Each ItemVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ItemVm.ItemModel.AcceptAllChanges()
            If ItemVm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then Me.VmList.Remove(ItemVm)
        Next
        ' This returns the last reply produced. If nothing was sent and the list is empty, it is
        ' the new ServerReplyContext created at the start.
        Return UpdateReply
    End Function

#End Region

#Region " Load Lookups "

    ''' <summary>
    ''' There are no lookups to fetch, so this always reports True and callers set LookupsLoaded to
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
