Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class EventDelegateExtraViewModelCollection
   Inherits ListBaseViewModelCollection(Of EventDelegateExtraViewModel)

   'metadata column name variables.
   Public ReadOnly Property Cost_ColLabel As String
      Get
         ' A custom label from UserGetLabelDsc takes precedence over the language string. The
         ' second argument to GetLanguageString is the text used when no translation exists.
         ' The other column labels follow the same pattern.
         Dim strCustomLabel As String = ""
         If UserGetLabelDsc("Cost", strCustomLabel) Then Return strCustomLabel
         Return XperiosLanguage.GetLanguageString("Cost", "Cost")
      End Get
   End Property

   Public ReadOnly Property EventDelegate_ColLabel As String
      Get
         Dim strCustomLabel As String = ""
         If UserGetLabelDsc("EventDelegate", strCustomLabel) Then Return strCustomLabel
         Return XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
      End Get
   End Property

   Public ReadOnly Property EventDelegateExtra_ColLabel As String
      Get
         Dim strCustomLabel As String = ""
         If UserGetLabelDsc("EventDelegateExtra", strCustomLabel) Then Return strCustomLabel
         Return XperiosLanguage.GetLanguageString("EventDelegateExtra", "Event Delegate Extra")
      End Get
   End Property

   Public ReadOnly Property EventExtra_ColLabel As String
      Get
         Dim strCustomLabel As String = ""
         If UserGetLabelDsc("EventExtra", strCustomLabel) Then Return strCustomLabel
         Return XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
      End Get
   End Property

   Public ReadOnly Property Notes_ColLabel As String
      Get
         Dim strCustomLabel As String = ""
         If UserGetLabelDsc("Notes", strCustomLabel) Then Return strCustomLabel
         Return XperiosLanguage.GetLanguageString("Notes", "Notes")
      End Get
   End Property

   Public ReadOnly Property VATCode_ColLabel As String
      Get
         Dim strCustomLabel As String = ""
         If UserGetLabelDsc("VATCode", strCustomLabel) Then Return strCustomLabel
         Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      End Get
   End Property

   ''' <summary>
   ''' This updates the update stages progress to show how many stages operation in this list will be updating note using the ListItemBase this updates only by one stage for the item not the process code or update code.
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub IncrementUpdateStages()
      'if no root then must of been cleared so ignore
      If RootViewModel IsNot Nothing Then
         ' This adds one stage per list, whatever the number of changed items. For example,
         ' three modified items still add 1. It pairs with the single UpdateProgress increment
         ' made at the end of a successful list save.
         If (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then RootViewModel.UpdateStages += 1
      End If
   End Sub

   Private m_VATCodeLK As List(Of LKVATCodeViewModel)
   Public Property VATCodeLK As List(Of LKVATCodeViewModel)
      Get
         ' A dependant list always reads the lookup from its parent by property name, so the
         ' string must match the parent's property. A value set through the setter on a
         ' dependant list is never returned.
         If IsDependancyViewModel Then Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
         Return m_VATCodeLK
      End Get
      Set(value As List(Of LKVATCodeViewModel))
         m_VATCodeLK = value
      End Set
   End Property

   Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
      Get
         If IsDependancyViewModel Then
            Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
         Else
            ' The available VAT codes are the full lookup filtered for the VATCode column.
            Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
         End If
      End Get
   End Property

   Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
      MyBase.New()
      ' Root, parent and the dependency flag are set before InitialiseViewModel runs so it sees
      ' them. IsDependancyViewModel defaults to True, meaning lookups come from the parent.
      Me.SetRootViewModel(RootViewModel)
      Me.ParentViewModel = ParentViewModel

      Me.IsDependancyViewModel = IsDependancyViewModel
      Me.ComplexViewModel = False

      InitialiseViewModel()
   End Sub

   Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of EventDelegateExtraViewModel))
      Dim objReply As New ServerObjectReplyContext(Of EventDelegateExtraViewModel)

      'call the proxy to get the item method
      Using objProxy As New EventDelegateExtraProxy(UseMaster, False)
         Dim objReplyModel As ServerLKModelReplyContext(Of LKEventDelegateExtraModel) = Await objProxy.EventDelegateExtraLookupItemAsync(ID)

         'if non success then do nothing and return error
         If objReplyModel.Success = False Then
            ' The reply carries the proxy error with an empty message.
            objReply.SetError(objReplyModel.ErrorContext, "")
            Return objReply
         End If

         'get the model and store into the view model...
         Dim objViewModel As EventDelegateExtraViewModel
         ' The item is built from the lookup model only, with no full item model.
         objViewModel = New EventDelegateExtraViewModel(Me, True, Nothing, New LKEventDelegateExtraViewModel With {.LKEventDelegateExtraModel = objReplyModel.Model}, False)
         Await objViewModel.InitialiseDataloadAsync()

         'where in the support of SelectedListItem return the item in object property
         objReply.ReplyObject = objViewModel

         'load the current item.
         Await SetCurrentListItemAsync(objViewModel)
      End Using

      Return objReply
   End Function

   Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

      ' The list is cleared before the server call, so a failed call with ClearList leaves the
      ' list empty. Only this lookup loader calls RefreshCollectionList; the By variants do
      ' not.
      If ClearList Then VmList.Clear()

      'call the proxy to get the list
      Using objProxy As New EventDelegateExtraProxy(UseMaster, False)
         Dim objReplyModel As ServerLKModelListReplyContext(Of LKEventDelegateExtraModel) = Await objProxy.EventDelegateExtraLookupAsync(Predicate)

         'if non success then do nothing and return error
         If objReplyModel.Success = False Then Return objReplyModel.ToServerReplyContext

         'get the model list and add into the view model...
         For Each objItem In objReplyModel.ModelList

            'create the new item and add
            Await (New EventDelegateExtraViewModel(Me, True, Nothing, New LKEventDelegateExtraViewModel With {.LKEventDelegateExtraModel = objItem}, False)).InitialiseDataloadAsync
         Next
      End Using

      'now refresh the collection, with the conditions.
      RefreshCollectionList()

      'return success.
      Return New ServerReplyContext
   End Function

   'a way of getting related items to support chaining data models togehter.
   Public Async Function GetLookupByEventDelegateAsync(ByVal EventDelegate As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
      If ClearList Then VmList.Clear()

      'call the proxy to get the list
      Using objProxy As New EventDelegateExtraProxy(UseMaster, False)
         Dim objReplyModel As ServerLKModelListReplyContext(Of LKEventDelegateExtraModel) = Await objProxy.EventDelegateExtraLookupByEventDelegateAsync(EventDelegate)

         'if non success then do nothing and return error
         If objReplyModel.Success = False Then Return objReplyModel.ToServerReplyContext

         'get the model list and add into the view model...
         For Each objItem In objReplyModel.ModelList
            If ClearList = False Then
               ' When appending, rows already present with the same key are skipped so repeated
               ' loads do not duplicate items. When ClearList is True the list was just
               ' emptied, so no check is made.
               If VmList.Any(Function(x) x.EventDelegateExtra = objItem.EventDelegateExtra) Then
                  Continue For
               End If
            End If

            'create the new item and add
            Await (New EventDelegateExtraViewModel(Me, True, Nothing, New LKEventDelegateExtraViewModel With {.LKEventDelegateExtraModel = objItem}, False)).InitialiseDataloadAsync
         Next
      End Using

      'return success.
      Return New ServerReplyContext
   End Function

   'a way of getting related items to support chaining data models togehter.
   Public Async Function GetLookupByEventExtraAsync(ByVal EventExtra As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
      If ClearList Then VmList.Clear()

      'call the proxy to get the list
      Using objProxy As New EventDelegateExtraProxy(UseMaster, False)
         Dim objReplyModel As ServerLKModelListReplyContext(Of LKEventDelegateExtraModel) = Await objProxy.EventDelegateExtraLookupByEventExtraAsync(EventExtra)

         'if non success then do nothing and return error
         If objReplyModel.Success = False Then Return objReplyModel.ToServerReplyContext

         'get the model list and add into the view model...
         For Each objItem In objReplyModel.ModelList
            If ClearList = False Then
               If VmList.Any(Function(x) x.EventDelegateExtra = objItem.EventDelegateExtra) Then
                  Continue For
               End If
            End If

            'create the new item and add
            Await (New EventDelegateExtraViewModel(Me, True, Nothing, New LKEventDelegateExtraViewModel With {.LKEventDelegateExtraModel = objItem}, False)).InitialiseDataloadAsync
         Next
      End Using

      'return success.
      Return New ServerReplyContext
   End Function

   'a way of getting related items to support chaining data models togehter.
   Public Async Function GetLookupByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
      If ClearList Then VmList.Clear()

      'call the proxy to get the list
      Using objProxy As New EventDelegateExtraProxy(UseMaster, False)
         Dim objReplyModel As ServerLKModelListReplyContext(Of LKEventDelegateExtraModel) = Await objProxy.EventDelegateExtraLookupByVATCodeAsync(VATCode)

         'if non success then do nothing and return error
         If objReplyModel.Success = False Then Return objReplyModel.ToServerReplyContext

         'get the model list and add into the view model...
         For Each objItem In objReplyModel.ModelList
            If ClearList = False Then
               If VmList.Any(Function(x) x.EventDelegateExtra = objItem.EventDelegateExtra) Then
                  Continue For
               End If
            End If

            'create the new item and add
            Await (New EventDelegateExtraViewModel(Me, True, Nothing, New LKEventDelegateExtraViewModel With {.LKEventDelegateExtraModel = objItem}, False)).InitialiseDataloadAsync
         Next
      End Using

      'return success.
      Return New ServerReplyContext
   End Function


   Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

      'call the proxy to get the item
      Dim objReplyModel As ServerModelReplyContext(Of EventDelegateExtraModel) = Await (New EventDelegateExtraProxy(UseMaster, False)).GetEventDelegateExtraModelAsync(ID)

      'if success then clear list and re-create based on item model.
      If objReplyModel.Success AndAlso objReplyModel.Model IsNot Nothing Then
         ' The list is replaced only when the reply succeeded and carries a model. Otherwise
         ' the existing items are left as they were.
         VmList.Clear()

         'get the model and store into the view model...
         Await (New EventDelegateExtraViewModel(Me, True, objReplyModel.Model, Nothing, False)).InitialiseDataloadAsync()

         ' 07/06/2015 Refreshing the vm list.
         If IsDependancyViewModel = False Then
            'ok this is the parent list so need to update its collections as 
            Me.LookupsLoaded = Await LoadLookupsAsync()
         End If

         RaisePropertyChanged("VmList")
         RaisePropertyChanged("VmFilteredList")
      End If

      'return the reply.
      Return objReplyModel
   End Function

   ''' <summary>
   ''' An Offset of 0 clears the list and later pages append. For example, Offset 0 with Take 50
   ''' replaces the list, and Offset 50 with Take 50 adds the next page.
   ''' </summary>
   Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

      'call the proxy to get the list
      Using objProxy As New EventDelegateExtraProxy(UseMaster, False)
         Dim objReplyModel As ServerModelListReplyContext(Of EventDelegateExtraModel) = Await objProxy.GetEventDelegateExtraModelListAsync(IncludeArchive, Offset, Take)

         'now load that list into the collection.
         Await LoadListAsync(objReplyModel, (Offset = 0))

         'return the value
         Return objReplyModel.ToServerReplyContext
      End Using

   End Function

   ''' <summary>
   ''' ClearList defaults to False here, unlike the lookup loaders, so results are appended to
   ''' the existing list.
   ''' </summary>
   Public Async Function GetItemsByEventDelegateAsync(ByVal EventDelegate As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))

      'call the proxy to get the list
      Dim objReplyModel As ServerModelListReplyContext(Of EventDelegateExtraModel) = Await (New EventDelegateExtraProxy(UseMaster, False)).GetEventDelegateExtraModelListByEventDelegateAsync(EventDelegate)

      'now load the list, will it clear the list? think depends on the use
      'for now load all
      Await LoadListAsync(objReplyModel, ClearList)

      ' Only the parent list loads lookups, because dependant lists read them from the parent.
      ' This also runs when the server reply failed.
      If IsDependancyViewModel = False Then
         'ok this is the parent list so need to update its collections as children are meant to use it from parent
         LookupsLoaded = Await LoadLookupsAsync()
      End If

      Return objReplyModel

   End Function

   Public Async Function GetItemsByEventExtraAsync(ByVal EventExtra As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))

      'call the proxy to get the list
      Dim objReplyModel As ServerModelListReplyContext(Of EventDelegateExtraModel) = Await (New EventDelegateExtraProxy(UseMaster, False)).GetEventDelegateExtraModelListByEventExtraAsync(EventExtra)

      'now load the list, will it clear the list? think depends on the use
      'for now load all
      Await LoadListAsync(objReplyModel, ClearList)

      If IsDependancyViewModel = False Then
         'ok this is the parent list so need to update its collections as children are meant to use it from parent
         LookupsLoaded = Await LoadLookupsAsync()
      End If

      Return objReplyModel

   End Function

   Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))

      'call the proxy to get the list
      Dim objReplyModel As ServerModelListReplyContext(Of EventDelegateExtraModel) = Await (New EventDelegateExtraProxy(UseMaster, False)).GetEventDelegateExtraModelListByVATCodeAsync(VATCode)

      'now load the list, will it clear the list? think depends on the use
      'for now load all
      Await LoadListAsync(objReplyModel, ClearList)

      If IsDependancyViewModel = False Then
         'ok this is the parent list so need to update its collections as children are meant to use it from parent
         LookupsLoaded = Await LoadLookupsAsync()
      End If

      Return objReplyModel

   End Function

   Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of EventDelegateExtraModel), Optional ByVal ClearList As Boolean = True) As Task

      'if success then clear list and re-create based on model.
      If ServerReply.Success Then
         ' On a failed reply nothing changes, and the list is not cleared. No key check is made
         ' when appending, so repeated calls with ClearList False can add the same row again.
         If ClearList Then Call VmList.Clear()

         For Each objItem In ServerReply.ModelList
            'create the new item and add
            Await (New EventDelegateExtraViewModel(Me, True, objItem, Nothing, False)).InitialiseDataloadAsync()
         Next

         RaisePropertyChanged("VmList")
         RaisePropertyChanged("VmFilteredList")
      End If
   End Function

   ''' <summary>
   ''' Loads just a list of items, usually called from parent to pass its list down, if an item model is provided then just set the item of exisitng vm's and reload, else recreate the list.
   ''' </summary>
   ''' <param name="ItemList"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of EventDelegateExtraModel)) As Task

      '<== Standard list loading.

      Dim objViewModel As EventDelegateExtraViewModel
      ' ItemList must not be Nothing. Items already in VmList but absent from ItemList are
      ' kept, and matching is by the EventDelegateExtra key.
      For Each objItem In ItemList
         'try and get existing object.
         objViewModel = (From x In VmList Where x.EventDelegateExtra = objItem.EventDelegateExtra).FirstOrDefault
         If objViewModel Is Nothing Then
            'create the new item and add
            objViewModel = New EventDelegateExtraViewModel(Me, True, objItem, Nothing, False)
         Else
            'set the item to reload links etc.
            objViewModel.ItemModel = objItem
         End If

         Await objViewModel.InitialiseDataloadAsync()

         ' Linked tables are loaded after the data load so they use the model that was just
         ' set.
         Await objViewModel.GetLinkedTablesAsync()

      Next
   End Function


   Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

      '<== Standard list update.

      'dim the server reply object that will be used when performing data operations.
      Dim objServerReply As New ServerReplyContext
      Dim objProxy As New EventDelegateExtraProxy(UseMaster, False)
      Dim lstAddClone As New List(Of EventDelegateExtraModel)
      Dim lstDelete As New List(Of Guid)

      ' The before-process hook runs on every item, changed or not. Any failure returns before
      ' anything is sent to the server.
      For Each objvm In VmList
         objServerReply = Await objvm.BeforeUpdateProcessUserCodeAsync
         If objServerReply.Success = False Then
            Return objServerReply
         End If
      Next

      ' The before-update hook runs only on items that need an update under ObjectStateAction,
      ' which is the same filter used to build lstAdd.
      For Each objvm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
         objServerReply = Await objvm.BeforeUpdateUserCodeAsync
         If objServerReply.Success = False Then
            Return objServerReply
         End If
      Next

      'the items that should be updated are gathered to a collection object and saved together.
      'reason for this is so comms to server is reduced on new item lists.
      Dim objViewModel As EventDelegateExtraViewModel

      'load up a list of models that need to be updated in the database
      Dim lstAdd = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList
      If lstAdd.Count > 0 Then
         ' All added, modified and deleted items go to the server in one call rather than one
         ' call per item.
         objServerReply = Await objProxy.UpdateEventDelegateExtraModelListAsync(lstAdd)

         'check if the update was successfull and if not jump out
         If objServerReply.Success = False Then Return objServerReply

         If objServerReply.Success Then
            '<== Only if sub items.
            For Each objViewModel In (From x In VmList
                                      Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified
                                     )

               'we need to update its lookup in the local list in-case it is used as a link table in another model
               Dim objReply = Await objProxy.EventDelegateExtraLookupItemAsync(objViewModel.EventDelegateExtra)
               ' The local lookup is refreshed so other models linking to this row see the
               ' saved values. A failed or empty lookup reply is ignored and does not stop the
               ' update.
               If objReply.Success AndAlso objViewModel.LKEventDelegateExtraViewModel IsNot Nothing AndAlso objReply.Model IsNot Nothing Then
                  objViewModel.LKEventDelegateExtraViewModel.LKEventDelegateExtraModel = objReply.Model
               End If
            Next
         Else
            Return objServerReply
         End If

         'Update any Items in the List that were modified but do not belong to this 'Sync'
         For Each objVm In (From x In VmList
                            Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Only items whose lookup view model has ModifyProperties set go to the sync calls.
            ' The clone copies just these six fields, so any other field of the model is not
            ' sent to sync.
            If objVm.LKEventDelegateExtraViewModel IsNot Nothing AndAlso objVm.LKEventDelegateExtraViewModel.ModifyProperties Then
               If objVm.ItemModel.IsAddedOrModified() Then
                  Dim objAddClone = New EventDelegateExtraModel
                  objAddClone.EventDelegateExtra = objVm.EventDelegateExtra
                  objAddClone.EventExtra = objVm.EventExtra
                  objAddClone.EventDelegate = objVm.EventDelegate
                  objAddClone.Cost = objVm.Cost
                  objAddClone.VATCode = objVm.VATCode
                  objAddClone.Notes = objVm.Notes
                  lstAddClone.Add(objAddClone)
               ElseIf objVm.ItemModelBase.IsDeleted Then
                  ' A deleted item is sent to sync by its key alone.
                  lstDelete.Add(objVm.EventDelegateExtra)
               End If
            End If
         Next

         ' By this point the main list update is already saved on the server. A failure here
         ' returns before AcceptAllChanges, so every item keeps its pending state locally.
         If lstAddClone.Count > 0 Then
            objServerReply = Await objProxy.UpdateEventDelegateExtraListToSyncAsync(True, lstAddClone)

            'check if the update was successfull and if not jump out
            If objServerReply.Success = False Then Return objServerReply
         End If

         If lstDelete.Count > 0 Then
            objServerReply = Await objProxy.DeleteEventDelegateExtraListToSyncAsync(True, lstDelete)

            'check if the update was successfull and if not jump out
            If objServerReply.Success = False Then Return objServerReply
         End If

         'execute any code after the update of the list has completed
         For Each objViewModel In (From x In VmList
                                   Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted
                                  )
            ' After-update hooks run only for items that were added, modified or deleted by
            ' this update.
            objServerReply = Await objViewModel.AfterUpdateUserCodeAsync
            If objServerReply.Success = False Then Return objServerReply
         Next

         'increment root updatestage process.
         If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
      End If

      ' This runs on every item even when nothing needed saving, because it sits outside the
      ' lstAdd block. The sync calls, the after-update hooks and the progress increment are
      ' skipped when lstAdd is empty.
      For Each objvm In VmList
         objServerReply = Await objvm.AfterUpdateProcessUserCodeAsync
         If objServerReply.Success = False Then
            ' When an after-process hook fails, only that item has Modified cleared. No item
            ' gets AcceptAllChanges, because the loop that accepts changes is never reached.
            objvm.Modified = False
            Return objServerReply
         End If
      Next

      'now accept changes on all updated models.
      For Each objViewModel In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
         ' Changes are accepted only after every after-update and after-process hook has
         ' succeeded. The query is materialised with ToList so that removing archived items
         ' from VmList does not alter the sequence being looped.
         objViewModel.ItemModel.AcceptAllChanges()
         'any items that are archived need to be removed
         If objViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Archived Then VmList.Remove(objViewModel)
      Next

      'return the last result..
      Return objServerReply
   End Function

#Region " Loading Lookups "

   Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
      If Not Me.LookupsLoaded Then
         'check it is not a child and this is the actual list
         If Not Me.IsDependancyViewModel Then
            'load the data...
            'load the lookup list, many to lookups are usually always loaded as a whole list and filtered locally from this lookup list
            'meaning that we can implment local lookup editing and only update the server when we need/want/can
            Dim objLkModel = Await (New VATCodeProxy(UseMaster, False)).VATCodeLookupAsync("")
            Dim lstLkViewModel As New List(Of LKVATCodeViewModel)

            If objLkModel.Success Then
               For Each objItem As LKVATCodeModel In objLkModel.ModelList
                  lstLkViewModel.Add(New LKVATCodeViewModel With {.LKVATCodeModel = objItem})
               Next
               Me.VATCodeLK = lstLkViewModel
            Else
               ' A failed call leaves an empty list rather than Nothing, so bindings and
               ' FilterLookup get an empty sequence.
               Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If

            Me.RaisePropertyChanged("AvailableVATCodeLK")
            ' Raising this change notification lets bindings that show the VAT code display
            ' name refresh once the lookup has arrived.
            Me.RaisePropertyChanged("VATCode_DisplayName")

         End If

         ' The flag is set for dependant lists too, since they read lookups from the parent. It
         ' is also set after a failed server call, so the lookup is not retried on a later
         ' call.
         Me.LookupsLoaded = True
      End If

      ' This always returns True, even when the server call failed.
      Return True
   End Function
#End Region

End Class
