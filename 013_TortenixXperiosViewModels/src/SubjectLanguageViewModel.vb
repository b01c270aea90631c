' Wraps one SubjectLanguageModel row for list editing and exposes its Language, Subject,
' SubjectDsc and SubjectLanguage values, each with label, visibility and tooltip companions. Reads
' fall back in order: a design-time sample, then the loaded ItemModel, then the lookup row held in
' LKViewModel. Each write goes through ChangePropertyValue, marks the model modified and flags the
' parent collection when attached. GetItemAsync fetches the row by its SubjectLanguage key through
' SubjectLanguageProxy. It loads its own language lookups only when there is no parent collection.
' SaveDataAsync runs the before-update hook, the proxy update and the after-update hook in that
' order, clears Modified, then pushes a copy of the row to the lookup sync store.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
'''  The SubjectLanguage list item view model
''' </summary>
Partial Public Class SubjectLanguageViewModel
	Inherits ListModifyItemBaseViewModel
#Region " View Model Properties "

	''' <summary>
	''' Get a reference to our parent collection
	''' </summary>
	Public ReadOnly Property ParentCollection() As SubjectLanguageViewModelCollection
		Get
			' CType yields Nothing when ParentListCollection is Nothing; RootViewModel and
			' LanguageLK check for that, and the setters only touch it when Attached is set.
			Return CType(ParentListCollection, SubjectLanguageViewModelCollection)
		End Get
	End Property

	Public Property ItemModel() As SubjectLanguageModel
		Get
			' DirectCast throws InvalidCastException if ItemModelBase holds another model type,
			' while Nothing passes through as Nothing.
			Return DirectCast(ItemModelBase, SubjectLanguageModel)
		End Get
		Set
			ItemModelBase = Value
		End Set
	End Property

	<VSEditor("tblSubjectLanguage", "Language")>
	Public Property Language() As System.Guid
		Get
			' The design-time sample comes first, then the full model, then the lookup row's
			' "Language" column, so an item built from a lookup row alone still reports its value
			' before EnsureItemLoadedAsync runs.
			If Bootstrapper.IsDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Language
			ElseIf LKSubjectLanguageViewModel IsNot Nothing Then
				Return LKSubjectLanguageViewModel.GetValue(Of System.Guid)("Language")
			End If
			Return Nothing
		End Get
		Set(value As System.Guid)
			' Writes are dropped silently while only a lookup row is present, so these setters
			' change nothing until the model is loaded.
			If ItemModel Is Nothing Then Exit Property
			Dim OldValue = ItemModel.Language
			' Language_LanguageLK is notified along with Language so bindings on the matched
			' lookup row refresh. The steps after the If run whatever ChangePropertyValue returns,
			' so the model and the item become modified even when the same value is assigned
			' again.
			If ChangePropertyValue(ItemModel.Language, value, "Language") Then
				RaisePropertyChanged("Language")
				RaisePropertyChanged("Language_LanguageLK")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' OldValue is read before ChangePropertyValue runs, so PropertyModified receives the
			' previous value rather than the new one.
			PropertyModified("Language", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property Language_Label() As String
		Get
			Language_Label = ""
			' A label from UserGetLabelDsc is kept when it returns True; otherwise the localized
			' "Language" string replaces it, with "Language" as the default text.
			If UserGetLabelDsc("Language", Language_Label) = False Then
				Language_Label = XperiosLanguage.GetLanguageString("Language", "Language")
			End If
		End Get
	End Property
	Public ReadOnly Property Language_Visible() As Boolean
		Get
			' A Hide or Show result from user code decides directly. Notspecified shows the field
			' in every view mode, and any other enum value hides it.
			Select Case UserCodeCheckVisibility("Language")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Add Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Language_ToolTip() As String
		Get
			Language_ToolTip = UserDefinedToolTip("Language")
			' An empty user tooltip falls back to the localized "Language_ToolTip" string with
			' "Enter Language" as the default text.
			If Language_ToolTip = "" Then Language_ToolTip = XperiosLanguage.GetLanguageString("Language_ToolTip", "Enter Language")
		End Get
	End Property

	<VSEditor("tblSubjectLanguage", "Subject")>
	Public Property Subject() As System.Guid
		Get
			' Same resolution order as Language, reading the lookup row's "Subject" column as the
			' last source.
			If Bootstrapper.IsDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Subject
			ElseIf LKSubjectLanguageViewModel IsNot Nothing Then
				Return LKSubjectLanguageViewModel.GetValue(Of System.Guid)("Subject")
			End If
			Return Nothing
		End Get
		Set(value As System.Guid)
			If ItemModel Is Nothing Then Exit Property
			Dim OldValue = ItemModel.Subject
			' Subject_SubjectLK is raised beside Subject so bindings keyed to that name refresh
			' together.
			If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
				RaisePropertyChanged("Subject")
				RaisePropertyChanged("Subject_SubjectLK")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("Subject", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property Subject_Label() As String
		Get
			Subject_Label = ""
			If UserGetLabelDsc("Subject", Subject_Label) = False Then
				Subject_Label = XperiosLanguage.GetLanguageString("Subject", "Subject")
			End If
		End Get
	End Property
	Public ReadOnly Property Subject_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subject")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Add Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Subject_ToolTip() As String
		Get
			Subject_ToolTip = UserDefinedToolTip("Subject")
			If Subject_ToolTip = "" Then Subject_ToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
		End Get
	End Property

	<VSEditor("tblSubjectLanguage", "SubjectDsc", MaxLength:=50)>
	Public Property SubjectDsc() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(SubjectDsc Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.SubjectDsc
			ElseIf LKSubjectLanguageViewModel IsNot Nothing Then
				Return LKSubjectLanguageViewModel.GetValue(Of String)("SubjectDsc")
			End If
			Return Nothing
		End Get
		Set(value As String)
			' Unlike the Guid setters, a Nothing string is ignored here, so binding can clear
			' SubjectDsc to "" but never to Nothing.
			If value Is Nothing Then Exit Property
			If ItemModel Is Nothing Then Exit Property
			Dim OldValue = ItemModel.SubjectDsc
			If ChangePropertyValue(ItemModel.SubjectDsc, value, "SubjectDsc") Then
				RaisePropertyChanged("SubjectDsc")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("SubjectDsc", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property SubjectDsc_Label() As String
		Get
			SubjectDsc_Label = ""
			If UserGetLabelDsc("SubjectDsc", SubjectDsc_Label) = False Then
				SubjectDsc_Label = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
			End If
		End Get
	End Property
	Public ReadOnly Property SubjectDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SubjectDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Add Then
						' In Add mode the field appears only once it has text: a new item with
						' SubjectDsc "" returns False, and after "Maths" is typed it returns True.
						' In VB a Nothing string equals "", so a Nothing value also hides it.
						Return If(SubjectDsc = "", False, True)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property SubjectDsc_ToolTip() As String
		Get
			SubjectDsc_ToolTip = UserDefinedToolTip("SubjectDsc")
			If SubjectDsc_ToolTip = "" Then SubjectDsc_ToolTip = XperiosLanguage.GetLanguageString("SubjectDsc_ToolTip", "Enter Subject")
		End Get
	End Property

	<VSEditor("tblSubjectLanguage", "SubjectLanguage")>
	Public Property SubjectLanguage() As System.Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.SubjectLanguage
			ElseIf LKSubjectLanguageViewModel IsNot Nothing Then
				' The lookup row stores this key under "ID", not "SubjectLanguage". That value is
				' what GetItemAsync uses to fetch the full model when no ItemModel is loaded yet.
				Return LKSubjectLanguageViewModel.GetValue(Of System.Guid)("ID")
			End If
			Return Nothing
		End Get
		Set(value As System.Guid)
			If ItemModel Is Nothing Then Exit Property
			Dim OldValue = ItemModel.SubjectLanguage
			If ChangePropertyValue(ItemModel.SubjectLanguage, value, "SubjectLanguage") Then
				' Only SubjectLanguage is notified; this key has no lookup companion property.
				RaisePropertyChanged("SubjectLanguage")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("SubjectLanguage", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property SubjectLanguage_Label() As String
		Get
			SubjectLanguage_Label = ""
			If UserGetLabelDsc("SubjectLanguage", SubjectLanguage_Label) = False Then
				SubjectLanguage_Label = XperiosLanguage.GetLanguageString("SubjectLanguage", "Subject Language")
			End If
		End Get
	End Property
	Public ReadOnly Property SubjectLanguage_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SubjectLanguage")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Add Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property SubjectLanguage_ToolTip() As String
		Get
			SubjectLanguage_ToolTip = UserDefinedToolTip("SubjectLanguage")
			If SubjectLanguage_ToolTip = "" Then SubjectLanguage_ToolTip = XperiosLanguage.GetLanguageString("SubjectLanguage_ToolTip", "Enter Subject Language")
		End Get
	End Property


#End Region
#Region " LookupVM Properties "

	''' <summary>
	''' A typed view of the base LKViewModel. It is Nothing when none is set and throws if a
	''' different lookup type was assigned.
	''' </summary>
	Public ReadOnly Property LKSubjectLanguageViewModel() As LKSubjectLanguageViewModel
		Get
			Return DirectCast(LKViewModel, LKSubjectLanguageViewModel)
		End Get
	End Property

#End Region
#Region " Root View Model for undo/save changes purposes "

	Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
		Get
			' Undo and save are routed to the parent collection's root, so an item without a
			' parent collection has no root view model.
			Return If(ParentCollection Is Nothing, Nothing, ParentCollection.RootViewModel)
		End Get
	End Property

#End Region


#Region " Constructors For SubjectLanguageViewModel "

	''' <summary>
	''' Create an instance of a SubjectLanguageViewModel
	''' </summary>
	Public Sub New(ParentCollection As SubjectLanguageViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
		Me.ParentListCollection = ParentCollection
		' The null-conditional lets a detached item be built without a collection. Attach,
		' however, needs a non-null ParentCollection, because the line below dereferences it.
		Me.ParentViewModel = ParentCollection?.ParentViewModel
		Me.ItemModelBase = ItemModel
		Me.LKViewModel = LKViewModel
		Me.Attached = Attach
		Me.ComplexViewModel = ComplexViewModel
		' The item joins VmList only when Attach is True; otherwise the collection does not hold
		' it.
		If Attach Then Me.ParentCollection.VmList.Add(Me) 'Auto add to parent collection ;-)
		Me.ItemTypeDsc = "SubjectLanguages"
		' InitialiseViewModel is called only after the parent, models, attach flag and ItemTypeDsc
		' are all assigned.
		InitialiseViewModel()
	End Sub

	''' <summary>
	'''  Override this and provide the LKViewModel and LKModel to link to
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		' Replaces whatever LKViewModel holds with an empty lookup view model that wraps a fresh
		' LKSubjectLanguageModel.
		Dim LKVM As New LKSubjectLanguageViewModel With {.LKSubjectLanguageModel = New LKSubjectLanguageModel}
		Me.LKViewModel = LKVM
	End Sub

#End Region

#Region " Lookup View Model Collection Properties"

	Private m_LanguageLK As List(Of LKLanguageViewModel)
	Private m_Language_LanguageLK As LKLanguageViewModel
	''' <summary>
	''' Items with a parent collection share the parent's LanguageLK list, and m_LanguageLK is read
	''' only when there is no parent.
	''' </summary>
	Public Property LanguageLK() As List(Of LKLanguageViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.LanguageLK
			End If
			Return m_LanguageLK
		End Get
		Set(Value As List(Of LKLanguageViewModel))
			' The setter always stores into m_LanguageLK, so with a parent present an assignment
			' leaves the getter's result unchanged. Language is notified so dependent bindings
			' re-read.
			If Me.ChangePropertyValue(m_LanguageLK, Value, "LanguageLK") Then RaisePropertyChanged("Language")
		End Set
	End Property

	Public ReadOnly Property AvailableLanguageLK() As List(Of LKLanguageViewModel)
		Get
			' A list from GetAvailableLK takes precedence. Otherwise LanguageLK is filtered
			' through FilterLookup on "Language", and the result is Nothing when neither source
			' exists.
			Dim AvailableLK As IEnumerable(Of LKLanguageViewModel) = Me.GetAvailableLK(Of LKLanguageViewModel)()
			If AvailableLK IsNot Nothing Then Return AvailableLK.ToList()
			If LanguageLK IsNot Nothing Then Return Me.FilterLookup(Of LKLanguageViewModel)("Language", LanguageLK)
			Return Nothing
		End Get
	End Property

	<VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)>
	Public ReadOnly Property Language_LanguageDsc() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LanguageDsc Value)"
			Else
				' The null-conditional returns Nothing when Language_LanguageLK is Nothing, so no
				' lookup match reads as no description.
				Return Language_LanguageLK?.LanguageDsc
			End If
		End Get
	End Property
	Public ReadOnly Property Language_LanguageDsc_Label() As String
		Get
			Language_LanguageDsc_Label = ""
			If UserGetLabelDsc("Language_LanguageDsc", Language_LanguageDsc_Label) = False Then
				Language_LanguageDsc_Label = XperiosLanguage.GetLanguageString("LanguageDsc", "Language")
			End If
		End Get
	End Property
	Public ReadOnly Property Language_LanguageDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Language_LanguageDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Add Then
						' As with SubjectDsc, Add mode hides the description until a matched
						' lookup row supplies non-empty text.
						Return If(Language_LanguageDsc = "", False, True)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)>
	Public ReadOnly Property Language_LanguageCode() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LanguageCode Value)"
			Else
				' Returns Nothing when no language lookup row is matched.
				Return Language_LanguageLK?.LanguageCode
			End If
		End Get
	End Property
	Public ReadOnly Property Language_LanguageCode_Label() As String
		Get
			Language_LanguageCode_Label = ""
			If UserGetLabelDsc("Language_LanguageCode", Language_LanguageCode_Label) = False Then
				Language_LanguageCode_Label = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
			End If
		End Get
	End Property
	Public ReadOnly Property Language_LanguageCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Language_LanguageCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Add Then
						' Add mode shows the code only when the matched row has a non-empty
						' LanguageCode.
						Return If(Language_LanguageCode = "", False, True)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Archive has label and visibility members here but no value property.
	''' </summary>
	Public ReadOnly Property Language_Archive_Label() As String
		Get
			Language_Archive_Label = ""
			If UserGetLabelDsc("Language_Archive", Language_Archive_Label) = False Then
				Language_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
		End Get
	End Property
	Public ReadOnly Property Language_Archive_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Language_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Add Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region " Public functions/properties SPECIFIC to SubjectLanguageViewModel "

	'User Code

#End Region

#Region " Public SubjectLanguageViewModel Partial Functions "

	''' <summary>
	'''  Ensure the Item Model has been loaded (Lazy loading)
	''' </summary>
	Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
		' When the model is already present, a fresh default ServerReplyContext is returned
		' without any server call.
		If ItemModel IsNot Nothing Then Return New ServerReplyContext()
		Return Await GetItemAsync()
	End Function
	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Uses the current SubjectLanguage key, which comes from the lookup row's "ID" when no
		' model is loaded yet.
		Return Await GetItemAsync(SubjectLanguage, IncludeDependantsMask)
	End Function
	Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When UpdateRequiredAsync returns False, an empty reply is returned and ItemModel is left
		' untouched.
		If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext 'Punch out
		'Get the LK Views
		If ParentCollection Is Nothing Then
			' Only a standalone item loads lookups itself; an item in a collection reads
			' LanguageLK from its parent instead.
			Me.LookupsLoaded = Await LoadLookupsAsync()
		End If

		BeforeGetItem()

		'#Region " Load ItemModel "

		Dim ReplyContext = Await (New SubjectLanguageProxy(UseMaster, False)).GetSubjectLanguageModelAsync(ID)
		' A successful reply with no model is turned into a failure carrying a "not found" error.
		' A failed reply is returned unchanged, and ItemModel is replaced only when a row is
		' found.
		If ReplyContext.Success Then
			If ReplyContext.Model Is Nothing Then
				ReplyContext.ResultInformation = ""
				ReplyContext.Success = False
				ReplyContext.ErrorContext = New ErrorContext($"SubjectLanguage with ID {ID} not found", "", "")
				Return ReplyContext.ToServerReplyContext()
			Else
				ItemModel = ReplyContext.Model
			End If
		Else
			Return ReplyContext.ToServerReplyContext()
		End If

		'#End Region

		'#Region " GET LOOKUPS "

		Dim ReplyContext2 = Await (LoadLinkedTablesAsync())

		'#End Region

		'#Region " Completed Code "

		Await AfterGetItemAsync()
		' Modified is cleared after AfterGetItemAsync, so values assigned by the load hooks do not
		' leave the item dirty.
		Me.Modified = False

		'#End Region

		'#Region " Return "

		Return ReplyContext.ToServerReplyContext()

		'#End Region
	End Function
	''' <summary>
	'''  Get the Linked tables to this list item
	''' </summary>
	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Returns an already completed, default ServerReplyContext.
		Return Await Task.FromResult(New ServerReplyContext())
	End Function

	''' <summary>
	'''  Load lookup sets from the server
	''' </summary>
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Returns a default reply, so GetItemAsync's linked-table step loads nothing for this
		' item.
		Return Await Task.FromResult(New ServerReplyContext())
	End Function

	''' <summary>
	'''  Save data
	''' </summary>
	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		'#Region " Before "

		Dim ReplyContext = Await BeforeUpdateUserCodeAsync()
		' Each stage returns the first failing context, and Modified is left unchanged whenever
		' saving stops early.
		If ReplyContext.Success = False Then Return ReplyContext

		'#End Region

		'#Region " Update "

		Dim SubjectLanguageProxy = New SubjectLanguageProxy(UseMaster, False)
		' The whole ItemModel is sent to the proxy.
		ReplyContext = Await SubjectLanguageProxy.UpdateSubjectLanguageModelAsync(ItemModel)
		If ReplyContext.Success = False Then Return ReplyContext

		'#End Region

		'#Region " Complete "

		ReplyContext = Await AfterUpdateUserCodeAsync()
		If ReplyContext.Success = False Then Return ReplyContext
		' Cleared only after both the server update and the after-update hook succeed.
		Modified = False

		'#End Region

		'#Region " Sync LK "

		Await UpdateLKDataAsync(SubjectLanguageProxy)

		'#End Region

		Return ReplyContext
	End Function
	''' <summary>
	'''  Update LK Data
	''' </summary>
	Public Async Function UpdateLKDataAsync(SubjectLanguageProxy As SubjectLanguageProxy) As Task

		'#Region " Update LK Data "

		If ItemModel.WasAddedOrModified Then
			' A new model carrying just the four values read through the getters is sent, not
			' ItemModel itself. The add-or-modify check runs first, so a row with both flags set
			' is updated rather than deleted.
			Await SubjectLanguageProxy.UpdateSubjectLanguageToSyncAsync(True, New SubjectLanguageModel With {.SubjectLanguage = SubjectLanguage, .Subject = Subject, .Language = Language, .SubjectDsc = SubjectDsc})
		ElseIf ItemModel.WasDeleted Then
			' A deleted row is removed from the sync store by its SubjectLanguage key.
			Await SubjectLanguageProxy.DeleteSubjectLanguageToSyncAsync(True, SubjectLanguage)
		End If

		'#End Region

	End Function

#End Region

#Region " Public SubjectLanguageViewModel Partial Events "

	''' <summary>
	'''  Load the lookups
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		'#Region " LoadLookups "

		If LookupsLoaded = False Then
			' The flag is set before the first await, so a second call during loading skips the
			' fetch. It stays set even when the lookup call fails, leaving an empty list rather
			' than retrying.
			LookupsLoaded = True

			' ConfigureAwait(False) lets the rest of the method continue off the caller's context,
			' so the LanguageLK assignment and notifications may be raised on a thread-pool
			' thread.
			Dim LanguageLookup = Await (New LanguageProxy(UseMaster, False)).LanguageLookupAsync("").ConfigureAwait(False)
			If LanguageLookup.Success Then
				Dim SubLK As New List(Of LKLanguageViewModel)
				For Each LKModel In LanguageLookup.ModelList
					' Each server lookup model is wrapped in its own LKLanguageViewModel.
					SubLK.Add(New LKLanguageViewModel With {.LKLanguageModel = LKModel})
				Next
				LanguageLK = SubLK
			Else
				' On failure an empty list is stored, so AvailableLanguageLK filters an empty list
				' instead of returning Nothing.
				LanguageLK = New List(Of LKLanguageViewModel)
			End If
			RaisePropertyChanged("AvailableLanguageLK")
			RaisePropertyChanged("Language_DisplayName")
		End If

		'#End Region

		Await LoadLookupsCompletedAsync()
		' The result is True whether or not the lookup fetch succeeded.
		Return True
	End Function
	'User Code

#End Region

End Class
