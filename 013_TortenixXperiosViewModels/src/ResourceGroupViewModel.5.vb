' Extends the resource group view model with lookup filtering, toolbar buttons and their
' visibility, edit-mode image description handling, and loading a group with its dependent
' resource types from the server. GetItemAsync with an ID stores the ID and calls the mask
' overload. That overload loads lookups and fetches the model through ResourceGroupProxy.
' LoadLinkedTablesAsync then fills ResourceTypeViewModelCollection when the first bit of the mask
' is set. The same collection follows the group's view mode and decides whether the remove button
' is shown.
#Region "Imports"
Imports System.Guid
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
#End Region
Partial Public Class ResourceGroupViewModel


#Region "Public Destructors"
#End Region

#Region "Public Constructors"
#End Region

#Region "Public Enums"
#End Region

#Region "Public Events"
#End Region

#Region "Public Delegates"
#End Region

#Region "Public Properties"

#End Region

#Region "Public Sub New"

#End Region

#Region "Public Methods"

	Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
		Select Case LKName
			Case "ActivityRate"
				' Items are treated as ILKActivityRateViewModel here, so the list passed under
				' this name must hold that type; only unarchived rates of type "H" remain.
				Return LKList.Where(Function(x As ILKActivityRateViewModel) x.Archive = False AndAlso x.ActivityRateType = "H").ToList
			Case "TortenixForm"
				' Only unarchived hire application forms are offered.
				Return LKList.Where(Function(x As ILKTortenixFormViewModel) x.Archive = False AndAlso x.TortenixFormType = TortenixFormTypeEnum.HireApplication).ToList
			Case Else
				' Any other lookup name uses the base class filtering unchanged.
				Return MyBase.FilterLookup(LKName, LKList)
		End Select
	End Function

	Public Overrides Sub ViewModeChanged()
		' The child collection takes the group's view mode before the base handling runs, so its
		' items switch mode together with the group; this is skipped while the collection does not
		' exist.
		If ResourceTypeViewModelCollection IsNot Nothing Then ResourceTypeViewModelCollection.ViewMode = ViewMode
		MyBase.ViewModeChanged()
	End Sub

	Public Overrides Sub AfterViewModeChanged()
		If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
			' An empty description is not passed to SetImageDescription.
			If ResourceGroupDsc <> "" Then
				SetImageDescription(ResourceGroupDsc)
			End If
		End If
	End Sub

	Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
		' The base call fills ToolBarItems; its return value is ignored, and the resource type
		' buttons are appended after a separator, ahead of the communication tools.
		MyBase.DefineMenuToolBar()

		ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
		' Visibility is not fixed here; the lambda asks ShowToolBarTool each time it is evaluated.
		ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddResourceType", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddResourceType", "Add AddResource Type"), .ButtonPath = "ItemAdd", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddResourceType")})
		ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveResourceType", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveResourceType", "Remove Resource Type"), .ButtonPath = "ItemDelete", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveResourceType")})
		DefineCommunicationTools()
		Return ToolBarItems
	End Function

	Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
		Dim ReturnValue = CType(Nothing, Boolean?)

		' A value from the base class wins; only when it returns Nothing are the two resource type
		' keys decided here, and other keys stay Nothing.
		ReturnValue = MyBase.ShowToolBarTool(ToolBarItemKey)
		If ReturnValue.HasValue = False Then
			Select Case ToolBarItemKey
				Case "AddResourceType"
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						ReturnValue = True
					Else
						ReturnValue = False
					End If
				Case "RemoveResourceType"
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' Remove needs edit mode and a selected resource type; for example, in
						' edit mode with a collection but no current item it returns False.
						If ResourceTypeViewModelCollection Is Nothing Then
							ReturnValue = False
						Else
							If ResourceTypeViewModelCollection.CurrentListViewModel Is Nothing Then
								ReturnValue = False
							Else
								ReturnValue = True
							End If
						End If
					Else
						ReturnValue = False
					End If
			End Select
		End If
		Return ReturnValue
	End Function

	Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
		MyBase.PropertyModified(PropertyName, OldValue, SetModified)

		Select Case PropertyName
			Case "ResourceGroupDsc"
				If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
					' This runs after the base bookkeeping, so it sees the new description value.
					If ResourceGroupDsc <> "" Then SetImageDescription(ResourceGroupDsc)
				End If
		End Select
	End Sub

	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.ID = ID
		Return Await GetItemAsync(IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim ServerReply As ServerModelReplyContext(Of ResourceGroupModel)

		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, an empty reply is returned without contacting the server.
		If Await UpdateRequiredAsync() Then
			LookupsLoaded = Await LoadLookupsAsync()
			BeforeGetItem()
			ServerReply = Await New ResourceGroupProxy(UseMaster, False).GetResourceGroupModelAsync(ID, Me.IncludeDependantsMask)

			If ServerReply.Success Then
				' A successful reply without a model becomes a failure with a not-found error, so
				' a missing group is never treated as loaded.
				If ServerReply.Model Is Nothing Then
					ServerReply.ResultInformation = ""
					ServerReply.Success = False
					ServerReply.ErrorContext = New ErrorContext($"ResourceGroup with ID {ID} not found", "", "")
					Return ServerReply.ToServerReplyContext
				End If
				ItemModel = ServerReply.Model
				Await LoadLinkedTablesAsync()
				Await AfterGetItemAsync()
				' Modified is cleared last so values set while loading linked tables and running
				' AfterGetItemAsync do not mark the record as changed.
				Modified = False
			End If

			Return ServerReply.ToServerReplyContext
		End If
		Return New ServerReplyContext
	End Function

	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
		' The lookup item is fetched only once; later calls return an empty reply.
		If LKViewModel Is Nothing Then
			Dim ServerReply As ServerLKModelReplyContext(Of LKResourceGroupModel)

			Using DataProxy = New ResourceGroupProxy(UseMaster, False)
				ServerReply = Await DataProxy.ResourceGroupLookupItemAsync(ID)

				If ServerReply.Success Then
					LKViewModel = New LKResourceGroupViewModel With {.LKResourceGroupModel = ServerReply.Model}
					Await LoadLookupsAsync()
				End If
				Return ServerReply
			End Using
		Else
			Return New ServerReplyContext
		End If
	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Only the first bit of the mask requests resource types; for example, mask 3 loads them
		' and mask 2 does not.
		If (IncludeDependantsMask And 1) <> 0 Then
			Await ResourceTypeViewModelCollection.LoadDependantListAsync(ItemModel.ResourceTypeModels)
			ResourceTypeViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ActiveOrOnlyListItem)
		End If
		Return Await Task.FromResult(New ServerReplyContext)
	End Function

#End Region

#Region "Private Methods"

#End Region

#Region "Operators"
#End Region

End Class
