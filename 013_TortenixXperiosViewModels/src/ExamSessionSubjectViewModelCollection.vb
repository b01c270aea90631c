' Keeps a list of exam-session-subject view models and moves it between the screen and the server
' through ExamSessionSubjectProxy. Load methods fetch full models or lighter lookup models and
' wrap each one in a new ExamSessionSubjectViewModel built with this collection as its first
' argument. Exam-session and subject lookup lists are either loaded here or, when the collection
' is a dependency, read by name from the parent view model. UpdateListAsync runs user-code hooks
' and sends changed models and sync lists to the server in a fixed order. It then accepts the
' changes and drops deleted rows.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Language
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ExamSessionSubjectViewModelCollection
	Inherits ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.ExamSessionSubjectViewModel)

	''' <summary>
	''' InitialiseViewModel runs last so that it sees the root, the parent and the dependency flag
	''' already set. IsDependancyViewModel defaults to True, which makes the lookup properties read
	''' from the parent unless a caller passes False.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
		MyBase.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		MyBase.ComplexViewModel = False
		Me.InitialiseViewModel()
	End Sub

#Region "Collection Label"

	Public ReadOnly Property ExamSession_ColLabel() As String
		Get
			Dim sValue As String = ""
			' When UserGetLabelDsc returns False, the language string is used instead, with the
			' English text as its fallback. The two labels below follow the same pattern.
			If Me.UserGetLabelDsc("ExamSession", sValue) = False Then
				sValue = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			End If
			Return sValue
		End Get
	End Property

	Public ReadOnly Property ExamSessionSubject_ColLabel() As String
		Get
			Dim sValue As String = ""
			If Me.UserGetLabelDsc("ExamSessionSubject", sValue) = False Then
				sValue = XperiosLanguage.GetLanguageString("ExamSessionSubject", "Exam Session Subject")
			End If
			Return sValue
		End Get
	End Property

	Public ReadOnly Property Subject_ColLabel() As String
		Get
			Dim sValue As String = ""
			If Me.UserGetLabelDsc("Subject", sValue) = False Then
				sValue = XperiosLanguage.GetLanguageString("Subject", "Subject")
			End If
			Return sValue
		End Get
	End Property

#End Region

	''' <summary>
	''' Adds at most one stage per call, however many items changed. With three modified rows and
	''' one deleted row, UpdateStages still rises by exactly one. With no changes, or no root, it
	''' stays as it is.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If Me.RootViewModel IsNot Nothing Then
			If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True).Count > 0 Then
				Me.RootViewModel.UpdateStages += 1
			End If
		End If
	End Sub

#Region "LK List Properties "

	Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
	Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
		Get
			' In dependency mode the getter ignores m_ExamSessionLK and asks the parent for its
			' property of the same name. A value assigned through the setter is therefore only
			' returned when IsDependancyViewModel is False.
			If MyBase.IsDependancyViewModel = True
				Return CType(MyBase.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
			Else
				Return m_ExamSessionLK
			End If
		End Get
		Set
			m_ExamSessionLK = Value
		End Set
	End Property

	Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
		Get
			If MyBase.IsDependancyViewModel = True
				Return CType(MyBase.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
			Else
				' FilterLookup from the base class is given the key name and the full list. In
				' dependency mode the parent's own AvailableExamSessionLK is returned instead.
				Return MyBase.FilterLookup(Of LKExamSessionViewModel)("ExamSession", Me.ExamSessionLK)
			End If
		End Get
	End Property

	Private m_SubjectLK As List(Of LKSubjectViewModel)
	Public Property SubjectLK() As List(Of LKSubjectViewModel)
		Get
			' Same rule as ExamSessionLK: the parent supplies the list in dependency mode, and the
			' local field is read only otherwise.
			If MyBase.IsDependancyViewModel = True
				Return CType(MyBase.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
			Else
				Return m_SubjectLK
			End If
		End Get
		Set
			m_SubjectLK = Value
		End Set
	End Property

	Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
		Get
			If MyBase.IsDependancyViewModel = True
				Return CType(MyBase.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
			Else
				Return MyBase.FilterLookup(Of LKSubjectViewModel)("Subject", Me.SubjectLK)
			End If
		End Get
	End Property

#End Region

#Region "Pseudo Constructors"

	Public Async Function GetLookupBySubjectAsync(ByVal Subject As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
		' With ClearList True, every returned item is built without a duplicate check. With False,
		' the list is kept and an item is skipped when a view model with the same
		' ExamSessionSubject key is already in VmList.
		If ClearList = True Then
			MyBase.VmList.Clear()
		End If

		Using daExamSessionSubjectProxy = New ExamSessionSubjectProxy(MyBase.UseMaster, False)
			Dim oServerLKModelListReply = Await daExamSessionSubjectProxy.ExamSessionSubjectLookupBySubjectAsync(Subject)
			If oServerLKModelListReply.Success = True Then
				For Each oModelItem In oServerLKModelListReply.ModelList
					If ClearList = True OrElse MyBase.VmList.Any(Function(x) x.ExamSessionSubject = oModelItem.ExamSessionSubject) = False Then
						' The new view model is not held in a local, and nothing in this method
						' adds it to VmList; it receives this collection as its parent.
						Await New ExamSessionSubjectViewModel(Me, True, Nothing, New LKExamSessionSubjectViewModel() With {.LKExamSessionSubjectModel = oModelItem}, False).InitialiseDataloadAsync()
					End If
				Next
			Else
				' On failure the reply is returned at once. If ClearList was True, the list has
				' already been emptied and stays empty.
				Return oServerLKModelListReply.ToServerReplyContext()
			End IF
		End Using

		' Success is reported with a fresh ServerReplyContext rather than the proxy's reply.
		Return New ServerReplyContext()
	End Function

#End Region

#Region "Load from Database"

	Public Async Function GetItemAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
		Dim oServerModuleReply = Await New ExamSessionSubjectProxy(MyBase.UseMaster, False).GetExamSessionSubjectModelAsync(ID)
		' The list is cleared only when a model actually came back. A failed or empty reply leaves
		' the current items in place, and that reply is still returned to the caller.
		If oServerModuleReply.Success = True AndAlso oServerModuleReply.Model IsNot Nothing Then

			MyBase.VmList.Clear()

			Await New ExamSessionSubjectViewModel(Me, True, oServerModuleReply.Model, Nothing, False).InitialiseDataloadAsync()

			' An independent collection loads its own exam-session and subject lookups; a
			' dependency collection reads them from the parent instead.
			If MyBase.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			MyBase.RaisePropertyChanged("VmList")
			MyBase.RaisePropertyChanged("VmFilteredList")
		End If

		Return oServerModuleReply
	End Function

#End Region

#Region "Load from Database"

	Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
		Using daExamSessionSubjectProxy = New ExamSessionSubjectProxy(MyBase.UseMaster, False)
			' Paging: only the first page, where Offset is 0, clears the list. For example, Offset
			' 0 with Take 50 replaces the items, and Offset 50 with Take 50 appends the next block
			' after them. Archived rows are requested according to
			' XperiosViewModel.IncludeArchive.
			Dim oServerModelListReply = Await daExamSessionSubjectProxy.GetExamSessionSubjectModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
			Await Me.LoadListAsync(oServerModelListReply, (Offset = 0))
			Return oServerModelListReply.ToServerReplyContext()
		End Using
	End Function


	''' <summary>
	''' ClearList defaults to False here, unlike the lookup loaders, so repeated calls for different
	''' exam sessions accumulate in one list. The typed reply is returned so callers can also read
	''' the model list.
	''' </summary>
	Public Async Function GetItemsByExamSessionAsync(ByVal ExamSession As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
		Dim oServerModelListReply = Await New ExamSessionSubjectProxy(MyBase.UseMaster, False).GetExamSessionSubjectModelListByExamSessionAsync(ExamSession)
		Await Me.LoadListAsync(oServerModelListReply, ClearList)

		If MyBase.IsDependancyViewModel = False Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
		Return oServerModelListReply
	End Function


	''' <summary>
	''' Mirrors GetItemsByExamSessionAsync but filters on the subject key.
	''' </summary>
	Public Async Function GetItemsBySubjectAsync(ByVal Subject As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
		Dim oServerModelListReply = Await New ExamSessionSubjectProxy(MyBase.UseMaster, False).GetExamSessionSubjectModelListBySubjectAsync(Subject)
		Await Me.LoadListAsync(oServerModelListReply, ClearList)

		If MyBase.IsDependancyViewModel = False Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
		Return oServerModelListReply
	End Function

#End Region

#Region "Load List"

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ExamSessionSubjectModel), Optional ByVal ClearList As Boolean = True) As Task
		' A failed reply leaves the list untouched and raises no notices; the calling method still
		' returns that reply.
		If ServerReply.Success Then

			If ClearList = True Then
				MyBase.VmList.Clear()
			End If

			For Each oModelItem In ServerReply.ModelList
				Await New ExamSessionSubjectViewModel(Me, True, oModelItem, Nothing, False).InitialiseDataloadAsync()
			Next

			' Both notices are raised once after the whole batch rather than once per item.
			MyBase.RaisePropertyChanged("VmList")
			MyBase.RaisePropertyChanged("VmFilteredList")
		End If
	End Function

	''' <summary>
	''' Merges by ExamSessionSubject key. An existing view model gets the new model and a missing
	''' one is created, and both are reinitialised and have their linked tables fetched. Items
	''' absent from ItemList are not removed, and no change notice is raised here.
	''' </summary>
	Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ExamSessionSubjectModel)) As Task
		Dim oViewModel As Tortenix.Xperios.ViewModels.ExamSessionSubjectViewModel
		For Each oModelItem In ItemList
			oViewModel = MyBase.VmList.Where(Function(x) x.ExamSessionSubject = oModelItem.ExamSessionSubject).FirstOrDefault()
			If oViewModel Is Nothing Then
				oViewModel = New ExamSessionSubjectViewModel(Me, True, oModelItem, Nothing, False)
			Else
				oViewModel.ItemModel = oModelItem
			End If
			Await oViewModel.InitialiseDataloadAsync()

			Await oViewModel.GetLinkedTablesAsync()
		Next
	End Function

#End Region

#Region "Update List"

	''' <summary>
	''' ObjectStateAction, AllChanges by default, decides through IsUpdateRequired which items take
	''' part in the before-update hook, the batch update, the sync lists and the final accept step.
	''' </summary>
	Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum = Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.AllChanges) As Task(Of ServerReplyContext)
		Dim oServerReply As ServerReplyContext = New ServerReplyContext()
		Dim daExamSessionSubjectProxy As New Tortenix.Xperios.DataProxy.ExamSessionSubjectProxy(MyBase.UseMaster, False)
		'##############################################################################################

		Dim oExamSessionSubjectModelList As New List(Of Tortenix.Xperios.Models.ExamSessionSubjectModel)
		Dim oExamSessionSubjectDeleteList As New List(Of System.Guid)

		'#############################################################################################
		'Before update events

		'On user code
		For Each oViewModel In MyBase.VmList
			' Every item runs its process hook first, changed or not. The first failure stops the
			' whole update before anything is sent.
			oServerReply = Await oViewModel.BeforeUpdateProcessUserCodeAsync()
			If oServerReply.Success = False Then
				Return oServerReply
			End If
		Next

		'On User code 
		For Each oViewModel In MyBase.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
			oServerReply = Await oViewModel.BeforeUpdateUserCodeAsync()
			If oServerReply.Success = False Then
				Return oServerReply
			End If
		Next
		'#############################################################################################


		Dim oExamSessionSubjectList As List(Of Tortenix.Xperios.Models.ExamSessionSubjectModel) = (From ExamSessionSubjectViewModel In Me.VmList Where ExamSessionSubjectViewModel.ItemModelBase IsNot Nothing AndAlso ExamSessionSubjectViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select ExamSessionSubjectViewModel.ItemModel).ToList()
		If oExamSessionSubjectList.Count > 0 Then

			'Objects are updated directly without reference to the parent object
			oServerReply = Await daExamSessionSubjectProxy.UpdateExamSessionSubjectModelListAsync(oExamSessionSubjectList)
			If oServerReply.Success = False Then
				Return oServerReply
			End If



'#############################################################################################
'Update linked teable items which are cascade on current parent object
			If oServerReply.Success = True Then
				' For each item flagged by WasAddedOrModified, the lookup form of the record is
				' read back from the server and replaces the item's lookup model. A failed or
				' empty read leaves the old lookup model in place.
				For Each oViewModel In MyBase.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
					'Write Linked Items on ExamSessionSubject
					Dim oLKExamSessionSubjectUpdate = Await daExamSessionSubjectProxy.ExamSessionSubjectLookupItemAsync(oViewModel.ExamSessionSubject)
					If oLKExamSessionSubjectUpdate.Success AndAlso oViewModel.LKExamSessionSubjectViewModel IsNot Nothing AndAlso oLKExamSessionSubjectUpdate.Model IsNot Nothing Then
						oViewModel.LKExamSessionSubjectViewModel.LKExamSessionSubjectModel = oLKExamSessionSubjectUpdate.Model
					End If

				Next
			Else
				Return oServerReply
			End If
'#############################################################################################


			'##################################################################################################################
			'Get delete and insert list of Insert List
			For Each oViewModel In MyBase.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
				' Only items whose lookup view model has ModifyProperties set feed the sync lists.
				' Added or modified rows are copied into a new model holding just the three keys;
				' deleted rows contribute only their key.
				If oViewModel.LKExamSessionSubjectViewModel IsNot Nothing AndAlso oViewModel.LKExamSessionSubjectViewModel.ModifyProperties = True Then
					If CType(oViewModel.ItemModel, BaseModel).IsAddedOrModified = True Then
						Dim oExamSessionSubjectModel As New Tortenix.Xperios.Models.ExamSessionSubjectModel()
						oExamSessionSubjectModel.ExamSessionSubject = oViewModel.ExamSessionSubject
						oExamSessionSubjectModel.ExamSession = oViewModel.ExamSession
						oExamSessionSubjectModel.Subject = oViewModel.Subject

						oExamSessionSubjectModelList.Add(oExamSessionSubjectModel)
					ElseIf oViewModel.ItemModelBase.IsDeleted = True Then
						oExamSessionSubjectDeleteList.Add(oViewModel.ExamSessionSubject)
					End If
				End If
			Next

			'//////////////////////////////////////////////////////////////////////////////////////////////////////

			If oExamSessionSubjectModelList.Count > 0 Then
				' Inserts and updates are synced before deletes. Each call returns on failure,
				' skipping everything after it.
				oServerReply = Await daExamSessionSubjectProxy.UpdateExamSessionSubjectListToSyncAsync(True, oExamSessionSubjectModelList) 'Async 
				If oServerReply.Success = False Then
					Return oServerReply
				End If

			End If
			'//////////////////////////////////////////////////////////////////////////////////////////////////////

			If oExamSessionSubjectDeleteList.Count > 0 Then
				oServerReply = Await daExamSessionSubjectProxy.DeleteExamSessionSubjectListToSyncAsync(True, oExamSessionSubjectDeleteList) 'Async 
				If oServerReply.Success = False Then
					Return oServerReply
				End If
			End If
			'##################################################################################################################

			'##############################################################################################################################
			'After update events

			'Call AfterDatabaseUpdate
			For Each oViewModel In MyBase.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted = True)
				' After-update hooks run for rows flagged by WasAddedOrModifiedOrDeleted, a test
				' that does not use ObjectStateAction.
				oServerReply = Await oViewModel.AfterUpdateUserCodeAsync()
				If oServerReply.Success = False Then
					Return oServerReply
				End If
			Next




'#############################################################################################
'Update view model progress
			If MyBase.RootViewModel IsNot Nothing Then
				' UpdateProgress rises once per collection update, and only when something was
				' sent to the server.
				MyBase.RootViewModel.UpdateProgress += 1
			End If
'#############################################################################################

		End If


		'Call AfterUpdateUserCode
		For Each oViewModel In MyBase.VmList
			' This hook runs for every item even when nothing was sent. On the first failure that
			' item's Modified flag is cleared and the method returns before any changes are
			' accepted.
			oServerReply = Await oViewModel.AfterUpdateProcessUserCodeAsync()
			If oServerReply.Success = False Then
				oViewModel.Modified = False
				Return oServerReply
			End If
		Next

		'Accept all changes and remove the deleted records
		For Each oViewModel In MyBase.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
			' The filter is materialised with ToList first, so IsUpdateRequired is evaluated for
			' all items before any AcceptAllChanges call. Materialising it also means that
			' removing deleted items from VmList does not disturb the enumeration.
			oViewModel.ItemModel.AcceptAllChanges()

			' Deleted rows leave the list only after their changes have been accepted.
			If oViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
				MyBase.VmList.Remove(oViewModel)
			End If
		Next

		'##############################################################################################################################

		Return oServerReply

	End Function
#End Region

#Region "Lookup Items"

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' Lookups load once per collection. The flag is set even in dependency mode, where nothing
		' is fetched because the lookup properties read from the parent.
		If MyBase.LookupsLoaded = False Then
			If MyBase.IsDependancyViewModel = False Then

				Dim oServerLKModelListReply = Await New Tortenix.Xperios.DataProxy.ExamSessionProxy(UseMaster, False).ExamSessionLookupAsync("")
				Dim oLKExamSessionViewModelList As New List(Of LKExamSessionViewModel)()
				If oServerLKModelListReply.Success = True Then
					For Each oModelItem In oServerLKModelListReply.ModelList
						oLKExamSessionViewModelList.Add(New LKExamSessionViewModel() With {.LKExamSessionModel = oModelItem})
					Next
					Me.ExamSessionLK = oLKExamSessionViewModelList
				Else
					' A failed lookup read leaves an empty list rather than Nothing, so
					' AvailableExamSessionLK still has a list to filter.
					Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
				End If
				' Bindings on the filtered list and the display name are told to refresh after the
				' list is replaced; the subject block below does the same for its own names.
				MyBase.RaisePropertyChanged("AvailableExamSessionLK")
				MyBase.RaisePropertyChanged("ExamSession_DisplayName")

				Dim oServerLKModelListReply2 = Await New Tortenix.Xperios.DataProxy.SubjectProxy(UseMaster, False).SubjectLookupAsync("")
				Dim oLKSubjectViewModelList As New List(Of LKSubjectViewModel)()
				If oServerLKModelListReply2.Success = True Then
					For Each oModelItem In oServerLKModelListReply2.ModelList
						oLKSubjectViewModelList.Add(New LKSubjectViewModel() With {.LKSubjectModel = oModelItem})
					Next
					Me.SubjectLK = oLKSubjectViewModelList
				Else
					Me.SubjectLK = New List(Of LKSubjectViewModel)
				End If
				MyBase.RaisePropertyChanged("AvailableSubjectLK")
				MyBase.RaisePropertyChanged("Subject_DisplayName")

			End If
			MyBase.LookupsLoaded = True
		End If
		' Returns True even when either lookup read failed, so callers that store the result in
		' LookupsLoaded treat failed reads as loaded.
		Return True
	End Function


	''' <summary>
	''' Builds one view model from the lookup form of the record and makes it the current list item,
	''' without clearing the list first. On failure the proxy's error context is copied into the
	''' reply and ReplyObject is not assigned.
	''' </summary>
	Public Async Function GetLookupItemAsync(ByVal ID As System.Guid) As Task(Of ServerObjectReplyContext(Of ExamSessionSubjectViewModel))
		Dim oServerReply As New ServerObjectReplyContext(Of ExamSessionSubjectViewModel)()

		Using daExamSessionSubjectProxy = New ExamSessionSubjectProxy(MyBase.UseMaster, False)
			Dim oServerLKModelReply = Await daExamSessionSubjectProxy.ExamSessionSubjectLookupItemAsync(ID)
			If oServerLKModelReply.Success = True Then
				Dim oExamSessionSubjectVm = New ExamSessionSubjectViewModel(Me, True, Nothing, New LKExamSessionSubjectViewModel() With {.LKExamSessionSubjectModel = oServerLKModelReply.Model}, False)
				Await oExamSessionSubjectVm.InitialiseDataloadAsync()
				oServerReply.ReplyObject = oExamSessionSubjectVm
				Await Me.SetCurrentListItemAsync(oExamSessionSubjectVm)
			Else
				oServerReply.SetError(oServerLKModelReply.ErrorContext, "")
			End If

		End Using

		Return oServerReply
	End Function

	Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
		' Unlike the two by-key lookup loaders, this method makes no key check before each item is
		' built, even when ClearList is False.
		If ClearList = True Then
			MyBase.VmList.Clear()
		End If

		Using daExamSessionSubjectProxy = New ExamSessionSubjectProxy(MyBase.UseMaster, False)
			Dim oServerLKModelListReply = Await daExamSessionSubjectProxy.ExamSessionSubjectLookupAsync(Predicate)
			If oServerLKModelListReply.Success = True Then
				For Each oModelItem In oServerLKModelListReply.ModelList
					Await New ExamSessionSubjectViewModel(Me, True, Nothing, New LKExamSessionSubjectViewModel() With {.LKExamSessionSubjectModel = oModelItem}, False).InitialiseDataloadAsync()
				Next
			Else
				Return oServerLKModelListReply.ToServerReplyContext()
			End IF
		End Using

		' Runs only after a successful read and positions the current record at the top; a failed
		' read returns before it.
		MyBase.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Top)

		Return New ServerReplyContext()
	End Function

	''' <summary>
	''' Same as GetLookupBySubjectAsync but keyed on the exam session. Like it, this method has no
	''' RefreshCollectionList step, unlike GetLookupListAsync.
	''' </summary>
	Public Async Function GetLookupByExamSessionAsync(ByVal ExamSession As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			MyBase.VmList.Clear()
		End If

		Using daExamSessionSubjectProxy = New ExamSessionSubjectProxy(MyBase.UseMaster, False)
			Dim oServerLKModelListReply = Await daExamSessionSubjectProxy.ExamSessionSubjectLookupByExamSessionAsync(ExamSession)
			If oServerLKModelListReply.Success = True Then
				For Each oModelItem In oServerLKModelListReply.ModelList
					If ClearList = True OrElse MyBase.VmList.Any(Function(x) x.ExamSessionSubject = oModelItem.ExamSessionSubject) = False Then
						Await New ExamSessionSubjectViewModel(Me, True, Nothing, New LKExamSessionSubjectViewModel() With {.LKExamSessionSubjectModel = oModelItem}, False).InitialiseDataloadAsync()
					End If
				Next
			Else
				Return oServerLKModelListReply.ToServerReplyContext()
			End IF
		End Using

		Return New ServerReplyContext()
	End Function

#End Region

End Class
