' Wraps a single marketing-list-item record, made of three Guid keys for the item itself, its list
' and a contact, for binding and editing, and adds read-only contact details fetched by ContactID.
' GetItem may first load the marketing-list lookup, then fetches the model through a data proxy
' and clears the modified flag. Save runs a chain of checks, user hooks and the proxy update, then
' mirrors the change into a sync table. Each editable Guid setter writes straight into ItemModel
' and flags the item, and its parent collection when attached, as modified. Contact fields all
' read through one cached lookup view model, which a background load refills whenever the cached
' contact's ID differs from ContactID. Labels, tooltips and visibility consult base-class user
' overrides first and fall back to built-in defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>ViewModel for the (Generated) Model: Marketing List Item
''' Holds a list of contacts for a specific marketing list.
''' 
''' Use this class for Viewing/Editing a single record based on the MarketingListItemModel
''' </summary>
Public Class MarketingListItemViewModel
	Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

	''' <summary>
	''' Backing field for ParentCollection. It is written only through the property setter, so the
	''' base class's ParentListCollection is kept in step with it.
	''' </summary>
	Private m_ParentCollection As MarketingListItemViewModelCollection

#Region "Presentation Properties"

#Region "Presentation-ModelItem Properties"

	''' <summary>
	''' Null for a standalone item and non-null for a row of a collection. Several members branch on
	''' this: GetItem loads lookups only when it is null, MarketingListLK throws when it is set, and
	''' both parent accessors return null without it.
	''' </summary>
	Public Property ParentCollection As MarketingListItemViewModelCollection
		Set(ByVal value As MarketingListItemViewModelCollection)
			' The notification and the base-class sync run only when ChangePropertyValue reports a
			' real change, so assigning the same collection again does nothing further. The
			' property name is raised explicitly on the next line.
			If ChangePropertyValue(Of MarketingListItemViewModelCollection)(m_ParentCollection, value, "") Then
				RaisePropertyChanged("ParentCollection")
				' Keeps the base class's own parent reference pointing at the same collection as
				' this typed one.
				MyBase.ParentListCollection = value
			End If
		End Set
		Get
			Return m_ParentCollection
		End Get
	End Property

	''' <summary>
	''' Typed view over the base class's ItemModelBase, with no field of its own, so both names are
	''' read and written through the same storage. Setting it does not mark the item modified;
	''' GetItem clears Modified separately after loading.
	''' </summary>
	Public Property ItemModel As Tortenix.Models.MarketingListItemModel
		Set(ByVal value As Tortenix.Models.MarketingListItemModel)
			MyBase.ItemModelBase = value
		End Set
		Get
			Return MyBase.ItemModelBase
		End Get
	End Property

#Region "ModelItem Property - MarketingListItem"

	''' <summary>
	''' Key of this record. The setter needs a non-null ItemModel, because reading the old value is
	''' its first step.
	''' </summary>
	<VSEditor("tblMarketingListItem", "MarketingListItem")> Public Property MarketingListItem As Guid
		Set(ByVal value As Guid)
			' The old value is captured before the write so PropertyModified can receive the
			' previous value alongside the new one.
			Dim bOldValue As Guid = ItemModel.MarketingListItem
			If ChangePropertyValue(Of Guid)(ItemModel.MarketingListItem, value, "MarketingListItem") Then RaisePropertyChanged("MarketingListItem")
			' These flagging steps sit outside the If. Assigning an unchanged value therefore
			' still marks the model, the parent collection when attached and this view model as
			' modified, and still calls PropertyModified.
			ItemModel.MarkAsModified()
			' Only attached items touch ParentCollection here, so an unattached item with no
			' parent does not dereference a null collection.
			If Attached Then ParentCollection.Modified = True
			MyBase.Modified = True
			PropertyModified(Of Guid)("MarketingListItem", bOldValue, True)
		End Set
		Get
			' The design-mode check comes first so the designer gets a value without touching
			' ItemModel or the lookup view model.
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.MarketingListItem
			ElseIf LKMarketingListItemViewModel IsNot Nothing Then
				Return LKMarketingListItemViewModel.GetValue(Of Guid)("ID")
			End If
			' Reached when neither source exists. For a Guid property, Nothing yields the type's
			' default value, not a null reference.
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' UserGetLabelDsc fills sResponse by reference and returns True when a user override exists.
	''' Otherwise the text is looked up by key, with the English wording as the default.
	''' </summary>
	Public ReadOnly Property MarketingListItem_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("MarketingListItem", sResponse) Then sResponse = EnsembleViewModel.GetTextString("MarketingListItem", "Marketing List Item")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property MarketingListItem_Visible As Boolean
		Get
			' Visibility is three-way. An explicit False or True from user code wins. Default
			' shows the field in every view mode, because both branches of the Browse test return
			' True. Any other enum value falls through to False.
			Select Case MyBase.UserCodeCheckVisibility("MarketingListItem")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' A user tooltip is used first. An empty result falls back to the fixed prompt, and so does
	''' Nothing, because VB string comparison treats Nothing as equal to an empty string.
	''' </summary>
	Public ReadOnly Property MarketingListItem_ToolTip As String
		Get
			Dim sResponse As String = MyBase.UserDefinedToolTip("MarketingListItem")
			If sResponse = "" Then sResponse = $"Enter MarketingListItem"
			Return sResponse
		End Get
	End Property

#End Region

#Region "ModelItem Property - MarketingList"

	<VSEditor("tblMarketingListItem", "MarketingList")> Public Property MarketingList As Guid
		Set(ByVal value As Guid)
			Dim bOldValue As Guid = ItemModel.MarketingList
			' Same setter sequence as MarketingListItem: the old value is captured, the model is
			' written, and all modified flags and PropertyModified run even when the value is
			' unchanged.
			If ChangePropertyValue(Of Guid)(ItemModel.MarketingList, value, "MarketingList") Then RaisePropertyChanged("MarketingList")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			MyBase.Modified = True
			PropertyModified(Of Guid)("MarketingList", bOldValue, True)
		End Set
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.MarketingList
			ElseIf LKMarketingListItemViewModel IsNot Nothing Then
				' The fallback reads the lookup column named like the property, unlike the record
				' key above, which uses ID.
				Return LKMarketingListItemViewModel.GetValue(Of Guid)("MarketingList")
			End If
			Return Nothing
		End Get
	End Property

	Public ReadOnly Property MarketingList_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("MarketingList", sResponse) Then sResponse = EnsembleViewModel.GetTextString("MarketingList", "Marketing List")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property MarketingList_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("MarketingList")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property MarketingList_ToolTip As String
		Get
			Dim sResponse As String = MyBase.UserDefinedToolTip("MarketingList")
			' Same tooltip rule as above: an empty or Nothing user tooltip gives the fixed prompt.
			If sResponse = "" Then sResponse = $"Enter MarketingList"
			Return sResponse
		End Get
	End Property

#End Region

#Region "ModelItem Property - ContactID"

	''' <summary>
	''' Changing ContactID does not refresh the contact lookup by itself. The next read of
	''' ContactID_ContactLK sees the ID mismatch and queues a reload.
	''' </summary>
	<VSEditor("tblMarketingListItem", "ContactID")> Public Property ContactID As Guid
		Set(ByVal value As Guid)
			Dim bOldValue As Guid = ItemModel.ContactID
			If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then RaisePropertyChanged("ContactID")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			MyBase.Modified = True
			PropertyModified(Of Guid)("ContactID", bOldValue, True)
		End Set
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.ContactID
			ElseIf LKMarketingListItemViewModel IsNot Nothing Then
				' The lookup view model is consulted only when no ItemModel is present. Once a
				' model is loaded, the model's ContactID always wins.
				Return LKMarketingListItemViewModel.GetValue(Of Guid)("ContactID")
			End If
			Return Nothing
		End Get
	End Property

	Public ReadOnly Property ContactID_Label As String
		Get
			Dim sResponse As String = ""
			' This label uses the same key for the override and the text lookup. The contact
			' detail labels further down use a ContactID_-prefixed override key but the bare
			' column name as the text key.
			If Not MyBase.UserGetLabelDsc("ContactID", sResponse) Then sResponse = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ContactID_ToolTip As String
		Get
			Dim sResponse As String = MyBase.UserDefinedToolTip("ContactID")
			If sResponse = "" Then sResponse = $"Enter ContactID"
			Return sResponse
		End Get
	End Property

#End Region

#End Region

#Region "Presentation-ViewItem Properties"

	''' <summary>
	''' A non-positive user width falls back to 800: a user value of 0 gives 800, and a value of
	''' 1024 gives 1024. UserGetFormWidth is called twice, once to test and once to return.
	''' </summary>
	Public ReadOnly Property FormWidth As Integer
		Get
			If MyBase.UserGetFormWidth > 0 Then Return MyBase.UserGetFormWidth()
			Return 800
		End Get
	End Property

	''' <summary>
	''' Same rule as FormWidth with a 300 default: a user value of -1 or 0 gives 300, and 450 gives
	''' 450.
	''' </summary>
	Public ReadOnly Property FormHeight As Integer
		Get
			If MyBase.UserGetFormHeight > 0 Then Return MyBase.UserGetFormHeight()
			Return 300
		End Get
	End Property

#End Region

#Region "Presentation Lookup Properties"

	''' <summary>
	''' The View lookup ItemViewModel for looking up properties from the LKMarketingListItem table
	''' </summary>
	Private Property vmLK As ObservableCollection(Of ILKMarketingListItemViewModel)

	''' <summary>
	''' Exposes the base class's LKViewModel under its concrete type. InitLookupViewModel creates
	''' it, and the key getters fall back to it when ItemModel is null.
	''' </summary>
	Public ReadOnly Property LKMarketingListItemViewModel As LKMarketingListItemViewModel
		Get
			Return LKViewModel
		End Get
	End Property

	''' <summary>
	''' Return the parent RecordCardViewModel
	''' </summary>
	Public ReadOnly Property ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
		Get
			' Both parent accessors return null for a standalone item rather than throwing. With a
			' parent, they delegate to the collection.
			If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentContainerViewModel()
		End Get
	End Property

#End Region

#End Region

#Region "Constructors Etc..."

	''' <summary>
	''' Default constructor - Called to create a detached instance of MarketingListItemViewModel in a collection
	''' </summary>
	Public Sub New(ByVal ParentCollection As MarketingListItemViewModelCollection, ByVal Attach As Boolean)
		' Assigned through the property so the base class's ParentListCollection is set as well.
		' When Attach is True the parent must be non-null, because the instance adds itself to the
		' parent's vmList straight away.
		Me.ParentCollection = ParentCollection
		Me.Attached = Attach
		If Attach Then Me.ParentCollection.vmList.Add(Me)
		' Initialisation runs after attachment, so the item is already in the parent's list when
		' its menu toolbar is defined.
		ViewModelInitialisation()
	End Sub

	Private Sub ViewModelInitialisation()

#Region "Presentation Property Initialisation"

#Region "Presentation-ModelItem Property Initialisation"


#Region "ModelItem Property - MarketingListItem Property"

#End Region

#Region "ModelItem Property - MarketingList Property"

#End Region

#Region "ModelItem Property - ContactID Property"

#End Region

#End Region

#Region "Presentation-ViewItem Property Initialisation"

#End Region

#Region "Presentation-SearchItem Property Initialisation"

#End Region

#Region "Presentation-HelpText Property Initialisation"

#End Region

#End Region

		' The item starts on the first tab and is tagged with its item type. Toolbar definition is
		' skipped in design mode, so designer instances never build menus.
		MyBase.SelectedTabIndex = 0
		MyBase.ItemTypeDsc = "MarketingListItems"
		If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()

	End Sub

	''' <summary>
	''' There are no linked tables for this record. GetItem still calls this after every successful
	''' load, between installing the model and the after-load hook.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()

#Region "Presentation-ViewItem Properties - LoadLinkedTables"

#End Region

	End Sub

#End Region

#Region "Model Opeartions - Add, Delete, GetItem, Save etc..."

	''' <summary>
	''' Supplies a lookup view model holding an empty model, so LKMarketingListItemViewModel is
	''' non-null once this has run, even before any data exists.
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		Dim vmLocal As New LKMarketingListItemViewModel()
		vmLocal.LKMarketingListItemModel = New Tortenix.Models.LKMarketingListItemModel
		LKViewModel = vmLocal

	End Sub

	''' <summary>
	''' Fetches a single MarketingListItem.
	''' Should only be called when the ViewModel is opened in a new window or dialog. Failure to do this will result in unpredicable event wireup
	''' </summary>
	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' The key is stored first because the parameterless overload fetches by Me.ID.
		Me.ID = ID
		' Returns whatever the parameterless overload returns, including the fresh default context
		' when no update is required.
		Return Await GetItem(IncludeDependantsMask)
	End Function

	''' <summary>
	''' Get a single row from the DB
	''' </summary>
	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		' The mask is stored before UpdateRequired is consulted, so it is recorded even when no
		' fetch happens.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no refresh is needed, a new default reply context is returned and neither the hooks
		' nor the proxy run.
		If Not UpdateRequired() Then
			Return New Tortenix.Xperios.Core.ServerReplyContext()
		End If

		' Only standalone items load the marketing-list lookup. Collection rows skip it,
		' consistent with MarketingListLK refusing to be read when a parent is set.
		If ParentCollection Is Nothing Then
			' LoadLookups sets LookupsLoaded itself before its first await and always returns
			' True, so the flag ends up True either way.
			LookupsLoaded = Await LoadLookups()
		End If

		' BeforeGetItem runs only when a fetch actually happens, and always before the proxy call.
		BeforeGetItem()
		Dim proxy As New Tortenix.DataProxy.MarketingListItemProxy()
		Dim Reply As ServerModelReplyContext(Of Tortenix.Models.MarketingListItemModel) = Await proxy.GetMarketingListItemAsync(ID, False)
		' A failed proxy reply is passed through unchanged. Only a successful call leads to the
		' model checks below.
		If Reply.Success Then
			' A successful call with no model is turned into a failure whose error text includes
			' the requested ID. Callers therefore see Success False instead of an empty record.
			If Reply.Model Is Nothing Then
				'Model not found!
				Reply.ResultInformation = ""
				Reply.Success = False
				Reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"MarketingListItem with ID {ID} not found", "", "")
				Return Reply.ToServerReplyContext()
			Else
				'Model returned ok
				ItemModel = Reply.Model
				' The order matters. The model is installed before the linked-table load and the
				' after-load hook so both read the new data. The blanket notification then
				' refreshes every binding. Modified is cleared last, so anything set during
				' loading does not leave the item looking edited.
				LoadLinkedTables()
				AfterGetItem()
				' An empty property name is the INotifyPropertyChanged convention for telling
				' bindings that all properties may have changed.
				RaisePropertyChanged("")
				Modified = False
			End If
		End If

		' Reached both after a failed proxy call and after a successful load. Either way, the
		' typed reply is converted to the plain context that callers receive.
		Return Reply.ToServerReplyContext()

	End Function

	''' <summary>
	''' Each stage runs only if the previous one succeeded. The first failing context is returned
	''' unchanged, and if every stage passes, the after-update hook's context is returned.
	''' </summary>
	Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		'Save the item (and linked tables).
		Dim ServerContext As Tortenix.Xperios.Core.ServerReplyContext = OKToSave()
		' OKToSave gates everything: on failure no user code and no proxy call runs.
		If Not ServerContext.Success Then Return ServerContext

		' User code runs before the proxy and can stop the save; its failing context becomes the
		' result.
		ServerContext = Await BeforeUpdateUserCode()
		If ServerContext.Success Then

			Dim proxy As New Tortenix.DataProxy.MarketingListItemProxy()
			' The whole model is sent. The proxy's reply replaces the context, so a server failure
			' skips the after-update hook.
			ServerContext = Await proxy.UpdateMarketingListItemAsync(ItemModel, False)
			If ServerContext.Success Then
				ServerContext = Await AfterUpdateUserCode()

				If ServerContext.Success Then
					' Modified is cleared only after the after-update hook succeeds. A failing
					' hook therefore leaves the item flagged as modified even though the proxy
					' update went through.
					Modified = False
					' The sync update reuses the same proxy instance. It returns no value, so its
					' outcome does not change the context handed back to the caller.
					Await UpdateLKData(proxy)
				End If

			End If

		End If

		Return ServerContext

	End Function

	''' <summary>
	''' Update the LookupViewModel object with changes to this MarketingListItemViewModel
	''' </summary>
	''' <param name="MarketingListItemProxy">The data proxy to use to update the MarketingListItem to sync table(s)</param>

	Public Async Function UpdateLKData(ByVal MarketingListItemProxy As Tortenix.DataProxy.MarketingListItemProxy) As Task

		' The branch depends on the model's state. Added or modified writes a sync row, deleted
		' removes it by the record key, and any other state does nothing. The added-or-modified
		' test comes first, so a model reporting both states takes the update path.
		If ItemModel.WasAddedOrModified Then
			' The sync row is filled through the view-model properties, which read from ItemModel
			' when one is present.
			Dim MarketingListItemModelSync = New Tortenix.Models.syncMarketingListItemModel

			'Updates are allowed to the MarketingListItem table
			MarketingListItemModelSync.MarketingListItem = MarketingListItem
			MarketingListItemModelSync.MarketingList = MarketingList
			MarketingListItemModelSync.ContactID = ContactID
			Await MarketingListItemProxy.UpdateMarketingListItemToSyncAsync(True, MarketingListItemModelSync, False)

		ElseIf ItemModel.WasDeleted Then
			'Delete the MarketingListItem from the MarketingListItemToSync table
			Await MarketingListItemProxy.DeleteMarketingListItemToSyncAsync(True, MarketingListItem, False)

		End If

	End Function

#End Region

#Region "Lookup Table reference (if applicable)"

	''' <summary>
	''' Idempotent: once LookupsLoaded is True, later calls return True immediately without
	''' contacting the server.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		If LookupsLoaded Then Return True
		' The flag is set before the await. A second call made while the first is still waiting
		' therefore returns True at once instead of fetching again. The flag also stays True if
		' the fetch fails.
		LookupsLoaded = True

#Region "LKMarketingList Lookup"

		'Load the lookupitem viewmodels
		Dim LKMarketingListProxy As New Tortenix.DataProxy.MarketingListProxy()
		' An empty filter string is passed to the lookup call. ConfigureAwait(False) lets the rest
		' of this method resume off the caller's synchronization context, so the assignments and
		' change notifications that follow may run on a thread-pool thread.
		Dim LKMarketingListResponse As Models.ServerLKModelListReplyContext(Of Models.LKMarketingListModel) = Await LKMarketingListProxy.MarketingListLookupAsync("", False).ConfigureAwait(False)
		Dim LKMarketingListViewModelCollection As New List(Of LKMarketingListViewModel)
		Dim vmLKMarketingListViewModel As LKMarketingListViewModel
		' Each returned model is wrapped in its own view model, in the order the server sent them.
		' On failure an empty list is stored rather than Nothing, which AvailableMarketingListLK
		' then reports as an empty, non-null list.
		If LKMarketingListResponse.Success Then
			For Each LKMarketingListModel In LKMarketingListResponse.ModelList
				vmLKMarketingListViewModel = New LKMarketingListViewModel
				vmLKMarketingListViewModel.LKMarketingListModel = LKMarketingListModel
				LKMarketingListViewModelCollection.Add(vmLKMarketingListViewModel)
			Next
			MarketingListLK = LKMarketingListViewModelCollection
		Else
			MarketingListLK = New List(Of LKMarketingListViewModel)
		End If
		' Bindings on the available list and on the display name are told to re-read now that the
		' list has been replaced.
		RaisePropertyChanged("AvailableMarketingListLK")
		'Set the Display property for the collection
		RaisePropertyChanged("MarketingList_DisplayName")
		RaisePropertyChanged("MarketingList_DisplayName")
#End Region

		Return True

	End Function

	''' <summary>
	''' Stays Nothing until LoadLookups stores a list, which is how AvailableMarketingListLK tells
	''' "not loaded" apart from "loaded but empty".
	''' </summary>
	Private m_MarketingListLK As List(Of LKMarketingListViewModel)

	''' <summary>LKViewModel list of MarketingListViewModel Lookup values. 
	''' Sorted in display sequence.
	''' Cannot be used in conjunction with a parent modifiable list and should be set to NOTHING in that case.
	''' </summary>
	Public Property MarketingListLK As List(Of LKMarketingListViewModel)
		Set(ByVal value As List(Of LKMarketingListViewModel))
			' A changed list raises MarketingList, not MarketingListLK, so bindings on the
			' selected list value re-evaluate against the new entries.
			If ChangePropertyValue(Of List(Of LKMarketingListViewModel))(m_MarketingListLK, value, "") Then
				RaisePropertyChanged("MarketingList")
			End If
		End Set
		Get
			' Reading this while a parent is set throws. Code that may run with a parent must test
			' ParentCollection first, as AvailableMarketingListLK does.
			If Not ParentCollection Is Nothing Then Throw New Exception("You cannot refer to MarketingListLK When using this model with a parent collection")
			Return m_MarketingListLK
		End Get
	End Property

	''' <summary>
	''' IEnumerable list of available MarketingListViewModel Lookup values. The available values are dependant on the base record properties.
	''' </summary>
	Public ReadOnly Property AvailableMarketingListLK As List(Of LKMarketingListViewModel)
		Get
			'To enhance the list based on existing property values, modify the extension class for this ViewModel
			Dim AvailList = GetAvailableLK(Of LKMarketingListViewModel)()
			' GetAvailableLK is the extension hook. A non-null result wins and is copied with
			' ToList, so callers never hold the hook's own list.
			If AvailList IsNot Nothing Then
				Return AvailList.ToList()
			Else
				' Nothing means the lookups have not been loaded yet, or the item belongs to a
				' parent collection. An empty list means they loaded, or failed, with no entries.
				If ParentCollection IsNot Nothing OrElse MarketingListLK Is Nothing Then Return Nothing
				' Archived entries are filtered out: with three loaded entries, one of them marked
				' Archive, two are returned. The result is a new list on every read.
				Return MarketingListLK.Where(Function(x) x.Archive = False).ToList()
			End If

		End Get
	End Property

	''' <summary>
	''' Cached contact lookup. On every read its ID is compared with ContactID to decide whether a
	''' reload is needed.
	''' </summary>
	Private m_ContactID_ContactLK As LKContactViewModel

	Public Property ContactID_ContactLK As LKContactViewModel
		Get
			' No load is attempted while ContactID equals Nothing, the Guid default. In that case
			' whatever is cached, possibly Nothing, is returned.
			If ContactID <> Nothing Then
				If m_ContactID_ContactLK Is Nothing OrElse m_ContactID_ContactLK.ID <> ContactID Then
					'NOTE - This next line of code is executed as a background task (ie the code will be executed in sequence with other UI updates as a result of some change and will be executed asynchronously)
					'USE A DIFFERENT synchronisation technique, such as a timer, if you want this line of code to execute as soon as possible, or you expect a change intiated from JS
					Task.Run(Function() EnsureContactID_ContactLKLoaded())
				End If
			End If
			Return m_ContactID_ContactLK
		End Get
		Set(ByVal value As LKContactViewModel)
			' The field is stored before any comparison. Assigning Nothing only clears the cache,
			' and the next read with a set ContactID queues a reload.
			m_ContactID_ContactLK = value
			If m_ContactID_ContactLK IsNot Nothing Then
				If ContactID <> m_ContactID_ContactLK.ID Then
					' Assigning through the ContactID property runs its full setter, which already
					' flags the model, the parent when attached and this item. The flags set next
					' repeat that for the attached or standalone case.
					ContactID = m_ContactID_ContactLK.ID
					If Me.Attached Then
						ParentCollection.Modified = True
					Else
						MyBase.Modified = True
					End If
				End If
			End If

		End Set
	End Property

	''' <summary>
	''' Loads the LKContactViewModel lookup where Contact.ID = ContactID, if not already loaded
	''' </summary>
	Public Async Function EnsureContactID_ContactLKLoaded() As Task
		' Re-checked here because the caller's test and this run are separated by the background
		' hop. ContactID may have changed meanwhile, or another load may already have filled the
		' cache.
		If m_ContactID_ContactLK Is Nothing OrElse m_ContactID_ContactLK.ID <> ContactID Then
			Dim proxy As New Tortenix.DataProxy.ContactProxy()
			Dim Reply As Models.ServerLKModelReplyContext(Of Models.LKContactModel) = Await proxy.ContactLookupItemAsync(ContactID, False)
			' On failure the error is shown and the cache is left as it was, so a later read with
			' the same mismatch tries again.
			If Not Reply.Success Then
				DisplayErrorMessage("Lookup Contact", Reply.ErrorContext, Nothing)
			Else
				' The cache is replaced only with a successful reply's model, wrapped in a fresh
				' lookup view model.
				m_ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Reply.Model}
				' Only the lookup itself and the display name are announced by name.
				' LookupPopulated is the hook for any further reaction once the data is in place.
				RaisePropertyChanged("ContactID_ContactLK")
				RaisePropertyChanged("ContactID_DisplayName")
				LookupPopulated("ContactID_ContactLK")
			End If
		End If
	End Function

	''' <summary>LKViewModel Lookup for DisplayName where Contact.ID = ContactID</summary>

	Public ReadOnly Property ContactID_DisplayName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(DisplayName)"
			' The lookup is read once into a local. Every contact field below reads the same way,
			' so any of them can queue the background load and return Nothing until it completes.
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.DisplayName
		End Get
	End Property
	''' <summary>LKViewModel Lookup for ContactName where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "ContactName", MaxLength:=100)> Public ReadOnly Property ContactID_ContactName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
			Dim vmLocal = ContactID_ContactLK
			' Returns Nothing while the contact is not loaded. The Browse visibility test below
			' treats that the same as an empty string.
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.ContactName
		End Get
	End Property

	Public ReadOnly Property ContactID_ContactName_Label As String
		Get
			Dim sResponse As String = ""
			' The override key carries the ContactID_ prefix while the text key is the bare column
			' name, so user overrides apply to this lookup field alone.
			If Not MyBase.UserGetLabelDsc("ContactID_ContactName", sResponse) Then sResponse = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_ContactName_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_ContactName")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' In Browse a blank name hides the field. VB string equality treats
						' Nothing as equal to an empty string, so an unloaded contact hides it
						' too. Outside Browse the field is shown regardless.
						If ContactID_ContactName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Individual where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Individual")> Public ReadOnly Property ContactID_Individual As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False
			Dim vmLocal = ContactID_ContactLK
			' For a Boolean, Nothing converts to False, so an unloaded contact reads as not an
			' individual.
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Individual
		End Get
	End Property

	Public ReadOnly Property ContactID_Individual_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Individual", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Individual", "Individual")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Individual_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Individual")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					' Boolean fields have no blank state, so Browse never hides this one under the
					' Default rule.
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Title where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property ContactID_Title As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Title Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Title
		End Get
	End Property

	Public ReadOnly Property ContactID_Title_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Title", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Title", "Title")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Title_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Title")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Same blank rule as ContactName: an empty or unloaded title hides the
						' field in Browse only.
						If ContactID_Title = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for FirstName where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property ContactID_FirstName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.FirstName
		End Get
	End Property

	Public ReadOnly Property ContactID_FirstName_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_FirstName", sResponse) Then sResponse = EnsembleViewModel.GetTextString("FirstName", "First Name")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_FirstName_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_FirstName")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_FirstName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for MiddleName where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "MiddleName", MaxLength:=30)> Public ReadOnly Property ContactID_MiddleName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(MiddleName Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.MiddleName
		End Get
	End Property

	Public ReadOnly Property ContactID_MiddleName_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_MiddleName", sResponse) Then sResponse = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_MiddleName")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_MiddleName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for LastName where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property ContactID_LastName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LastName Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.LastName
		End Get
	End Property

	Public ReadOnly Property ContactID_LastName_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_LastName", sResponse) Then sResponse = EnsembleViewModel.GetTextString("LastName", "Last Name")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_LastName_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_LastName")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_LastName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for KnownAs where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "KnownAs", MaxLength:=100)> Public ReadOnly Property ContactID_KnownAs As String
		Get
			If Bootstrapper.isDesignMode Then Return "(KnownAs Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.KnownAs
		End Get
	End Property

	Public ReadOnly Property ContactID_KnownAs_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_KnownAs", sResponse) Then sResponse = EnsembleViewModel.GetTextString("KnownAs", "Known As")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_KnownAs")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_KnownAs = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Email where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property ContactID_Email As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Email Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Email
		End Get
	End Property

	Public ReadOnly Property ContactID_Email_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Email", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Email", "Email")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Email_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Email")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' An email that is empty, or not yet loaded, hides the field in Browse; in
						' every other mode it is shown.
						If ContactID_Email = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for WorkEmail where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "WorkEmail", MaxLength:=100)> Public ReadOnly Property ContactID_WorkEmail As String
		Get
			If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.WorkEmail
		End Get
	End Property

	Public ReadOnly Property ContactID_WorkEmail_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_WorkEmail", sResponse) Then sResponse = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_WorkEmail")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_WorkEmail = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for WebSiteURL where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)> Public ReadOnly Property ContactID_WebSiteURL As String
		Get
			If Bootstrapper.isDesignMode Then Return "(WebSiteURL Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.WebSiteURL
		End Get
	End Property

	Public ReadOnly Property ContactID_WebSiteURL_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_WebSiteURL", sResponse) Then sResponse = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_WebSiteURL")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_WebSiteURL = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for LandLine1 where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "LandLine1", MaxLength:=20)> Public ReadOnly Property ContactID_LandLine1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.LandLine1
		End Get
	End Property

	Public ReadOnly Property ContactID_LandLine1_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_LandLine1", sResponse) Then sResponse = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_LandLine1")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_LandLine1 = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for LandLine2 where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "LandLine2", MaxLength:=20)> Public ReadOnly Property ContactID_LandLine2 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LandLine2 Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.LandLine2
		End Get
	End Property

	Public ReadOnly Property ContactID_LandLine2_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_LandLine2", sResponse) Then sResponse = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_LandLine2")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_LandLine2 = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Mobile1 where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property ContactID_Mobile1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Mobile1
		End Get
	End Property

	Public ReadOnly Property ContactID_Mobile1_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Mobile1", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Mobile1")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_Mobile1 = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Mobile2 where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Mobile2", MaxLength:=20)> Public ReadOnly Property ContactID_Mobile2 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Mobile2 Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Mobile2
		End Get
	End Property

	Public ReadOnly Property ContactID_Mobile2_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Mobile2", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Mobile2")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_Mobile2 = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for AddressLine1 where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)> Public ReadOnly Property ContactID_AddressLine1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.AddressLine1
		End Get
	End Property

	Public ReadOnly Property ContactID_AddressLine1_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_AddressLine1", sResponse) Then sResponse = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_AddressLine1")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_AddressLine1 = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for AddressLine2 where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)> Public ReadOnly Property ContactID_AddressLine2 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.AddressLine2
		End Get
	End Property

	Public ReadOnly Property ContactID_AddressLine2_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_AddressLine2", sResponse) Then sResponse = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_AddressLine2")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_AddressLine2 = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Town where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Town", MaxLength:=50)> Public ReadOnly Property ContactID_Town As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Town Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Town
		End Get
	End Property

	Public ReadOnly Property ContactID_Town_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Town", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Town", "Town")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Town_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Town")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_Town = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for County where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "County", MaxLength:=50)> Public ReadOnly Property ContactID_County As String
		Get
			If Bootstrapper.isDesignMode Then Return "(County Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.County
		End Get
	End Property

	Public ReadOnly Property ContactID_County_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_County", sResponse) Then sResponse = EnsembleViewModel.GetTextString("County", "County")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_County_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_County")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_County = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for PostCode where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "PostCode", MaxLength:=10)> Public ReadOnly Property ContactID_PostCode As String
		Get
			If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.PostCode
		End Get
	End Property

	Public ReadOnly Property ContactID_PostCode_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_PostCode", sResponse) Then sResponse = EnsembleViewModel.GetTextString("PostCode", "Post Code")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_PostCode_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_PostCode")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_PostCode = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for CountryCode where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "CountryCode", MaxLength:=3)> Public ReadOnly Property ContactID_CountryCode As String
		Get
			If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.CountryCode
		End Get
	End Property

	Public ReadOnly Property ContactID_CountryCode_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_CountryCode", sResponse) Then sResponse = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_CountryCode")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_CountryCode = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for CreatedDate where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "CreatedDate")> Public ReadOnly Property ContactID_CreatedDate As DateTime
		Get
			' Non-nullable DateTime: when the contact is unloaded, Nothing becomes DateTime's
			' default value, not a null.
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.CreatedDate
		End Get
	End Property

	Public ReadOnly Property ContactID_CreatedDate_Formatted As String
		Get
			Dim sResponse As String = ""
			' Without a user format, the date is rendered in the UI culture as a two-digit day, an
			' abbreviated month name and a two-digit year. Because the type is not nullable, an
			' unloaded contact still gives a formatted default date rather than an empty string.
			If Not MyBase.UserGetFormattedValue("ContactID_CreatedDate", sResponse) Then sResponse = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
			Return sResponse
		End Get
	End Property


	Public ReadOnly Property ContactID_CreatedDate_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_CreatedDate", sResponse) Then sResponse = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_CreatedDate")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Comparing with Nothing means comparing with DateTime's default, so
						' Browse hides the field both when the contact is unloaded and when the
						' stored date equals that default.
						If ContactID_CreatedDate = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for ActiveToDate where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "ActiveToDate")> Public ReadOnly Property ContactID_ActiveToDate As DateTime?
		Get
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			' The nullable value passes through as is, so a contact with no date and an unloaded
			' contact both read as Nothing.
			Return vmLocal.ActiveToDate
		End Get
	End Property

	Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
		Get
			Dim sResponse As String = ""
			' For a nullable date with no user format, a missing value leaves sResponse empty
			' instead of formatting anything.
			If Not MyBase.UserGetFormattedValue("ContactID_ActiveToDate", sResponse) Then If Not ContactID_ActiveToDate Is Nothing Then sResponse = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
			Return sResponse
		End Get
	End Property


	Public ReadOnly Property ContactID_ActiveToDate_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_ActiveToDate", sResponse) Then sResponse = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_ActiveToDate")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Browse hides the field only when the nullable date has no value.
						If ContactID_ActiveToDate Is Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for ContactCategory where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "ContactCategory")> Public ReadOnly Property ContactID_ContactCategory As Integer
		Get
			If Bootstrapper.isDesignMode Then Return 1
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			' An unloaded contact reads as 0 for this Integer.
			Return vmLocal.ContactCategory
		End Get
	End Property

	Public ReadOnly Property ContactID_ContactCategory_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_ContactCategory", sResponse) Then sResponse = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_ContactCategory")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Comparing with Nothing means comparing with 0, so in Browse a category
						' of 0 hides the field and a category of 3 shows it.
						If ContactID_ContactCategory = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Notes where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Notes", MaxLength:=10000)> Public ReadOnly Property ContactID_Notes As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Notes Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Notes
		End Get
	End Property

	Public ReadOnly Property ContactID_Notes_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Notes", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Notes", "Notes")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Notes_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Notes")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_Notes = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for ZendevioContactID where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property ContactID_ZendevioContactID As Guid?
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.ZendevioContactID
		End Get
	End Property

	Public ReadOnly Property ContactID_ZendevioContactID_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_ZendevioContactID", sResponse) Then sResponse = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_ZendevioContactID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Nullable Guid: Browse hides the field only when there is no value. Any
						' present value is shown.
						If ContactID_ZendevioContactID Is Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for BusinessType where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "BusinessType")> Public ReadOnly Property ContactID_BusinessType As Guid?
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.BusinessType
		End Get
	End Property

	Public ReadOnly Property ContactID_BusinessType_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_BusinessType", sResponse) Then sResponse = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_BusinessType")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Same rule as the previous nullable Guid: an absent business type hides
						' the field in Browse.
						If ContactID_BusinessType Is Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Longitude where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Longitude")> Public ReadOnly Property ContactID_Longitude As Single
		Get
			If Bootstrapper.isDesignMode Then Return 1
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			' An unloaded contact reads as 0 for this Single.
			Return vmLocal.Longitude
		End Get
	End Property

	Public ReadOnly Property ContactID_Longitude_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Longitude", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Longitude", "Longitude")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Longitude_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Longitude")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' In Browse a longitude of exactly 0 is treated as absent and hidden, the
						' same as an unloaded contact; a longitude of 0.5 is shown.
						If ContactID_Longitude = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Latitude where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Latitude")> Public ReadOnly Property ContactID_Latitude As Single
		Get
			If Bootstrapper.isDesignMode Then Return 1
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Latitude
		End Get
	End Property

	Public ReadOnly Property ContactID_Latitude_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Latitude", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Latitude", "Latitude")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Latitude_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Latitude")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Same zero rule as longitude: a latitude of 0 hides the field in Browse.
						If ContactID_Latitude = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for BlockAllCommunication where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			' Nothing converts to False, so an unloaded contact reads as not blocking
			' communication.
			Return vmLocal.BlockAllCommunication
		End Get
	End Property

	Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_BlockAllCommunication", sResponse) Then sResponse = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_BlockAllCommunication")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Tags where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Tags", MaxLength:=4000)> Public ReadOnly Property ContactID_Tags As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Tags Value)"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.Tags
		End Get
	End Property

	Public ReadOnly Property ContactID_Tags_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Tags", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Tags", "Tags")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Tags_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Tags")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' Tags follow the string blank rule: empty or unloaded hides the field in
						' Browse.
						If ContactID_Tags = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for Archive where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "Archive")> Public ReadOnly Property ContactID_Archive As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			' An unloaded contact reads as not archived.
			Return vmLocal.Archive
		End Get
	End Property

	Public ReadOnly Property ContactID_Archive_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_Archive", sResponse) Then sResponse = EnsembleViewModel.GetTextString("Archive", "Archive")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_Archive_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_Archive")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for ArchivedDate where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "ArchivedDate")> Public ReadOnly Property ContactID_ArchivedDate As DateTime?
		Get
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.ArchivedDate
		End Get
	End Property

	Public ReadOnly Property ContactID_ArchivedDate_Formatted As String
		Get
			Dim sResponse As String = ""
			' Same empty-when-absent formatting as the other nullable dates.
			If Not MyBase.UserGetFormattedValue("ContactID_ArchivedDate", sResponse) Then If Not ContactID_ArchivedDate Is Nothing Then sResponse = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ArchivedDate)
			Return sResponse
		End Get
	End Property


	Public ReadOnly Property ContactID_ArchivedDate_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_ArchivedDate", sResponse) Then sResponse = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_ArchivedDate_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_ArchivedDate")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						' A missing archive date hides the field in Browse, so an unarchived
						' contact shows no empty date row there.
						If ContactID_ArchivedDate Is Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>LKViewModel Lookup for AnonymisedDate where Contact.ID = ContactID</summary>

	<VSEditor("tblContact", "AnonymisedDate")> Public ReadOnly Property ContactID_AnonymisedDate As DateTime?
		Get
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
			Dim vmLocal = ContactID_ContactLK
			If vmLocal Is Nothing Then Return Nothing
			Return vmLocal.AnonymisedDate
		End Get
	End Property

	Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
		Get
			Dim sResponse As String = ""
			' No user format and no value leaves the formatted text empty.
			If Not MyBase.UserGetFormattedValue("ContactID_AnonymisedDate", sResponse) Then If Not ContactID_AnonymisedDate Is Nothing Then sResponse = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
			Return sResponse
		End Get
	End Property


	Public ReadOnly Property ContactID_AnonymisedDate_Label As String
		Get
			Dim sResponse As String = ""
			If Not MyBase.UserGetLabelDsc("ContactID_AnonymisedDate", sResponse) Then sResponse = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
			Return sResponse
		End Get
	End Property

	Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ContactID_AnonymisedDate")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
						If ContactID_AnonymisedDate Is Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "Designer Properties - Sample Data"

	''' <summary>
	''' Builds a sample for designers: a new instance attached to a fresh, empty collection, with a
	''' blank model assigned directly, bypassing GetItem and the proxies. Because the constructor
	''' attaches it, the sample is already in that collection's vmList.
	''' </summary>
	Public Shared ReadOnly Property MarketingListItemViewModel_DesignMode As MarketingListItemViewModel
		Get
			Dim vm As New MarketingListItemViewModel(New MarketingListItemViewModelCollection(), True)
			Dim vmModel As New Tortenix.Models.MarketingListItemModel
			' Set through ItemModelBase directly. ItemModel reads the same storage, so the key
			' getters find a model, although design mode returns before they read it.
			vm.ItemModelBase = vmModel
			Return vm
		End Get
	End Property

#End Region

End Class
