' Keeps the card transaction view models that belong to one parent view model, fills that list
' from a CardTransactionProxy and saves it back, and supplies the localised column header texts.
' Records arrive either as full CardTransactionModel items or as LKCardTransactionModel lookup
' rows, and each one is wrapped in a CardTransactionViewModel built with this collection as its
' owner and then initialised. VmList is never appended to in this file. Saving runs through
' UpdateListAsync, which calls the item hooks, the bulk save, the lookup refresh, the sync calls
' and AcceptAllChanges in a fixed order. Any failing step stops the sequence at that point.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class CardTransactionViewModelCollection
	Inherits ListBaseViewModelCollection(Of CardTransactionViewModel)

	''' <summary>
	''' When in the constructor the ParentViewModelCollection is known, the RootViewModel and ParentViewModel are set.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
		' Root, parent and the flags are all assigned before InitialiseViewModel runs, so that
		' call already sees them.
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		Me.ComplexViewModel = False

		Me.InitialiseViewModel()
	End Sub

	''' <summary>
	''' AuthorisationCode_ColLabel
	''' </summary>
	Public ReadOnly Property AuthorisationCode_ColLabel As String
		Get
			' RetVal starts as an empty string. If UserGetLabelDsc reports no label for the key,
			' the text comes from XperiosLanguage, with the English default as the fallback.
			' Otherwise RetVal is returned as that lookup left it. Every *_ColLabel property down
			' to TransValue_ColLabel follows this pattern.
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("AuthorisationCode", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' CardTransaction_ColLabel
	''' </summary>
	Public ReadOnly Property CardTransaction_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("CardTransaction", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' CardTransRef_ColLabel
	''' </summary>
	Public ReadOnly Property CardTransRef_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("CardTransRef", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' CardType_ColLabel
	''' </summary>
	Public ReadOnly Property CardType_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("CardType", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("CardType", "Card Type")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' CustomerRef_ColLabel
	''' </summary>
	Public ReadOnly Property CustomerRef_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("CustomerRef", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' Expires_ColLabel
	''' </summary>
	Public ReadOnly Property Expires_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("Expires", RetVal) Then
				' The key and the English default are the same word here, so the fallback reads
				' "Expires" whether or not a language string exists.
				RetVal = XperiosLanguage.GetLanguageString("Expires", "Expires")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' InvoiceTransID_ColLabel
	''' </summary>
	Public ReadOnly Property InvoiceTransID_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("InvoiceTransID", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' Last4Digits_ColLabel
	''' </summary>
	Public ReadOnly Property Last4Digits_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("Last4Digits", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' ParentCardTransaction_ColLabel
	''' </summary>
	Public ReadOnly Property ParentCardTransaction_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("ParentCardTransaction", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' PaymentScheduleLine_ColLabel
	''' </summary>
	Public ReadOnly Property PaymentScheduleLine_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("PaymentScheduleLine", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' RefundedValue_ColLabel
	''' </summary>
	Public ReadOnly Property RefundedValue_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("RefundedValue", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("RefundedValue", "Refunded Value")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' SecurityKey_ColLabel
	''' </summary>
	Public ReadOnly Property SecurityKey_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("SecurityKey", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' Status_ColLabel
	''' </summary>
	Public ReadOnly Property Status_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("Status", RetVal) Then
				' CardStatus_ColLabel uses this same "Status" key but skips the per-user override,
				' so the two headers can show different text.
				RetVal = XperiosLanguage.GetLanguageString("Status", "Status")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' StatusDetail_ColLabel
	''' </summary>
	Public ReadOnly Property StatusDetail_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("StatusDetail", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("StatusDetail", "Status Detail")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' TransDate_ColLabel
	''' </summary>
	Public ReadOnly Property TransDate_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("TransDate", RetVal) Then
				' TransactionDate_ColLabel further down uses the same key and default but skips
				' UserGetLabelDsc.
				RetVal = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' TransValue_ColLabel
	''' </summary>
	Public ReadOnly Property TransValue_ColLabel As String
		Get
			Dim RetVal As String = ""
			If Not Me.UserGetLabelDsc("TransValue", RetVal) Then
				RetVal = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' Called from ItemViewModels to force an update stage update when the child data has changed.
	''' </summary>
	Public Sub IncrementUpdateStages()
		' Counts the items whose ItemModelBase is set and is added, modified or deleted, and bumps
		' UpdateStages by one only if that count is not zero. Three modified items still add just
		' 1. Nothing happens when there is no RootViewModel.
		If Me.RootViewModel IsNot Nothing AndAlso (From iv In Me.VmList Where iv.ItemModelBase IsNot Nothing AndAlso iv.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
			Me.RootViewModel.UpdateStages += 1
		End If
	End Sub

	Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
		Get
			' RootViewModel must implement IActivityServiceViewModel. Otherwise CType throws
			' InvalidCastException, and a Nothing root leaves a Nothing reference to dereference.
			Return CType(Me.RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
		End Get
	End Property

	''' <summary>
	''' Sort the list by transaction date.
	''' </summary>
	Public Overrides Function GetFilteredList() As IEnumerable(Of CardTransactionViewModel)
		' Applies no filter, only an ascending sort on TransDate. OrderBy is stable, so items with
		' equal dates keep their VmList order, and the sequence is evaluated lazily each time it
		' is enumerated.
		Return Me.VmList.OrderBy(Function(x) x.TransDate)
	End Function

	''' <summary>
	''' The Label for the Card trans date column.
	''' </summary>
	Public ReadOnly Property TransactionDate_ColLabel As String
		Get
			' Unlike TransDate_ColLabel, this reads the language string directly and ignores any
			' user label.
			Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
		End Get
	End Property

	''' <summary>
	''' The Label for the carding type column.
	''' </summary>
	Public ReadOnly Property Type_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("Type_Label", "Type")
		End Get
	End Property

	''' <summary>
	''' The Label for the Transaction No column.
	''' </summary>
	Public ReadOnly Property TransactionNo_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")
		End Get
	End Property

	''' <summary>
	''' The Label for the Amount column.
	''' </summary>
	Public ReadOnly Property Amount_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("Amount", "Amount")
		End Get
	End Property

	''' <summary>
	''' The Label for the Result column.
	''' </summary>
	Public ReadOnly Property Result_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("Result", "Result")
		End Get
	End Property

	''' <summary>
	''' The Label for the Card Status column.
	''' </summary>
	Public ReadOnly Property CardStatus_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("Status", "Status")
		End Get
	End Property

	''' <summary>
	''' CardTransactionLookupItemAsync
	''' Have to use LookupItem because Get Item doesn't work on Lookup tables.
	''' </summary>
	Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of CardTransactionViewModel))
		' On a failed lookup the reply carries the proxy's error and no ReplyObject. On success it
		' holds the new view model, which has also been made the current list item.
		Dim RetVal As New ServerObjectReplyContext(Of CardTransactionViewModel)

		Using sp As New CardTransactionProxy(Me.UseMaster, False)

			' The proxy call is awaited inside the Using block, so the proxy stays alive until the
			' reply has arrived.
			Dim dbReq As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await sp.CardTransactionLookupItemAsync(ID)

			If Not dbReq.Success Then
				RetVal.SetError(dbReq.ErrorContext, "")
				Return RetVal
			End If

			'NOTE: Here we have a ServerModelListReplyContext that contains the lookup view, which we will
			'convert to the main view it is linked to.

			Dim vm As New CardTransactionViewModel(Me, True, Nothing, New LKCardTransactionViewModel With {.LKCardTransactionModel = dbReq.Model}, False)
			Await vm.InitialiseDataloadAsync()
			RetVal.ReplyObject = vm
			Await SetCurrentListItemAsync(vm)

		End Using
		Return RetVal
	End Function

	''' <summary>
	''' Do a lookup and create the list from the results.
	''' </summary>
	Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		' The clear happens before the server call, so a failed lookup leaves the list empty and
		' returns the proxy's reply.
		If ClearList Then
			Me.VmList.Clear()
		End If

		Using sp As New CardTransactionProxy(Me.UseMaster, False)
			' Predicate is passed straight to the proxy. With the default empty string, which rows
			' come back depends on the proxy.
			Dim dbReq As ServerLKModelListReplyContext(Of LKCardTransactionModel) = Await sp.CardTransactionLookupAsync(Predicate)
			If Not dbReq.Success Then
				Return dbReq.ToServerReplyContext
			End If
			For Each dbitem In dbReq.ModelList
				' Unlike the ByX lookup methods below, this loop does not check for existing
				' CardTransaction keys, so calling it with ClearList False can add the same record
				' twice.
				Await (New CardTransactionViewModel(Me, True, Nothing, New LKCardTransactionViewModel With {.LKCardTransactionModel = dbitem}, False)).InitialiseDataloadAsync
			Next
		End Using

		' NoChange leaves the current record selection as it was after the list is rebuilt.
		Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoChange)

		Return New ServerReplyContext
	End Function

	''' <summary>
	''' GetLookupByParentCardTransactionAsync
	''' </summary>
	Public Async Function GetLookupByParentCardTransactionAsync(ParentCardTransaction As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then
			Me.VmList.Clear()
		End If

		Using sp As New CardTransactionProxy(Me.UseMaster, False)
			Dim dbRequest As ServerLKModelListReplyContext(Of LKCardTransactionModel) = Await sp.CardTransactionLookupByParentCardTransactionAsync(ParentCardTransaction)
			If Not dbRequest.Success Then
				Return dbRequest.ToServerReplyContext
			End If
			For Each dbitem In dbRequest.ModelList
				' When ClearList is True the list was just emptied, so the duplicate check is
				' skipped. When it is False, a row whose CardTransaction already appears in VmList
				' is skipped. For example, keys A and B in VmList plus a reply of B and C add only
				' C.
				If ClearList OrElse Not VmList.Any(Function(x) x.CardTransaction = dbitem.CardTransaction) Then
					Dim v As New CardTransactionViewModel(Me, True, Nothing, New LKCardTransactionViewModel With {.LKCardTransactionModel = dbitem}, False)
					Await v.InitialiseDataloadAsync
				End If
			Next
		End Using

		Return New ServerReplyContext
	End Function

	''' <summary>
	''' GetLookupByInvoiceTransIDAsync
	''' </summary>
	Public Async Function GetLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		' Same flow as the parent lookup, but keyed on InvoiceTransID. None of these ByX methods
		' calls RefreshCollectionList.
		If ClearList Then
			Me.VmList.Clear()
		End If

		Using sp As New CardTransactionProxy(Me.UseMaster, False)
			Dim dbRequest As ServerLKModelListReplyContext(Of LKCardTransactionModel) = Await sp.CardTransactionLookupByInvoiceTransIDAsync(InvoiceTransID)
			If Not dbRequest.Success Then
				Return dbRequest.ToServerReplyContext
			End If
			For Each dbitem In dbRequest.ModelList
				If ClearList OrElse Not VmList.Any(Function(x) x.CardTransaction = dbitem.CardTransaction) Then
					Dim v As New CardTransactionViewModel(Me, True, Nothing, New LKCardTransactionViewModel With {.LKCardTransactionModel = dbitem}, False)
					Await v.InitialiseDataloadAsync
				End If
			Next
		End Using

		Return New ServerReplyContext
	End Function

	''' <summary>
	''' GetLookupByPaymentScheduleLineAsync
	''' </summary>
	Public Async Function GetLookupByPaymentScheduleLineAsync(PaymentScheduleLine As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		' Same flow again, keyed on PaymentScheduleLine.
		If ClearList Then
			Me.VmList.Clear()
		End If

		Using sp As New CardTransactionProxy(Me.UseMaster, False)
			Dim dbRequest As ServerLKModelListReplyContext(Of LKCardTransactionModel) = Await sp.CardTransactionLookupByPaymentScheduleLineAsync(PaymentScheduleLine)
			If Not dbRequest.Success Then
				Return dbRequest.ToServerReplyContext
			End If
			For Each dbitem In dbRequest.ModelList
				If ClearList OrElse Not VmList.Any(Function(x) x.CardTransaction = dbitem.CardTransaction) Then
					Dim v As New CardTransactionViewModel(Me, True, Nothing, New LKCardTransactionViewModel With {.LKCardTransactionModel = dbitem}, False)
					Await v.InitialiseDataloadAsync
				End If
			Next
		End Using

		Return New ServerReplyContext
	End Function

#Region "Getting Data"

	''' <summary>
	''' Sometimes we only need to update the collections Model List in which case we would normally just use LoadListAsync.
	''' GetItemAsync
	''' </summary>
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

		Dim dbReq As ServerModelReplyContext(Of CardTransactionModel)
		dbReq = Await (New CardTransactionProxy(Me.UseMaster, False)).GetCardTransactionModelAsync(ID)
		' The list is replaced only when the read succeeds and returns a model. A failure or a
		' missing record leaves VmList untouched and returns the reply so the caller can inspect
		' it.
		If dbReq.Success AndAlso dbReq.Model IsNot Nothing Then

			Me.VmList.Clear()
			Await (New CardTransactionViewModel(Me, True, dbReq.Model, Nothing, False)).InitialiseDataloadAsync
			' Lookups are loaded only for a collection that is not a dependency of another view
			' model. The same rule applies in the GetItemsBy methods.
			If Not Me.IsDependancyViewModel Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync
			End If

			' Both list properties are raised so bindings to the raw list and to the sorted list
			' refresh together.
			RaisePropertyChanged(NameOf(VmList))
			RaisePropertyChanged(NameOf(VmFilteredList))
		End If

		Return dbReq
	End Function

	''' <summary>
	''' GetListAsync
	''' </summary>
	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

		Using sp As New CardTransactionProxy(Me.UseMaster, False)
			' Offset = 0 clears the list, and any later page appends. Offset 0 with Take 50
			' replaces the list, and Offset 50 then adds the next page. IncludeArchive is read
			' from the shared XperiosViewModel setting.
			Dim dbReq As ServerModelListReplyContext(Of CardTransactionModel) = Await sp.GetCardTransactionModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
			Await Me.LoadListAsync(dbReq, Offset = 0)
			Return dbReq.ToServerReplyContext
		End Using

	End Function

	''' <summary>
	''' GetItemsByParentCardTransactionAsync
	''' </summary>
	Public Async Function GetItemsByParentCardTransactionAsync(ParentCardTransaction As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))

		' ClearList defaults to False here, unlike the lookup methods. Results are appended
		' without any duplicate check, so reloading the same parent without clearing doubles the
		' items.
		Dim dbReq As ServerModelListReplyContext(Of CardTransactionModel) = Await (New CardTransactionProxy(Me.UseMaster, False)).GetCardTransactionModelListByParentCardTransactionAsync(ParentCardTransaction)
		Await Me.LoadListAsync(dbReq, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync
		End If

		Return dbReq

	End Function

	''' <summary>
	''' GetItemsByInvoiceTransIDAsync
	''' </summary>
	Public Async Function GetItemsByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))

		Dim dbReq As ServerModelListReplyContext(Of CardTransactionModel) = Await (New CardTransactionProxy(Me.UseMaster, False)).GetCardTransactionModelListByInvoiceTransIDAsync(InvoiceTransID)
		Await Me.LoadListAsync(dbReq, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync
		End If

		Return dbReq

	End Function

	''' <summary>
	''' GetItemsByPaymentScheduleLineAsync
	''' </summary>
	Public Async Function GetItemsByPaymentScheduleLineAsync(PaymentScheduleLine As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))

		Dim dbReq As ServerModelListReplyContext(Of CardTransactionModel) = Await (New CardTransactionProxy(Me.UseMaster, False)).GetCardTransactionModelListByPaymentScheduleLineAsync(PaymentScheduleLine)
		Await Me.LoadListAsync(dbReq, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync
		End If

		Return dbReq

	End Function

	''' <summary>
	''' LoadListAsync
	''' </summary>
	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of CardTransactionModel), Optional ClearList As Boolean = True) As Task

		' On failure nothing is cleared or raised, and the caller gets the same reply object back
		' to inspect.
		If ServerReply.Success Then
			If ClearList Then
				Me.VmList.Clear()
			End If
			For Each Model In ServerReply.ModelList
				Await (New CardTransactionViewModel(Me, True, Model, Nothing, False)).InitialiseDataloadAsync
			Next
			Me.RaisePropertyChanged(NameOf(Me.VmList))
			Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
		End If
	End Function

#End Region


#Region "Updating and deleting List items of data"

	''' <summary>
	''' LoadDependantListAsync
	''' </summary>
	Public Async Function LoadDependantListAsync(ItemList As List(Of CardTransactionModel)) As Task

		For Each Model In ItemList

			' Items are matched on the CardTransaction key. An existing view model keeps its
			' identity and gets the new model, while an unknown key gets a new view model. Items
			' in VmList that are missing from ItemList are left in place.
			Dim vm As CardTransactionViewModel = Me.VmList.Where(Function(x) x.CardTransaction = Model.CardTransaction).FirstOrDefault
			If vm Is Nothing Then
				vm = New CardTransactionViewModel(Me, True, Model, Nothing, False)
			Else
				'We have to re-assign the model.
				vm.ItemModel = Model
			End If
			' Both paths reinitialise the item and reload its linked tables, so a reassigned model
			' is fully refreshed.
			Await vm.InitialiseDataloadAsync
			Await vm.GetLinkedTablesAsync
		Next
	End Function

	''' <summary>
	''' UpdateListAsync
	''' </summary>
	Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UpdateLocalRemote) As Task(Of ServerReplyContext)
		Dim SRC As New ServerReplyContext
		Dim sp As New CardTransactionProxy(Me.UseMaster, False)
		Dim NewList As New List(Of CardTransactionModel)
		Dim DeletedList As New List(Of Guid)

		'Call the pre-update code. Changes to the item record should only be done here.
		For Each vm In Me.VmList
			' This pre-update hook runs for every item, changed or not, before anything is
			' filtered. The first failure returns with nothing saved.
			SRC = Await vm.BeforeUpdateProcessUserCodeAsync
			If Not SRC.Success Then
				Return SRC
			End If
		Next

		' Only items whose state needs saving for the given ObjectStateAction get
		' BeforeUpdateUserCodeAsync. This hook runs after all the process hooks, so edits made
		' there are included in this filter.
		For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
			SRC = Await vm.BeforeUpdateUserCodeAsync
			If Not SRC.Success Then
				Return SRC
			End If
		Next

		'Update Database
		'Add new records and sync
		Dim ItemList As List(Of CardTransactionModel) = (From vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)) Select vm.ItemModel).ToList
		If ItemList.Count > 0 Then
			SRC = Await sp.UpdateCardTransactionModelListAsync(ItemList)
			If Not SRC.Success Then
				Return SRC
			End If

			If SRC.Success Then
				' After the save, each added or modified item re-reads its lookup row so its
				' LKCardTransactionViewModel matches the stored record. A failed or empty lookup
				' leaves the old lookup model in place without stopping the loop.
				For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
					Dim sr = Await sp.CardTransactionLookupItemAsync(vm.CardTransaction)
					If sr.Success AndAlso vm.LKCardTransactionViewModel IsNot Nothing AndAlso sr.Model IsNot Nothing Then
						vm.LKCardTransactionViewModel.LKCardTransactionModel = sr.Model
					End If
				Next
			Else
				Return SRC
			End If

			For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
				' Only items with a lookup view model whose ModifyProperties is True take part in
				' the sync lists.
				If vm.LKCardTransactionViewModel IsNot Nothing AndAlso vm.LKCardTransactionViewModel.ModifyProperties Then
					If vm.ItemModel.IsAddedOrModified Then
						' A fresh model is built from the view model's 16 properties rather than
						' sending ItemModel. A field added to CardTransactionModel must be copied
						' here as well or the sync will not carry it.
						Dim upd As New CardTransactionModel
						upd.CardTransaction = vm.CardTransaction
						upd.TransDate = vm.TransDate
						upd.TransValue = vm.TransValue
						upd.InvoiceTransID = vm.InvoiceTransID
						upd.PaymentScheduleLine = vm.PaymentScheduleLine
						upd.CardTransRef = vm.CardTransRef
						upd.AuthorisationCode = vm.AuthorisationCode
						upd.SecurityKey = vm.SecurityKey
						upd.CustomerRef = vm.CustomerRef
						upd.Last4Digits = vm.Last4Digits
						upd.CardType = vm.CardType
						upd.Expires = vm.Expires
						upd.Status = vm.Status
						upd.StatusDetail = vm.StatusDetail
						upd.ParentCardTransaction = vm.ParentCardTransaction
						upd.RefundedValue = vm.RefundedValue
						NewList.Add(upd)
					ElseIf vm.ItemModelBase.IsDeleted Then
						' Deleted items are synced by key only.
						DeletedList.Add(vm.CardTransaction)
					End If
				End If
			Next
			If NewList.Count > 0 Then
				' Each sync call is made only when its list has entries. A failure returns before
				' the after-update hooks and AcceptAllChanges, so the item states stay pending.
				SRC = Await sp.UpdateCardTransactionListToSyncAsync(True, NewList)
				If Not SRC.Success Then
					Return SRC
				End If
			End If

			If DeletedList.Count > 0 Then
				SRC = Await sp.DeleteCardTransactionListToSyncAsync(True, DeletedList)
				If Not SRC.Success Then
					Return SRC
				End If
			End If

			'Call post update code
			For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
				' Runs for items that were added, modified or deleted by this save. The first
				' failing hook stops the rest.
				SRC = Await vm.AfterUpdateUserCodeAsync
				If Not SRC.Success Then
					Return SRC
				End If
			Next

			If Me.RootViewModel IsNot Nothing Then
				' UpdateProgress rises by one per collection save that sent data, not once per
				' item.
				Me.RootViewModel.UpdateProgress += 1
			End If
		End If

		'Call the post-update code. Changes to the item record should only be done here.
		'This has to be done last in case post update code uses ObjectState.
		For Each vm In Me.VmList
			' This hook runs for every item, and it runs before AcceptAllChanges so it can still
			' read each item's ObjectState. On failure only that item's Modified flag is cleared,
			' earlier items have already run, and no changes are accepted.
			SRC = Await vm.AfterUpdateProcessUserCodeAsync
			If Not SRC.Success Then
				vm.Modified = False
				Return SRC
			End If
		Next

		'Perform AcceptChanges once everything is done
		For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
			' ToList takes a snapshot first, so removing deleted items from VmList inside the loop
			' does not alter the sequence being enumerated. Items whose state still reads Deleted
			' after accepting are dropped from the collection.
			vm.ItemModel.AcceptAllChanges
			If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
				Me.VmList.Remove(vm)
			End If
		Next

		' Returns the last reply set. If nothing needed saving, this is the last process hook's
		' result, or a new ServerReplyContext when VmList is empty.
		Return SRC
	End Function

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' There are no lookups to load, so this always reports True, and callers setting
		' LookupsLoaded get True.
		Return Await Task.FromResult(True)
	End Function

	''' <summary>
	''' Sometimes the lookups return more than one related record and we need to switch between them.
	''' This function will allow the caller to change the observed  record.
	''' </summary>
	Public Async Function GetLookupItemsByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerReplyContext)

		' Builds a predicate such as InvoiceTransID='<guid>' from the Guid's text. Unlike the
		' other calls, the proxy is created without the UseMaster argument. The list is not
		' cleared, and rows are skipped when their ID matches an existing CardTransaction.
		Dim dbReq As ServerLKModelListReplyContext(Of LKCardTransactionModel) = Await (New CardTransactionProxy()).CardTransactionLookupAsync("InvoiceTransID='" & InvoiceTransID.ToString & "'")
		If dbReq.Success Then
			For Each dbitem In dbReq.ModelList
				If Not Me.VmList.Any(Function(x) x.CardTransaction = dbitem.ID) Then
					Dim vm As New CardTransactionViewModel(Me, True, Nothing, New LKCardTransactionViewModel With {.LKCardTransactionModel = dbitem}, False)
					Await vm.InitialiseDataloadAsync()
				End If
			Next
			' After merging the rows, the first record is made current so the caller can then move
			' between the related records.
			Await Me.SetCurrentListItemAsync(DataEnums.SetCurrentRecordEnum.First, True)
		End If
		Return dbReq.ToServerReplyContext

	End Function

#End Region

End Class
