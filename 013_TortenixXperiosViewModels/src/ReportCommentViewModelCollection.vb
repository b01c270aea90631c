Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' A list view model of report comments with localised column captions, loading by item, page,
''' category or lookup, and saving through ReportCommentProxy with user hooks around the save.
''' </summary>
Public Class ReportCommentViewModelCollection : Inherits ListBaseViewModelCollection(Of ReportCommentViewModel)

	''' <summary>
	''' Create new instance of <see Cref="ReportCommentViewModelCollection"/> 
	''' </summary>
	''' <param name="RootViewModel"></param>
	''' <param name="ParentViewModel"></param>
	''' <param name="IsDependancyViewModel"></param>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
		MyBase.New()
		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		Me.ComplexViewModel = False
		Me.InitialiseViewModel()
	End Sub

	''' <summary>
	''' Localised string for property Archive
	''' </summary>
	Public ReadOnly Property Archive_ColLabel As String
		Get
			Dim sLabelString As String = ""
			' A user hook may supply the caption. When it returns False, the language lookup for
			' the same key is used.
			If Me.UserGetLabelDsc("Archive", sLabelString) = False Then
				sLabelString = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return sLabelString
		End Get
	End Property

	''' <summary>
	''' Localised string for property CommentText
	''' </summary>
	Public ReadOnly Property CommentText_ColLabel As String
		Get
			Dim sLabelString As String = ""
			If Me.UserGetLabelDsc("CommentText", sLabelString) = False Then
				sLabelString = XperiosLanguage.GetLanguageString("CommentText", "Comment Text")
			End If
			Return sLabelString
		End Get
	End Property

	''' <summary>
	''' Localised string for property Position
	''' </summary>
	Public ReadOnly Property Position_ColLabel As String
		Get
			Dim sLabelString As String = ""
			If Me.UserGetLabelDsc("Position", sLabelString) = False Then
				sLabelString = XperiosLanguage.GetLanguageString("Position", "Position")
			End If
			Return sLabelString
		End Get
	End Property

	''' <summary>
	''' Localised string for property ReportComment
	''' </summary>
	Public ReadOnly Property ReportComment_ColLabel As String
		Get
			Dim sLabelString As String = ""
			If Me.UserGetLabelDsc("ReportComment", sLabelString) = False Then
				sLabelString = XperiosLanguage.GetLanguageString("ReportComment", "Report Comment")
			End If
			Return sLabelString
		End Get
	End Property

	''' <summary>
	''' Localised string for property ReportCommentCategory
	''' </summary>
	Public ReadOnly Property ReportCommentCategory_ColLabel As String
		Get
			Dim sLabelString As String = ""
			If Me.UserGetLabelDsc("ReportCommentCategory", sLabelString) = False Then
				sLabelString = XperiosLanguage.GetLanguageString("ReportCommentCategory", "Report Comment Category")
			End If
			Return sLabelString
		End Get
	End Property

	''' <summary>
	'''	increment setStages if items to be updated 
	''' </summary>
	Public Sub IncrementUpdateStages()
		If Me.RootViewModel IsNot Nothing Then
			' Adds at most one stage per call, however many items are changed; items without a
			' model are not counted.
			If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then Me.RootViewModel.UpdateStages += 1
		End If
	End Sub

	Public Overrides Function GetFilteredList() As IEnumerable(Of ReportCommentViewModel)
		' Shows items by Position. LINQ OrderBy is stable, so items with equal Position keep their
		' VmList order.
		Return Me.VmList.OrderBy(Function(x) x.Position)
	End Function

	Public Overrides Sub ModifiedChanged()
		MyBase.ModifiedChanged()
	End Sub

	''' <summary>
	''' get new view model based on ReportComment
	''' </summary>
	''' <param name="ID">ID to look for</param>
	''' <returns>== null if not found</returns>
	Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ReportCommentViewModel))

		Dim ServerObjectReplyContext As New ServerObjectReplyContext(Of ReportCommentViewModel)
		Using daParentProxy As New ReportCommentProxy(Me.UseMaster, False)
			Dim rvReplyContext = Await daParentProxy.ReportCommentLookupItemAsync(ID)
			If rvReplyContext.Success = False Then
				' On failure ReplyObject stays Nothing.
				ServerObjectReplyContext.SetError(rvReplyContext.ErrorContext, "")
			Else
				Dim VMItem As New ReportCommentViewModel(Me, True, Nothing, New LKReportCommentViewModel With {.LKReportCommentModel = rvReplyContext.Model}, False)
				Dim daReplyContext = Await VMItem.InitialiseDataloadAsync()
				ServerObjectReplyContext.ReplyObject = VMItem
				' The loaded lookup item also becomes the current list item.
				Await Me.SetCurrentListItemAsync(VMItem)
			End If
		End Using
		Return ServerObjectReplyContext
	End Function

	''' <summary>
	''' Loads the lookup collection (LKReportComment model)
	''' </summary>
	''' <param name="Predicate">Optional where clause</param>
	''' <param name="ClearList">need to do so?</param>
	''' <returns></returns>
	Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		' The list is cleared before the server call, so a failed reply leaves it empty.
		If ClearList Then Me.VmList.Clear()
		Using daProxy As New ReportCommentProxy(Me.UseMaster, False)
			Dim ReplyContext = Await daProxy.ReportCommentLookupAsync(Predicate)
			If ReplyContext.Success = False Then
				Return ReplyContext.ToServerReplyContext
			End If

			For Each vMdl In ReplyContext.ModelList
				' The item is built with this collection as its owner; the loop keeps no reference
				' to it and ignores the load reply.
				Dim lstItem = Await (New ReportCommentViewModel(Me, True, Nothing, New LKReportCommentViewModel With {.LKReportCommentModel = vMdl}, False)).InitialiseDataloadAsync
			Next
		End Using

		' The refresh happens only on success, since a failed reply returns above.
		Me.RefreshCollectionList()
		Return New ServerReplyContext

	End Function

	''' <summary>
	''' Lookup ReportCommentCategory based on ReportCommentCategory
	''' </summary>
	''' <param name="ReportCommentCategory"></param>
	''' <param name="ClearList"></param>
	''' <returns></returns>
	Public Async Function GetLookupByReportCommentCategoryAsync(ReportCommentCategory As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then Me.VmList.Clear()
		Using daProxy As New ReportCommentProxy(Me.UseMaster, False)
			Dim ReplyContext = Await daProxy.ReportCommentLookupByReportCommentCategoryAsync(ReportCommentCategory)
			If ReplyContext.Success = False Then
				Return ReplyContext.ToServerReplyContext
			End If

			For Each vMdl In ReplyContext.ModelList
				' When appending, an item whose ReportComment key is already in the list is
				' skipped.
				If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ReportComment = vMdl.ReportComment) Then Continue For
				Dim lstItem = Await (New ReportCommentViewModel(Me, True, Nothing, New LKReportCommentViewModel With {.LKReportCommentModel = vMdl}, False)).InitialiseDataloadAsync
			Next
		End Using

		Return New ServerReplyContext

	End Function

	''' <summary>
	''' fetch specific record of ReportComments
	''' </summary>
	''' <param name="ID"></param>
	''' <returns></returns>
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

		Using daParentProxy As New ReportCommentProxy(Me.UseMaster, False)
			Dim rvReplyContext = Await daParentProxy.GetReportCommentModelAsync(ID)
			' The list is cleared only when a model comes back; a failed or empty reply leaves the
			' current items in place.
			If rvReplyContext.Success = True AndAlso rvReplyContext.Model IsNot Nothing Then
				Me.VmList.Clear()
				Dim daReplyContext = Await (New ReportCommentViewModel(Me, True, rvReplyContext.Model, Nothing, False)).InitialiseDataloadAsync
				' Lookups are loaded only by a collection that is not a dependency of another view
				' model.
				If Me.IsDependancyViewModel = False Then
					Me.LookupsLoaded = Await Me.LoadLookupsAsync
				End If
				Me.RaisePropertyChanged(NameOf(Me.VmList))
				Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
			End If
			Return rvReplyContext
		End Using
	End Function

	''' <summary>
	''' fetch a list of ReportComments
	''' </summary>
	''' <param name="Offset">data page offset - 0 for the start of the list</param>
	''' <param name="Take">the maxmimum number of items to take - 0 for all items</param>
	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

		Using daProxy As New ReportCommentProxy(Me.UseMaster, False)
			'request list from server
			Dim rvReplyContext = Await daProxy.GetReportCommentModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
			If rvReplyContext.Success = True Then
				' Offset 0 replaces the list and any other offset appends. For example, Offset 0
				' and Take 50 loads the first 50 items, then Offset 50 and Take 50 adds the next
				' 50.
				Await Me.LoadListAsync(rvReplyContext, Offset = 0)
			End If
			Return rvReplyContext.ToServerReplyContext
		End Using
	End Function

	''' <summary>
	''' fetch list of ReportComments based on ReportCommentCategory
	''' </summary>
	''' <param name="ReportCommentCategory"></param>
	''' <param name="clearList"></param>
	''' <returns></returns>
	Public Async Function GetItemsByReportCommentCategoryAsync(ReportCommentCategory As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportCommentModel))

		Using daParentProxy As New ReportCommentProxy(Me.UseMaster, False)
			'request list from server
			Dim rvReplyContext = Await daParentProxy.GetReportCommentModelListByReportCommentCategoryAsync(ReportCommentCategory)
			If rvReplyContext.Success = True Then
				' ClearList defaults to False here, so each call appends and items already in the
				' list are not checked for duplicates.
				Await Me.LoadListAsync(rvReplyContext, ClearList)
				If Me.IsDependancyViewModel = False Then
					Me.LookupsLoaded = Await Me.LoadLookupsAsync
				End If
			End If
			Return rvReplyContext
		End Using
	End Function

	''' <summary>
	''' load the collection of <see Cref="ReportCommentViewModel"/> into VMCollection.VmList
	''' </summary>
	''' <param name="ServerReply">ServerReply with ModelList to load</param>
	''' <param name="ClearList">Clear the list before loading flag(true/false)</param>
	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ReportCommentModel), Optional ClearList As Boolean = True) As Task
		' A failed reply leaves the list untouched and raises no change notifications.
		If ServerReply.Success = True Then
			If ClearList Then Me.VmList.Clear()
			For Each vMdl In ServerReply.ModelList
				Dim lstReplyContext = Await (New ReportCommentViewModel(Me, True, vMdl, Nothing, False)).InitialiseDataloadAsync
			Next
			Me.RaisePropertyChanged(NameOf(Me.VmList))
			Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
		End If

	End Function

	''' <summary>
	''' Reload Dependant Child List 
	''' </summary>
	''' <param name="ItemList"></param>
	''' <returns></returns>
	Public Async Function LoadDependantListAsync(ItemList As List(Of ReportCommentModel)) As Task

		For Each Item In ItemList
			' Items are matched on the ReportComment key. An existing view model keeps its
			' identity and only gets the new model.
			Dim vmItem = VmList.Where(Function(x) x.ReportComment = Item.ReportComment).FirstOrDefault
			If vmItem Is Nothing Then
				vmItem = New ReportCommentViewModel(Me, True, Item, Nothing, False)
			Else
				vmItem.ItemModel = Item
			End If
			Dim Reply = Await vmItem.InitialiseDataloadAsync
			Reply = Await vmItem.GetLinkedTablesAsync
		Next

	End Function

	Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Sync) As Task(Of ServerReplyContext)
		'This function updates ONLY the Modified ItemModel - must be called in user code as parent record update does NOT update the list
		Dim ReplyServerReply As New ServerReplyContext
		'now update this VMList
		Using daProxy As New ReportCommentProxy(Me.UseMaster, False)

			Dim lstModifiy As New List(Of ReportCommentModel)
			Dim lstDelete As New List(Of Guid)

			'user code step 1
			For Each pViewModel In Me.VmList
				' Step 1 runs for every item and any failure stops before anything is sent to the
				' server.
				ReplyServerReply = Await pViewModel.BeforeUpdateProcessUserCodeAsync
				If ReplyServerReply.Success = False Then Return ReplyServerReply
			Next

			'user code step 2
			For Each pViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
				ReplyServerReply = Await pViewModel.BeforeUpdateUserCodeAsync
				If ReplyServerReply.Success = False Then Return ReplyServerReply
			Next

			'perform any ADD / MODIFY
			Dim lstUpdateModel = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ReportCommentViewModel) ReportCommentViewModel.ItemModel).ToList
			' With nothing to add, modify or delete, the save, sync, step 3 and progress steps are
			' skipped, but step 4 below still runs for every item.
			If lstUpdateModel.Count > 0 Then
				ReplyServerReply = Await daProxy.UpdateReportCommentModelListAsync(lstUpdateModel)
				If ReplyServerReply.Success = False Then
					Return ReplyServerReply
				End If

				'set ReportComment details if Sync
				If ReplyServerReply.Success = True Then

					' After the save the lookup model of each added or modified item is fetched
					' again. A failed lookup is passed over and does not stop the update.
					For Each vmItem In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
						Dim LKReplyContext = Await daProxy.ReportCommentLookupItemAsync(vmItem.ReportComment)
						If LKReplyContext.Success AndAlso vmItem.LKReportCommentViewModel IsNot Nothing AndAlso LKReplyContext.Model IsNot Nothing Then
							vmItem.LKReportCommentViewModel.LKReportCommentModel = LKReplyContext.Model
						End If
					Next

				Else
					If ReplyServerReply.Success = False Then Return ReplyServerReply
				End If

				'set ReportCommentModel variables for list update if required
				For Each vmItem In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
					' Only items with a lookup view model whose ModifyProperties is set go to the
					' sync lists; others are saved above but not synced.
					If vmItem.LKReportCommentViewModel IsNot Nothing AndAlso vmItem.LKReportCommentViewModel.ModifyProperties Then
						If vmItem.ItemModel.IsAddedOrModified Then
							Dim mdlItem As New ReportCommentModel
							mdlItem.ReportComment = vmItem.ReportComment
							mdlItem.CommentText = vmItem.CommentText
							mdlItem.ReportCommentCategory = vmItem.ReportCommentCategory
							mdlItem.Archive = vmItem.Archive
							mdlItem.Position = vmItem.Position
							lstModifiy.Add(mdlItem)
						ElseIf vmItem.ItemModelBase.IsDeleted Then
							lstDelete.Add(vmItem.ReportComment)
						End If
					End If
				Next

				If lstModifiy.Count > 0 Then
					' The sync calls run after the main save has succeeded. A failure here returns
					' with that save done and no change flags accepted yet.
					ReplyServerReply = Await daProxy.UpdateReportCommentListToSyncAsync(True, lstModifiy)
					If ReplyServerReply.Success = False Then Return ReplyServerReply
				End If

				If lstDelete.Count > 0 Then
					ReplyServerReply = Await daProxy.DeleteReportCommentListToSyncAsync(True, lstDelete)
					If ReplyServerReply.Success = False Then Return ReplyServerReply
				End If

				'user code step 3
				For Each pViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
					ReplyServerReply = Await pViewModel.AfterUpdateUserCodeAsync
					If ReplyServerReply.Success = False Then Return ReplyServerReply
				Next

				' Progress moves by one per collection save, whatever the number of items, and
				' only when something was saved.
				If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1
			End If

			'user code step 4
			For Each pViewModel In Me.VmList
				ReplyServerReply = Await pViewModel.AfterUpdateProcessUserCodeAsync
				If ReplyServerReply.Success = False Then
					' Only the failing item has Modified cleared; the others keep their change
					' flags because the accept step is never reached.
					pViewModel.Modified = False
					Return ReplyServerReply
				End If
			Next

			'accept all changes
			For Each pViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
				pViewModel.ItemModel.AcceptAllChanges()
				If pViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
					Me.VmList.Remove(pViewModel)
				End If
			Next

		End Using
		' This is the last reply received. When nothing needed saving it comes from step 4, or is
		' a new empty reply if VmList is empty.
		Return ReplyServerReply

	End Function

	''' <summary>
	''' load the dependant lookups here
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' There are no dependent lookups here, so this always reports success.
		Return Await Task.FromResult(True)
	End Function

	''' <summary>
	''' respond to change of MyCurrentListViewModel - load dependencies or fill in User Code here
	''' </summary>
	Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ReportCommentViewModel) As Task(Of Boolean)
		' In edit mode the current item is fully loaded before the base handler runs.
		If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then Await Me.CurrentListViewModel.EnsureItemLoadedAsync
		Return Await MyBase.CurrentListViewModelChangedAsync(Value)
	End Function

End Class
