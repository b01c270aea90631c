Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Public Class ProspectusItemLanguageViewModelCollection
	Inherits ListBaseViewModelCollection(Of ProspectusItemLanguageViewModel)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' With no ParentViewModel given, the record card acts as parent, so dependency-mode lookups
	''' are read from it. Collections built here are dependent unless told otherwise.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.IsDependancyViewModel = IsDependancyViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel

	End Sub

#End Region

#Region " Methods "

	Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ProspectusItemLanguageModel))

		Dim vm As ProspectusItemLanguageViewModel

		' On a failed reply the current list is kept as it is rather than cleared.
		If ServerReply.Success Then

			vmList.Clear()

			For Each model In ServerReply.ModelList
				Dim item As New ProspectusItemLanguageViewModel(Me, True)
				item.ItemModelBase = model

				vm = item
			Next

			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")

		End If

		' Checked outside the Success branch, so the selection is also reset on a failed reply if
		' old items remain.
		If vmList.Count > 0 Then SetSelected(-1, True)

	End Sub

	Public Sub LoadDependantList(ByVal ItemList As List(Of ProspectusItemLanguageModel))

		' Replaces the collection instead of clearing it, so bindings to the old instance must be
		' refreshed by the notifications below.
		vmList = New ObservableCollection(Of ProspectusItemLanguageViewModel)

		For Each ProspectusItemLanguageModel In ItemList
			Dim ProspectusItemLanguageViewModel As New ProspectusItemLanguageViewModel(Me, True) With {.ItemModel = ProspectusItemLanguageModel}
		Next

		If vmList.Count > 0 Then SetSelected(-1, True)

		RaisePropertyChanged("vmList")
		RaisePropertyChanged("vmFilteredList")

	End Sub

	Public Function Add(ProspectusItemLanguageModel As ProspectusItemLanguageModel) As ProspectusItemLanguageViewModel

		Dim item As New ProspectusItemLanguageViewModel(Me, True)
		' The ID comes from the model's ProspectusItemLanguage key so RefreshModifiedItem can find
		' this item later.
		item.ID = ProspectusItemLanguageModel.ProspectusItemLanguage
		item.ItemModelBase = ProspectusItemLanguageModel

		Return item

	End Function

	Public Overrides Sub RefreshModifiedItem(ID As Guid)

		' Matches on ID, so it relies on Add having copied the key into ID.
		Dim item = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
		' An empty property name tells bindings that every property of the item changed.
		If item IsNot Nothing Then item.RaisePropertyChanged("")

	End Sub

	Public Sub IncrementUpdateStages()

		If ParentRecordCardViewModel IsNot Nothing Then

			' Adds one stage no matter how many items changed, and nothing when none did.
			If vmList.Where(Function(x) _
							 x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then

				ParentRecordCardViewModel.UpdateStages += 1

			End If

		End If

	End Sub

#End Region

#Region " Lookups "

	Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)
	''' <summary>
	''' In dependency mode the getter reads the parent's "ProspectusItemLK" by name and ignores the
	''' local field, so setting this property then has no visible effect.
	''' </summary>
	Public Property ProspectusItemLK As List(Of LKProspectusItemViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKProspectusItemViewModel))("ProspectusItemLK")
			Else
				Return m_ProspectusItemLK
			End If
		End Get
		Set(value As List(Of LKProspectusItemViewModel))
			m_ProspectusItemLK = value
		End Set
	End Property
	''' <summary>
	''' Builds a new list of non-archived items on every read. Outside dependency mode it requires
	''' ProspectusItemLK to be set, as LoadLookups does.
	''' </summary>
	Public ReadOnly Property AvailableProspectusItemLK As List(Of LKProspectusItemViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKProspectusItemViewModel))("AvailableProspectusItemLK")
			Else
				Return ProspectusItemLK.Where(Function(x) x.Archive = False).ToList
			End If
		End Get
	End Property

	Private m_LanguageLK As List(Of LKLanguageViewModel)
	''' <summary>
	''' In dependency mode the getter reads the parent's "LanguageLK" and ignores the local field.
	''' </summary>
	Public Property LanguageLK As List(Of LKLanguageViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("LanguageLK")
			Else
				Return m_LanguageLK
			End If
		End Get
		Set(value As List(Of LKLanguageViewModel))
			m_LanguageLK = value
		End Set
	End Property
	''' <summary>
	''' New list of non-archived languages on each read. Outside dependency mode LanguageLK must
	''' already be set.
	''' </summary>
	Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("AvailableLanguageLK")
			Else
				Return LanguageLK.Where(Function(x) x.Archive = False).ToList
			End If
		End Get
	End Property

#End Region

#Region " Design Mode "

	''' <summary>
	''' Uses the parameterless constructor, so the sample has no parent and is not in dependency
	''' mode; it holds one design-time item.
	''' </summary>
	Public Shared ReadOnly Property ProspectusItemLanguageViewModelCollection_DesignMode As ProspectusItemLanguageViewModelCollection
		Get
			Dim vmcol As New ProspectusItemLanguageViewModelCollection
			vmcol.vmList.Add(ProspectusItemLanguageViewModel.ProspectusItemLanguageViewModel_DesignMode)
			Return vmcol
		End Get
	End Property

#End Region

#Region " Get Item "

	Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

		Dim DataProxy = New ProspectusItemLanguageProxy
		Dim ServerReply = Await DataProxy.GetProspectusItemLanguageAsync(ID, False)

		If ServerReply.Success Then

			' A successful reply with no model leaves the current list and selection untouched.
			If ServerReply.Model IsNot Nothing Then

				vmList.Clear()

				Dim VMitem As New ProspectusItemLanguageViewModel(Me, True)
				VMitem.ItemModelBase = ServerReply.Model

				' Lookups load before the selection is set and the list notifications go out, so
				' bound lookups are ready when the item shows.
				If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await LoadLookups()

				SetSelected(-1, True)

				RaisePropertyChanged("vmList")
				RaisePropertyChanged("vmFilteredList")

			End If

		End If

		Return ServerReply

	End Function

#End Region

#Region " Get List "

	Public Async Function GetItemsByProspectusItem(ByVal ProspectusItem As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))

		Dim DataProxy = New ProspectusItemLanguageProxy
		Dim ServerReply = Await DataProxy.GetProspectusItemLanguageByProspectusItemAsync(ProspectusItem, False)
		LoadList(ServerReply)

		' Lookups load even when the list call failed; LoadLookups itself skips the work after its
		' first run.
		If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await LoadLookups()

		Return ServerReply

	End Function

	Public Async Function GetItemsByLanguage(ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))

		Dim DataProxy = New ProspectusItemLanguageProxy
		Dim ServerReply = Await DataProxy.GetProspectusItemLanguageByLanguageAsync(Language, False)
		LoadList(ServerReply)

		If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await LoadLookups()

		Return ServerReply

	End Function

#End Region

#Region " Update List "

	''' <summary>
	''' Runs in three server passes (sync, delete, full update) and stops at the first failed reply,
	''' so a later pass never runs after an earlier one failed. The reply returned is the last one
	''' made; with nothing to send it is a fresh ServerReplyContext from the first line.
	''' </summary>
	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

		Dim ServerReply As New ServerReplyContext
		Dim DataProxy = New ProspectusItemLanguageProxy

		'-------------------------------------------
		'Step 1
		' if we are newdeleting any items then sort that out first
		' ask the server to sync all added or deleted items
		'-------------------------------------------
		Dim SyncList As New List(Of syncProspectusItemLanguageModel)
		Dim DeleteList As New List(Of Guid)

		For Each item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
			' An item whose lookup row has ModifyProperties set goes to the sync list unless it is
			' marked deleted; deleted items go to the delete list, so no item is in both.
			If item.LKProspectusItemLanguageViewModel IsNot Nothing AndAlso item.LKProspectusItemLanguageViewModel.ModifyProperties = True AndAlso Not item.ItemModelBase.IsDeleted Then

				Dim SyncProspectusItemLanguageModel As New syncProspectusItemLanguageModel
				With SyncProspectusItemLanguageModel
					.ProspectusItemLanguage = item.ProspectusItemLanguage
					.ProspectusItem = item.ProspectusItem
					.Language = item.Language
					.Title = item.Title
					.DescriptionDetail = item.DescriptionDetail
					.PriceDetail = item.PriceDetail
				End With

				SyncList.Add(SyncProspectusItemLanguageModel)

			ElseIf item.ItemModelBase.IsDeleted Then
				DeleteList.Add(item.ProspectusItemLanguage)
			End If
		Next

		If SyncList.Count > 0 Then
			ServerReply = Await DataProxy.UpdateProspectusItemLanguageListToSyncAsync(True, SyncList, False)

			'NOTE: if success
			' we could return the list of newly added records here
			' e.g. a mini list of just the ID
			' and the end ID of the record that was written locally
			' e.g. if you take a client ID as a negative number
			' then you can make that reference to the server ID in your lookups so that the lookup is updated
			' For instance if you send back them the Newly added ID of the record and the local client ID
			' you can select all lookup items and set any negative number with the new server ID
			'
			' That would allow you to continue without a reload
			' because of course, the user working on the next record could have added a record to a lookup rather than selected an existing one
			' otherwise you would have to reload your lookups or at least lookupitems
			' So therefore the newly added items would be lost.	

			If ServerReply.Success = False Then Return ServerReply

		End If

		If DeleteList.Count > 0 Then
			ServerReply = Await DataProxy.DeleteProspectusItemLanguageListToSyncAsync(True, DeleteList, False)
			If ServerReply.Success = False Then Return ServerReply
		End If

		'-------------------------------------------
		'Step XXX
		' most updates are done at the record level
		' there may be times where you wish to update direct from a list
		'-------------------------------------------
		Dim ModifiedModelList = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(ProspectusItemLanguageViewModel) ProspectusItemLanguageViewModel.ItemModel).ToList
		If ModifiedModelList.Count > 0 Then
			ServerReply = Await DataProxy.UpdateProspectusItemLanguageListAsync(ModifiedModelList, False)

			If ServerReply.Success Then

				'-------------------------------------------
				'Step 2:
				' we iterate through again, updating lookups etc
				' you could set your ISessionClient to raise raisePropertyChanged method when updating
				' then the user interface (if data bound) will see the updates taking place
				' the UI should be locked ;-) so he cant click anything at this time
				' there has been updateStages incremented via the parent record object
				' originally intended for updating the progress of a ticker along the bottom of the screen perhaps
				' If you have many updates, and update progress, and you are using a data bound textbox
				' for necessary interface
				'-------------------------------------------
				For Each ProspectusItemLanguageViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

					Dim ReplyModelLK = Await DataProxy.ProspectusItemLanguageLookupItemAsync(ProspectusItemLanguageViewModel.ProspectusItemLanguage, False)
					If ReplyModelLK.Success AndAlso ProspectusItemLanguageViewModel.LKProspectusItemLanguageViewModel IsNot Nothing Then ProspectusItemLanguageViewModel.LKProspectusItemLanguageViewModel.LKProspectusItemLanguageModel = ReplyModelLK.Model

					'we could add something here to update the update progress e.g. call this on each iteration
					' but since the totals are unknown because the number of deletes is unknown
					' it is difficult to get an idea of progress

				Next

			End If

			'Call increment on whatever record object timebeing if this is subordinate
			' otherwise comment it out
			' We increment at the record level even if we only have one half of a graph of information that loads multiple tabs etc
			' the record could contain 4 different buckets of data
			' that are completely independant of eachother
			' they may not emit a single save / delete from the graph to the server when complete
			' e.g. you might change one bucket of information, then go and view another and not change anything
			' then save. We don't know specifically what we wish to save here and 'ON the server' at this time
			' so we have to trigger the save / get the information and load all buckets (for different tabs etc) of information
			' nor do we wish to update the record several times here on the server
			' After all until all of the information is all gathered in the client
			' it is difficult to make decisions as to what to do
			' e.g. job type - Planning - so we hide accounts info for instance
			' what if we changed it to a job type of Ordered and back again
			' the user interface does the testing of what if but the server may wish to do other operations here
			' such as updating the total value of the record etc. For that to work we must first load all bucket control information into the server
			' then issue the changes post load

			If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1

		End If

		Return ServerReply

	End Function

#End Region

#Region " Load Lookups "

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded = False Then

            ' Set before the first await, so a second call while loading returns at once instead
            ' of loading twice. Failed lookup calls still leave this True and the function still
            ' returns True.
            LookupsLoaded = True

            ' A dependent collection loads nothing; its lookup properties read from the parent
            ' instead.
            If IsDependancyViewModel = False Then

                'Lookups
                Dim DataProxy = New ProspectusItemProxy
                Dim ModelListReply = Await DataProxy.ProspectusItemLookupAsync("", False)

                'Create LK List
                Dim ProspectusItemViewModelList As New List(Of LKProspectusItemViewModel)

                If ModelListReply.Success Then

                    For Each Model In ModelListReply.ModelList
                        Dim ItemVm As New LKProspectusItemViewModel
                        ItemVm.LKProspectusItemModel = Model
                        ProspectusItemViewModelList.Add(ItemVm)
                    Next

                    Me.ProspectusItemLK = ProspectusItemViewModelList
                Else
                    ' A failed reply gives an empty list rather than Nothing, so
                    ' AvailableProspectusItemLK can filter it without a null check.
                    Me.ProspectusItemLK = New List(Of LKProspectusItemViewModel)
                End If

                RaisePropertyChanged("AvailableProspectusItemLK")

                RaisePropertyChanged("ProspectusItem_DisplayName")
                RaisePropertyChanged("ProspectusItem_DisplayName")

                'Lookups
                Dim LanguageDataProxy = New LanguageProxy
                Dim LanguageModelListReply = Await LanguageDataProxy.LanguageLookupAsync("", False)

                'Create LK List
                Dim LanguageViewModelList As New List(Of LKLanguageViewModel)

                If LanguageModelListReply.Success Then

                    For Each Model In LanguageModelListReply.ModelList
                        Dim ItemVm As New LKLanguageViewModel
                        ItemVm.LKLanguageModel = Model
                        LanguageViewModelList.Add(ItemVm)
                    Next

                    Me.LanguageLK = LanguageViewModelList
                Else
                    ' Same as above: an empty list keeps AvailableLanguageLK filterable after a
                    ' failed call.
                    Me.LanguageLK = New List(Of LKLanguageViewModel)
                End If

                RaisePropertyChanged("AvailableLanguageLK")

                RaisePropertyChanged("Language_DisplayName")
                RaisePropertyChanged("Language_DisplayName")

            End If

        End If

        Return True

    End Function

#End Region

End Class
