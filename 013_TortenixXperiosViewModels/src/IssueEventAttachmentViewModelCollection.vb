' Holds the attachments of an issue event as a list of item view models and moves them between the
' server proxy and the UI. Loader methods call IssueEventAttachmentProxy with the UseMaster flag
' and wrap each returned full or lookup model in an IssueEventAttachmentViewModel built with this
' collection as its first argument. Each item is then initialised, and the list is either notified
' or refreshed. UpdateListAsync runs the reverse path in fixed phases: user-code hooks, one batch
' update, lookup refresh, sync or delete calls, more hooks, then local cleanup. NextAttachment and
' PreviousAttachment, with OnFirstAttachment and OnLastAttachment, step the current item through
' VmFilteredList by AttachmentID.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading

Public Class IssueEventAttachmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.IssueEventAttachmentViewModel)

#Region "Error handling support properties"
    ''' <summary>
    ''' Backing store for OperationMode; the second constructor sets it and uses it to decide
    ''' UseMaster.
    ''' </summary>
    Private _OperationMode As TortenixEnums.AssistanceOperationModeEnum


#End Region

    ''' <summary>
    ''' Builds a collection tied to a root and a parent view model. IsDependancyViewModel defaults
    ''' to True, which keeps GetItemAsync and GetItemsByIssueEventIDAsync from loading lookups.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "Property Labels"
    ''' <summary>
    ''' Each column label first asks UserGetLabelDsc for a user-defined text under the field key.
    ''' Only when that returns False does it fall back to the language string for the same key, with
    ''' the English text as the default.
    ''' </summary>
    Public ReadOnly Property AttachmentID_ColLabel As String
        Get
            Dim LabelString As String = ""
            If Not UserGetLabelDsc("AttachmentID", LabelString) Then
                LabelString = XperiosLanguage.GetLanguageString("AttachmentID", "Attachment ID")
            End If
            Return LabelString
        End Get
    End Property
    Public ReadOnly Property AttachmentName_ColLabel As String
        Get
            Dim LabelString As String = ""
            If Not UserGetLabelDsc("AttachmentName", LabelString) Then
                LabelString = XperiosLanguage.GetLanguageString("AttachmentName", "Attachment Name")
            End If
            Return LabelString
        End Get
    End Property
    Public ReadOnly Property IssueEventID_ColLabel As String
        Get
            Dim LabelString As String = ""
            If Not UserGetLabelDsc("IssueEventID", LabelString) Then
                LabelString = XperiosLanguage.GetLanguageString("IssueEventID", "Issue Event ID")
            End If
            Return LabelString
        End Get
    End Property
    Public ReadOnly Property MediaType_ColLabel As String
        Get
            Dim LabelString As String = ""
            If Not UserGetLabelDsc("MediaType", LabelString) Then
                LabelString = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return LabelString
        End Get
    End Property
#End Region

#Region "View Model Collection View Model"
    ''' <summary>
    ''' Adds at most one stage to the root, however many items have pending changes. With three
    ''' changed attachments UpdateStages still rises by 1, and with none it is left alone. Items
    ''' without a model are ignored.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not RootViewModel Is Nothing Then
            If VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then RootViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

#Region "Additional Class Properties"
    Public Property OperationMode As TortenixEnums.AssistanceOperationModeEnum
        Get
            Return _OperationMode
        End Get
        Set(ByVal value As TortenixEnums.AssistanceOperationModeEnum)
            _OperationMode = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the filtered list has items and the current item is the same object as its
    ''' first entry. An empty or missing list gives False.
    ''' </summary>
    Public ReadOnly Property OnFirstAttachment As Boolean
        Get
            If VmFilteredList IsNot Nothing AndAlso VmFilteredList.Count > 0 AndAlso
                CurrentListViewModel Is VmFilteredList.First() Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirror of OnFirstAttachment, compared by reference against the last filtered entry.
    ''' </summary>
    Public ReadOnly Property OnLastAttachment As Boolean
        Get
            If VmFilteredList IsNot Nothing AndAlso VmFilteredList.Count > 0 AndAlso
                CurrentListViewModel Is VmFilteredList.Last() Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other constructor, this one does not call InitialiseViewModel and leaves
    ''' IsDependancyViewModel at its default. It sets UseMaster from the mode, so AssistanceRequired
    ''' passes True as the master flag to every proxy this collection creates, and any other mode
    ''' passes False.
    ''' </summary>
    Public Sub New(OperationMode As TortenixEnums.AssistanceOperationModeEnum, RootViewModel As IUpdateableViewModel, IssueEventViewModel As IssueEventViewModel)
        SetRootViewModel(RootViewModel)
        Me.OperationMode = OperationMode
        Me.ParentViewModel = IssueEventViewModel
        Me.ComplexViewModel = False
        UseMaster = Me.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired
    End Sub

    Dim m_UseMaster As Boolean

    Public Property UseMaster As Boolean
        Get
            Return m_UseMaster
        End Get
        Set(value As Boolean)
            ' The notification is raised only when ChangePropertyValue reports that the stored
            ' value changed, so setting the same value twice stays quiet.
            If ChangePropertyValue(m_UseMaster, value, "") Then
                RaisePropertyChanged("UseMaster")
            End If
        End Set
    End Property

    Public Sub NextAttachment()
        ' The current position is found by AttachmentID rather than by reference, so
        ' CurrentListViewModel must be set before calling.
        Dim CurrentIndex As Integer = VmFilteredList.ToList.FindIndex(Function(x) x.AttachmentID = CurrentListViewModel.AttachmentID)
        ' With three filtered items and the current item at index 1, the test 1 < 2 passes and the
        ' item at index 2 becomes current. At index 2 the test fails and nothing changes.
        If CurrentIndex < VmFilteredList.Count - 1 Then
            ' The move runs on a thread-pool task and is not awaited, so the method returns before
            ' the current item has changed.
            System.Threading.Tasks.Task.Run(Async Function()
                                                Await SetCurrentListItemAsync(VmFilteredList.ToList.Item(CurrentIndex + 1))
                                            End Function)
        End If
    End Sub

    Public Sub PreviousAttachment()
        Dim CurrentIndex As Integer = VmFilteredList.ToList.FindIndex(Function(x) x.AttachmentID = CurrentListViewModel.AttachmentID)
        ' At index 0 nothing happens. From index 2 the item at index 1 becomes current, again on
        ' an unawaited task.
        If CurrentIndex > 0 Then
            System.Threading.Tasks.Task.Run(Async Function()
                                                Await SetCurrentListItemAsync(VmFilteredList.ToList.Item(CurrentIndex - 1))
                                            End Function)
        End If
    End Sub

#End Region

#Region "Data Loader methods"
    ''' <summary>
    ''' Loads lookup entries matching Predicate. With ClearList False the new entries are added
    ''' after the existing ones without any duplicate check.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear() 'Clear the list.
        End If


        ' The proxy is disposed when the Using block ends, including on the early return of a
        ' failed reply.
        Using proxy As New IssueEventAttachmentProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel) =
                       Await proxy.IssueEventAttachmentLookupAsync(Predicate)

            ' A failure returns the server's error, and a list cleared above stays empty.
            If Not ServerReply.Success Then
                Return ServerReply.ToServerReplyContext
            End If

            'Now we need to process the model list returned from the server and generate the ListView/App compatible output.
            For Each Model As LKIssueEventAttachmentModel In ServerReply.ModelList
                Dim LKIssueEventAttachmentViewModel As New LKIssueEventAttachmentViewModel
                LKIssueEventAttachmentViewModel.LKIssueEventAttachmentModel = Model
                ' The item gets no full model, only its lookup view model. It receives this
                ' collection as its owner and is not added to VmList explicitly here.
                Dim NewViewModel As IssueEventAttachmentViewModel = New IssueEventAttachmentViewModel(Me, True, Nothing, LKIssueEventAttachmentViewModel, False)
                Await NewViewModel.InitialiseDataloadAsync
            Next
        End Using 'proxy
        ' The list is refreshed once, after all items exist, keeping the current record.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)

        ' On success a fresh reply context is returned rather than the server reply.
        Return New ServerReplyContext
    End Function

    'GetLookup Lookup
    Async Function GetLookupByIssueEventIDAsync(IssueEventID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear() 'Clear the list.
        End If
        Using proxy As New IssueEventAttachmentProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel) =
                       Await proxy.IssueEventAttachmentLookupByIssueEventIDAsync(IssueEventID)

            If Not ServerReply.Success Then
                Return ServerReply.ToServerReplyContext
            End If

            'Now we need to process the model list returned from the server and generate the ListView/App compatible output.
            For Each Model As LKIssueEventAttachmentModel In ServerReply.ModelList
                ' When appending, a model whose AttachmentID is already in VmList is skipped, so
                ' two calls with ClearList False do not duplicate entries. With ClearList True the
                ' list was just emptied and no check is needed.
                If Not ClearList AndAlso VmList.Any(Function(x) x.AttachmentID = Model.AttachmentID) Then Continue For
                Dim LKIssueEventAttachmentViewModel As New LKIssueEventAttachmentViewModel
                LKIssueEventAttachmentViewModel.LKIssueEventAttachmentModel = Model
                Dim NewViewModel As IssueEventAttachmentViewModel = New IssueEventAttachmentViewModel(Me, True, Nothing, LKIssueEventAttachmentViewModel, False)
                Await NewViewModel.InitialiseDataloadAsync
            Next 'Model
            Return New ServerReplyContext
        End Using 'proxy
    End Function

    'Get Item
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New IssueEventAttachmentProxy(UseMaster, False)
        Dim ServerReply As ServerModelReplyContext(Of IssueEventAttachmentModel) = Await proxy.GetIssueEventAttachmentModelAsync(ID)

        ' The list is only cleared when a model actually came back, so a failed or empty fetch
        ' leaves the existing items in place. The server reply is returned either way.
        If ServerReply.Success AndAlso Not ServerReply.Model Is Nothing Then
            VmList.Clear() 'As this is a single item get then clear the list.
            Dim NewViewModel As IssueEventAttachmentViewModel = New IssueEventAttachmentViewModel(Me, True, ServerReply.Model, Nothing, False)
            Await NewViewModel.InitialiseDataloadAsync 'Need to call the initialise method so the view model is setup for edit.

            ' Lookups are loaded only for a standalone collection. LoadLookupsAsync in this class
            ' returns True without doing any work.
            If Not IsDependancyViewModel Then
                '***** Set the list lookups only if the view model is not a dependancy.
                Me.LookupsLoaded = Await LoadLookupsAsync()
            End If

            'Inform the UI layer the row data has changed
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function

    'List getters
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using proxy As New IssueEventAttachmentProxy(UseMaster, False)
            Dim ServerReply As ServerModelListReplyContext(Of IssueEventAttachmentModel) =
                Await proxy.GetIssueEventAttachmentModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset 0 replaces the list with the first page. Offset 20 with Take 20 appends the
            ' next page to what is already loaded.
            Await LoadListAsync(ServerReply, Offset = 0) 'So if the offset is 0 then replace the existing list else add the list data.

            Return ServerReply.ToServerReplyContext
        End Using 'proxy
    End Function

    ''' <summary>
    ''' Unlike the lookup loaders, ClearList defaults to False here, so repeated calls append full
    ''' models with no duplicate check.
    ''' </summary>
    Public Async Function GetItemsByIssueEventIDAsync(IssueEventID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueEventAttachmentModel))
        Dim proxy As New IssueEventAttachmentProxy(UseMaster, False)
        Dim ServerReply As ServerModelListReplyContext(Of IssueEventAttachmentModel) =
            Await proxy.GetIssueEventAttachmentModelListByIssueEventIDAsync(IssueEventID)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then
            '***** Set the list lookups only if the view model is not a dependancy.
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function


    ''' <summary>
    ''' A failed reply returns before anything is cleared, so the existing list survives a server
    ''' error and no change notification is raised.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of IssueEventAttachmentModel), Optional ClearList As Boolean = True) As Task
        'Now we need to process the model list returned from the server and generate the ListView/App compatible output.
        If Not ServerReply.Success Then
            Return
        End If

        If ClearList Then
            VmList.Clear()
        End If

        For Each Model As IssueEventAttachmentModel In ServerReply.ModelList
            Dim NewViewModel As IssueEventAttachmentViewModel = New IssueEventAttachmentViewModel(Me, True, Model, Nothing, False)
            Await NewViewModel.InitialiseDataloadAsync 'Need to call the initialise method so the view model is setup for edit.
        Next 'Model

        'Inform the UI layer the row data has changed
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
    End Function

    ''' <summary>
    ''' Merges ItemList into the existing items by AttachmentID. A match gets the new model swapped
    ''' in, an unmatched model gets a new item, and items not in ItemList are left untouched.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of IssueEventAttachmentModel)) As Task
        Dim CurrentItemViewModel As IssueEventAttachmentViewModel 'Reused view model

        For Each Model As IssueEventAttachmentModel In ItemList
            CurrentItemViewModel = VmList.Where(Function(x) x.AttachmentID = Model.AttachmentID).FirstOrDefault

            If CurrentItemViewModel Is Nothing Then
                CurrentItemViewModel = New IssueEventAttachmentViewModel(Me, True, Model, Nothing, False)
            Else
                CurrentItemViewModel.ItemModel = Model 'Reset the model 
            End If

            ' Both reused and new items are re-initialised and then load their linked tables, one
            ' item after another.
            Await CurrentItemViewModel.InitialiseDataloadAsync
            Await CurrentItemViewModel.GetLinkedTablesAsync()
        Next 'Model
    End Function

    ''' <summary>
    ''' Pushes pending changes to the server in phases and returns the first failing reply, skipping
    ''' every later phase. ObjectStateAction picks, through IsUpdateRequired, which object states
    ''' count as needing an update.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AddModifyDelete) As Task(Of ServerReplyContext)
        Dim ModelListToUpdate As List(Of IssueEventAttachmentModel)
        Dim ReturnLKList As ServerLKModelReplyContext(Of LKIssueEventAttachmentModel)

        Dim ServerReply As New ServerReplyContext

        Dim proxy As New IssueEventAttachmentProxy(UseMaster, False)
        Dim ModelListToSync As New List(Of IssueEventAttachmentModel)
        Dim ModelListToDelete As New List(Of Guid)

        'Perform pre model update processing
        For Each ItemViewModel As IssueEventAttachmentViewModel In VmList
            ' The pre-processing hook runs for every item, changed or not.
            ServerReply = Await ItemViewModel.BeforeUpdateProcessUserCodeAsync

            'Check the result of the model update
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next 'Model

        'Perform model update
        For Each ItemViewModel As IssueEventAttachmentViewModel In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' This hook runs only for items whose model needs an update under ObjectStateAction.
            ServerReply = Await ItemViewModel.BeforeUpdateUserCodeAsync

            'Check the result of the model update
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next 'Model

        'Get the models to be updated and pass them to the server
        ModelListToUpdate = (From IssueEventAttachmentViewModel In VmList
            Where Not IssueEventAttachmentViewModel.ItemModelBase Is Nothing AndAlso IssueEventAttachmentViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
            Select IssueEventAttachmentViewModel.ItemModel).ToList

        ' All changed models go to the server in one call. When none need updating, the server
        ' phases are skipped, but the post-processing hook and the cleanup below still run.
        If ModelListToUpdate.Count > 0 Then
            ServerReply = Await proxy.UpdateIssueEventAttachmentModelListAsync(ModelListToUpdate)

            'Check the result of the model update
            If Not ServerReply.Success Then
                Return ServerReply
            End If

            If ServerReply.Success Then
                'Get the related lookup tables/models and update them.
                For Each ItemViewModel As IssueEventAttachmentViewModel In
                    VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    ' Each item reported by WasAddedOrModified fetches its lookup row by
                    ' AttachmentID. The row replaces the item's lookup model only when the reply
                    ' succeeded, the item has a lookup view model and a model came back.
                    ReturnLKList = Await proxy.IssueEventAttachmentLookupItemAsync(ItemViewModel.AttachmentID)

                    'LKList could be empty or invalid search words.
                    If ReturnLKList.Success AndAlso Not ItemViewModel.LKIssueEventAttachmentViewModel Is Nothing AndAlso Not ReturnLKList.Model Is Nothing Then
                        ItemViewModel.LKIssueEventAttachmentViewModel.LKIssueEventAttachmentModel = ReturnLKList.Model
                    End If
                Next 'ItemViewModel
            Else
                Return ServerReply
            End If

            'Perform cascade update of related collection viewmodels
            For Each ItemViewModel As IssueEventAttachmentViewModel In
                VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup view model has ModifyProperties set take part in the
                ' sync and delete calls.
                If Not ItemViewModel.LKIssueEventAttachmentViewModel Is Nothing AndAlso ItemViewModel.LKIssueEventAttachmentViewModel.ModifyProperties Then
                    If ItemViewModel.ItemModel.IsAddedOrModified Then
                        ' A new model carrying only AttachmentID, IssueEventID, AttachmentName and
                        ' MediaType is built for the sync list, instead of sending the item's own
                        ' model.
                        Dim NewSyncItem As New IssueEventAttachmentModel
                        NewSyncItem.AttachmentID = ItemViewModel.AttachmentID
                        NewSyncItem.IssueEventID = ItemViewModel.IssueEventID
                        NewSyncItem.AttachmentName = ItemViewModel.AttachmentName
                        NewSyncItem.MediaType = ItemViewModel.MediaType
                        ModelListToSync.Add(NewSyncItem)
                    ElseIf ItemViewModel.ItemModelBase.IsDeleted Then
                        ' Deleted items contribute only their AttachmentID to the delete call.
                        ModelListToDelete.Add(ItemViewModel.AttachmentID)
                    End If
                End If
            Next

            If ModelListToSync.Count > 0 Then
                ServerReply = Await proxy.UpdateIssueEventAttachmentListToSyncAsync(True, ModelListToSync)
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            End If

            If ModelListToDelete.Count > 0 Then
                ServerReply = Await proxy.DeleteIssueEventAttachmentListToSyncAsync(True, ModelListToDelete)
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            End If

            'Perform post model update processing
            For Each ItemViewModel As IssueEventAttachmentViewModel In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ' This hook runs for items reported as added, modified or deleted after the server
                ' calls.
                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync

                'Check the result of the model update
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next 'Model

            'Increment the update progress by 1
            If Not RootViewModel Is Nothing Then RootViewModel.UpdateProgress += 1
        End If

        For Each ItemViewModel As IssueEventAttachmentViewModel In VmList
            ' This hook runs for every item, even when nothing was sent to the server. On the
            ' first failure that item's Modified flag is cleared before the reply is returned.
            ServerReply = Await ItemViewModel.AfterUpdateProcessUserCodeAsync

            'Check the result of the model update
            If Not ServerReply.Success Then
                ItemViewModel.Modified = False
                Return ServerReply
            End If
        Next 'ItemViewModel

        'Cleanup deleted items
        For Each ItemViewModel As IssueEventAttachmentViewModel In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The loop walks a ToList snapshot, which lets items be removed from VmList inside it.
            ' Each updated model accepts its changes first, and any whose state is Deleted
            ' afterwards is dropped from the list.
            ItemViewModel.ItemModel.AcceptAllChanges()
            If ItemViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(ItemViewModel)
            End If
        Next 'Attachment

        ' Returns the last reply assigned. With an empty VmList that is the context created at the
        ' start of the method.
        Return ServerReply
    End Function
#End Region

#Region "LookupList methods. LookupLists are returning same property list as above lists."
    'Start of Lookup functions
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'No lookups as yet.
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Adds one item per lookup row for the issue event, without clearing the list or checking for
    ''' duplicates, and then makes the first item current.
    ''' </summary>
    Public Async Function LoadLookupEventAttachmentsAsync(IssueEventID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New IssueEventAttachmentProxy
        ' The master flag is set through the UseMasterDatabase property rather than passed to the
        ' constructor.
        proxy.UseMasterDatabase = UseMaster

        Dim ReturnLKList As ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel) =
                    Await proxy.IssueEventAttachmentLookupByIssueEventIDAsync(IssueEventID)

        If Not ReturnLKList.Success Then
            Return ReturnLKList.ToServerReplyContext
        End If

        For Each LKModel As LKIssueEventAttachmentModel In ReturnLKList.ModelList

            'Still need to use the current collection item.
            Dim NewLKViewModel As New IssueEventAttachmentViewModel(Me, True, Nothing, New LKIssueEventAttachmentViewModel With {
                                                         .LKIssueEventAttachmentModel = LKModel
                                                                   }, False)
        Next
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
        Return ReturnLKList.ToServerReplyContext
    End Function

    'GetLookup Item.

    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of IssueEventAttachmentViewModel))
        Dim LookupReply As New ServerObjectReplyContext(Of IssueEventAttachmentViewModel)
        Using proxy As New IssueEventAttachmentProxy(UseMaster, False)
            Dim ReturnLKList As ServerLKModelReplyContext(Of LKIssueEventAttachmentModel) = Await proxy.IssueEventAttachmentLookupItemAsync(ID)

            ' On failure the server's error context is copied into the typed reply, and
            ' ReplyObject stays unset.
            If Not ReturnLKList.Success Then
                LookupReply.SetError(ReturnLKList.ErrorContext, "")
                Return LookupReply
            End If

            Dim NewLKViewModel As New IssueEventAttachmentViewModel(Me, True, Nothing, New LKIssueEventAttachmentViewModel With {.LKIssueEventAttachmentModel = ReturnLKList.Model}, False)
            Await NewLKViewModel.InitialiseDataloadAsync
            LookupReply.ReplyObject = NewLKViewModel
            ' The new item becomes the collection's current item before the reply is returned.
            Await SetCurrentListItemAsync(NewLKViewModel)
        End Using
        Return LookupReply
    End Function

#End Region

End Class
