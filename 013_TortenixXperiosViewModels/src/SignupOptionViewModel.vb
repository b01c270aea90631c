' View model that binds one signup option record to a form and keeps a shared lookup list in step
' with it. Each of the four model fields has a value property plus label, visibility and tooltip
' companions. Getters read the full ItemModel when one is loaded, otherwise fall back to the
' lighter lookup view model held in LKViewModel, so the card can show values after only
' GetLookupItemAsync has run. GetItemAsync loads the full model through SignupOptionProxy once
' UpdateRequiredAsync agrees. SaveDataAsync wraps the server update in user-code hooks, then
' UpdateLKDataAsync pushes the result to the sync store and the on-screen lookup collection before
' AcceptAllChanges is called.
#Region " Imports "

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Tasks

#End Region

''' <summary>
''' The generic argument fixes ItemModel to SignupOptionModel, which every property getter and
''' setter below reads or writes directly.
''' </summary>
Public Class SignupOptionViewModel
	Inherits RecordCardBaseViewModel(Of SignupOptionModel)

#Region " Properties "

#Region " Model Property - SignupDsc "

	''' <summary>
	''' Getter precedence is design-mode placeholder, then ItemModel, then the lookup view model
	''' read by field name, else Nothing; the 128 limit is passed to the editor through the
	''' attribute.
	''' </summary>
	<VSEditor("tblSignupOption", "SignupDsc", maxlength:=128)>
	Public Property SignupDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(SignupDsc Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.SignupDsc
			If LKSignupOptionViewModel IsNot Nothing Then Return LKSignupOptionViewModel.GetValue(Of String)("SignupDsc")
			Return Nothing
		End Get
		Set(value As String)
			' value wont be changed if it is invalid
			If value Is Nothing Then Return
			' Without an ItemModel the assignment is dropped silently, so a card holding only
			' lookup data is effectively read-only. The old value is captured first so
			' PropertyModified receives it after ChangePropertyValue has run.
			If ItemModel IsNot Nothing Then
				Dim OrigValue As String = ItemModel.SignupDsc

				If ChangePropertyValue(ItemModel.SignupDsc, value, "SignupDsc") Then
					RaisePropertyChanged("SignupDsc")
				End If

				' PropertyModified is called even when ChangePropertyValue reports no change; only
				' the change notification is conditional.
				PropertyModified(Of String)("SignupDsc", OrigValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc fills DefName by reference and returns True when user code supplies a label;
	''' otherwise the language string keyed "SignupDsc" is used, with "Signup" as its default.
	''' </summary>
	Public ReadOnly Property SignupDsc_Label() As String
		Get
			Dim DefName As String = ""
			If Not UserGetLabelDsc("SignupDsc", DefName) Then
				DefName = XperiosLanguage.GetLanguageString("SignupDsc", "Signup")
			End If

			Return DefName

		End Get
	End Property

	''' <summary>
	''' An explicit Hide or Show from user code wins over the view mode. With Notspecified, View
	''' mode hides an empty description, and because VB treats Nothing as equal to "", an unset
	''' value is hidden too. Any other enum value falls through to False.
	''' </summary>
	Public ReadOnly Property SignupDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SignupDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case FormViewModeEnum.View
							If SignupDsc = "" Then Return False Else Return True

						Case Else
							Return True
					End Select

			End Select
			Return False

		End Get
	End Property

	Public ReadOnly Property SignupDsc_ToolTip() As String
		Get
			' A Nothing tooltip from user code also compares equal to "", so the localized default
			' replaces it.
			Dim ToolTipText As String = UserDefinedToolTip("SignupDsc")
			If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("SignupDsc_ToolTip", "Enter Signup")

			Return ToolTipText
		End Get
	End Property
#End Region

#Region " Model Property - SignupFullDsc "

	''' <summary>
	''' Follows the same read and write pattern as SignupDsc, allowing up to 4000 characters for the
	''' long text.
	''' </summary>
	<VSEditor("tblSignupOption", "SignupFullDsc", maxlength:=4000)>
	Public Property SignupFullDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(SignupFullDsc Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.SignupFullDsc
			If LKSignupOptionViewModel IsNot Nothing Then Return LKSignupOptionViewModel.GetValue(Of String)("SignupFullDsc")
			Return Nothing
		End Get
		Set(value As String)
			' value wont be changed if it is invalid
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OrigValue As String = ItemModel.SignupFullDsc

				If ChangePropertyValue(ItemModel.SignupFullDsc, value, "SignupFullDsc") Then
					RaisePropertyChanged("SignupFullDsc")
				End If

				PropertyModified(Of String)("SignupFullDsc", OrigValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property SignupFullDsc_Label() As String
		Get
			Dim DefName As String = ""
			' Same override-then-language-string lookup as the other labels, keyed "SignupFullDsc"
			' with "Signup Full" as the default.
			If Not UserGetLabelDsc("SignupFullDsc", DefName) Then
				DefName = XperiosLanguage.GetLanguageString("SignupFullDsc", "Signup Full")
			End If

			Return DefName

		End Get
	End Property

	''' <summary>
	''' In View mode an empty or Nothing long description hides the field, unless user code forces
	''' Show.
	''' </summary>
	Public ReadOnly Property SignupFullDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SignupFullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case FormViewModeEnum.View
							If SignupFullDsc = "" Then Return False Else Return True

						Case Else
							Return True
					End Select

			End Select
			Return False

		End Get
	End Property

	Public ReadOnly Property SignupFullDsc_ToolTip() As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("SignupFullDsc")
			If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("SignupFullDsc_ToolTip", "Enter Signup Full")

			Return ToolTipText
		End Get
	End Property
#End Region

#Region " Model Property - SignupOption "

	''' <summary>
	''' SignupOption is the record key. SetRecordID writes it, and UpdateLKDataAsync uses it to find
	''' the matching lookup entry.
	''' </summary>
	<VSEditor("tblSignupOption", "SignupOption")>
	Public Property SignupOption As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then Return ItemModel.SignupOption
			' The lookup model exposes the key under "ID", not under the property name used
			' elsewhere.
			If LKSignupOptionViewModel IsNot Nothing Then Return LKSignupOptionViewModel.GetValue(Of Guid)("ID")
			Return Nothing
		End Get
		Set(value As Guid)
			' Guid is a value type, so there is no Nothing guard here, unlike the string setters.
			If ItemModel IsNot Nothing Then
				Dim OrigValue As Guid = ItemModel.SignupOption

				If ChangePropertyValue(ItemModel.SignupOption, value, "SignupOption") Then
					RaisePropertyChanged("SignupOption")
				End If

				PropertyModified(Of Guid)("SignupOption", OrigValue, True)
			End If
		End Set
	End Property


	Public ReadOnly Property SignupOption_Label() As String
		Get
			Dim DefName As String = ""
			If Not UserGetLabelDsc("SignupOption", DefName) Then
				DefName = XperiosLanguage.GetLanguageString("SignupOption", "Signup Option")
			End If

			Return DefName

		End Get
	End Property


	''' <summary>
	''' Unlike the other fields, there is no View-mode emptiness check: with Notspecified the key
	''' field is always shown.
	''' </summary>
	Public ReadOnly Property SignupOption_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SignupOption")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select

			End Select
			Return False

		End Get
	End Property


	Public ReadOnly Property SignupOption_ToolTip() As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("SignupOption")
			If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("SignupOption_ToolTip", "Enter Signup Option")

			Return ToolTipText
		End Get
	End Property
#End Region

#Region " Model Property - TemplateNo "

	<VSEditor("tblSignupOption", "TemplateNo")>
	Public Property TemplateNo As Nullable(Of Int32)
		Get
			' In design mode the getter returns the constant 1, so the designer shows a numeric
			' sample.
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				If ItemModel.TemplateNo Is Nothing Then Return Nothing
				Return ItemModel.TemplateNo
			End If
			If LKSignupOptionViewModel IsNot Nothing Then Return LKSignupOptionViewModel.GetValue(Of Nullable(Of Int32))("TemplateNo")
			Return Nothing
		End Get
		Set(value As Nullable(Of Int32))
			If ItemModel IsNot Nothing Then
				Dim OrigValue As Nullable(Of Int32) = ItemModel.TemplateNo

				' TemplateNo_Visible depends on this value in View mode, so it is re-raised
				' alongside the value itself.
				If ChangePropertyValue(ItemModel.TemplateNo, value, "TemplateNo") Then
					RaisePropertyChanged("TemplateNo")
					RaisePropertyChanged("TemplateNo_Visible")
				End If

				PropertyModified(Of Nullable(Of Int32))("TemplateNo", OrigValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property TemplateNo_Label() As String
		Get
			Dim DefName As String = ""
			If Not UserGetLabelDsc("TemplateNo", DefName) Then
				DefName = XperiosLanguage.GetLanguageString("TemplateNo", "Template No")
			End If

			Return DefName

		End Get
	End Property

	Public Property TemplateNo_IsChecked As Boolean
		Get
			' The check state is derived entirely from whether TemplateNo currently holds a value.
			Return Not (TemplateNo Is Nothing)
		End Get
		Set(value As Boolean)
			Dim OrigValue As Boolean = Not (TemplateNo Is Nothing)

			RaisePropertyChanged("TemplateNo_IsChecked")
			RaisePropertyChanged("TemplateNo_Visible")

			PropertyModified(Of Boolean)("TemplateNo_IsChecked", OrigValue, True)
		End Set
	End Property

	Public ReadOnly Property TemplateNo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TemplateNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case FormViewModeEnum.View
							' Example: TemplateNo = 0 compares True and hides the field.
							' TemplateNo = Nothing makes the comparison Nothing, which If treats
							' as False, so the Else branch returns True.
							If TemplateNo = 0 Then Return False Else Return True

						Case Else
							Return True
					End Select

			End Select
			Return False

		End Get
	End Property

	Public ReadOnly Property TemplateNo_ToolTip() As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("TemplateNo")
			' User tooltip first, falling back to the localized "Enter Template No".
			If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("TemplateNo_ToolTip", "Enter Template No")

			Return ToolTipText
		End Get
	End Property
#End Region

#Region " Foreign Abbreviation Property "

	''' <summary>
	''' Uses the base GetAbbrv first. If that is empty, it derives an abbreviation from DisplayName
	''' when no lookup exists, otherwise it takes the lookup's own AbbrvDsc.
	''' </summary>
	Public ReadOnly Property AbbrvDsc() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "AB"
			Dim Abbr As String = GetAbbrv()
			If Abbr = "" Then
				If LKViewModel Is Nothing Then
					Abbr = CoreFunctions.GetAbbreviation(DisplayName)
				Else
					Abbr = LKViewModel.AbbrvDsc
				End If
			End If
			Return Abbr
		End Get
	End Property
#End Region

#Region " Foreign Description Property "

	''' <summary>
	''' The base GetDisplayName result wins. The fallback is SignupDsc when no lookup view model
	''' exists, or the lookup's DisplayName when one does.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName() As String
		Get
			Dim strDisplayName As String = GetDisplayName()


			If strDisplayName = "" Then
				If LKViewModel Is Nothing Then
					strDisplayName = If(Me.SignupDsc Is Nothing, "", Me.SignupDsc)
					' An unsaved added record with no description still gets a non-empty caption.
					If strDisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
						strDisplayName = "Adding New Record"
					End If
				Else
					strDisplayName = LKViewModel.DisplayName
				End If
			End If

			Return strDisplayName

		End Get
	End Property
#End Region

#Region " Code Generated View Model Collection Properties "

	''' <summary>
	''' Get the view model for the code table 
	''' </summary>
	Public ReadOnly Property LKSignupOptionViewModel() As LKSignupOptionViewModel
		Get
			' Typed view of the base LKViewModel; every lookup fallback in the getters above goes
			' through this property.
			Return LKViewModel
		End Get
	End Property

#End Region

#Region " Discovered Parent Extract View Model "

	''' <summary>
	''' Filled by SetParentExtractViewModel.
	''' </summary>
	Private Property ParentExtractViewModel As SignupOptionViewModel

#End Region

#End Region

#Region " Constructors "

	''' <summary>
	''' This overload sets no root or parent and does not call InitialiseViewModel.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' This constructor must be used by all child viewmodels
	''' </summary>
	''' <param name="RootViewModel">The root view model</param>
	''' <param name="ParentViewModel">The parent view model (null if root view model)</param>
	''' <param name="ComplexViewModel">The view model type flag</param>
	''' <remarks>The complex view model flag should be set when the DataProxy class associated with the view model is marked as being a complex view model in the Entity designer</remarks>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
		MyBase.New()
		' Root, parent and the complex flag are all assigned before InitialiseViewModel, so
		' initialisation can rely on them.
		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = ComplexViewModel
		' Perform generic initialisation
		InitialiseViewModel()
	End Sub

#End Region

#Region " Code Generated Default Combo Value Functions "


	''' <summary>
	''' Sets local lookup values
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function SetLookupValues() As Boolean

		' This record has no local lookup values to set, so it reports success immediately.
		Return True

	End Function
#End Region

#Region " Discover Parent"

	Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
		Me.ParentExtractViewModel = ParentExtractViewModel
	End Sub
#End Region

#Region " Code Generated Clear Dependency Collection Functions "


	''' <summary>
	''' No dependency collections exist for this record, so there is nothing to clear.
	''' </summary>
	Protected Overrides Sub ClearDependencyLists()

	End Sub

#End Region

#Region " Code Generated Public Interface Functions "

	Public Overrides Sub SetRecordID(ID As Guid)
		' The assignment goes through the property setter, so it only takes effect once an
		' ItemModel exists, and it triggers change tracking.
		Me.SignupOption = ID
	End Sub

	Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
		' The ID is stored first because the overload below reads Me.ID for the server call.
		Me.ID = ID

		Return Await GetItemAsync(IncludeDependantsMask)

	End Function

	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)

		Me.IncludeDependantsMask = IncludeDependantsMask

		' When no update is needed, an empty ServerReplyContext is returned without any server
		' call.
		Dim bRequiresUpdate As Boolean = Await UpdateRequiredAsync()

		If bRequiresUpdate Then
			' Load unloaded lookup collections if there are any
			LookupsLoaded = Await LoadLookupsAsync()

			BeforeGetItem()

			Dim ModelReply As ServerModelReplyContext(Of SignupOptionModel) = Await (New SignupOptionProxy(UseMaster, False)).GetSignupOptionModelAsync(Me.ID)

			If ModelReply.Success Then

				' A successful reply with no model is turned into a failure carrying a not-found
				' message, and returns before Modified is reset.
				If ModelReply.Model Is Nothing Then
					ModelReply.ResultInformation = ""
					ModelReply.Success = False
					ModelReply.ErrorContext = New ErrorContext(String.Format("SignupOption with ID {0} not found", Me.ID), "", "")
					Return ModelReply.ToServerReplyContext()
				Else
					' ItemModel is set before LoadLinkedTablesAsync and AfterGetItemAsync so that
					' both see the new record.
					ItemModel = ModelReply.Model

					Await LoadLinkedTablesAsync()
					Await AfterGetItemAsync()

				End If
				'	Turn off the modified flag
				Modified = False
			End If

			Return ModelReply.ToServerReplyContext()

		End If

		Return New ServerReplyContext()

	End Function

#End Region

#Region " Code Generated Lookup Table Loading Function "


	Public Overrides Async Function GetLookupItemAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

		' The lookup is fetched only once. Later calls return an empty reply, and the Using block
		' disposes the proxy after the call.
		If LKViewModel Is Nothing Then

			Using SignupOptionProxy As New SignupOptionProxy(UseMaster, False)

				Dim LKModelReply As ServerLKModelReplyContext(Of LKSignupOptionModel) = Await SignupOptionProxy.SignupOptionLookupItemAsync(Me.ID)

				If LKModelReply.Success Then

					' On failure LKViewModel stays Nothing, so a later call will retry the fetch.
					LKViewModel = New LKSignupOptionViewModel With {.LKSignupOptionModel = LKModelReply.Model}

					Await LoadLookupsAsync()

				End If

				Return LKModelReply

			End Using

		End If

		Return New ServerReplyContext

	End Function

#End Region

#Region " Code Generated linked table loading Function "


	Protected Overrides Async Function LoadLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

		' This record has no linked tables, so an already completed empty reply is returned.
		Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

	End Function

#End Region

#Region " Code Generated Update Function "


	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

		Dim ServerReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

		If ServerReply.Success Then

			' Get a proxy object tied to the service reference
			Dim SignupOptionProxy As New SignupOptionProxy(UseMaster, False)

			' An unchanged model skips the server update, but AfterUpdateProcessUserCodeAsync
			' still runs when the first hook succeeded.
			If ItemModel.IsAddedOrModifiedOrDeleted Then

				ServerReply = Await BeforeUpdateUserCodeAsync()
				' One stage and one unit of progress are counted per server update.
				UpdateStages += 1.0
				ServerReply = Await SignupOptionProxy.UpdateSignupOptionModelAsync(ItemModel)
				UpdateProgress += 1.0
				If ServerReply.Success Then

					ServerReply = Await AfterUpdateUserCodeAsync()
					If ServerReply.Success Then
						' Turn off the modified flag
						Modified = False
						' Update Lookups
						Dim LKSignupOptionViewModelCollection As LKSignupOptionViewModelCollection = Nothing
						' The shared lookup collection is used only when the current display
						' container holds signup lookups. Otherwise Nothing is passed, and only
						' the server sync happens.
						If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKSignupOptionViewModelCollection Then
							LKSignupOptionViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKSignupOptionViewModelCollection)
						End If
						Await UpdateLKDataAsync(SignupOptionProxy, LKSignupOptionViewModelCollection)
						If LKSignupOptionViewModelCollection IsNot Nothing Then LKSignupOptionViewModelCollection.RefreshLookupList()
						RaisePropertyChanged("LKViewModel")

						'	Accept all changes  
						ItemModel.AcceptAllChanges()

					End If
				End If
			End If

			If ServerReply.Success Then

				' Lets tell the user code that we have completed the update
				ServerReply = Await AfterUpdateProcessUserCodeAsync()

			End If
		End If

		Return ServerReply

	End Function


	''' <summary>
	''' Updates the LK  view model data when the view model is updated by this user.
	''' </summary>
	''' <param name="SignupOptionProxy">The proxy used for server calls</param>
	''' <param name="LKSignupOptionViewModelCollection">The collection view model containing a list of lookup view models</param>
	Public Async Function UpdateLKDataAsync(ByVal SignupOptionProxy As SignupOptionProxy, ByVal LKSignupOptionViewModelCollection As LKSignupOptionViewModelCollection) As Task

		' Builds a fresh model from the current property values plus Archive and sends it to the
		' sync store. It then re-fetches the lookup item by key to refresh the shared list. The
		' early Return keeps the delete branch from running.
		If ItemModel.WasAddedOrModified Then
			'  Updating LK with changes if any
			Dim LKodelReplySignupOption As New SignupOptionModel With {.SignupOption = SignupOption,
				.SignupDsc = SignupDsc,
				.SignupFullDsc = SignupFullDsc,
				.TemplateNo = TemplateNo}
			LKodelReplySignupOption.Archive = Archive

			Dim ServerReply As ServerReplyContext = Await SignupOptionProxy.UpdateSignupOptionToSyncAsync(True, LKodelReplySignupOption)

			If LKSignupOptionViewModelCollection IsNot Nothing Then

				Dim ModelReply As ServerLKModelReplyContext(Of LKSignupOptionModel) = Await SignupOptionProxy.SignupOptionLookupItemAsync(Me.SignupOption)

				If ModelReply.Success AndAlso ModelReply.Model IsNot Nothing Then

					Dim LKSignupOptionModelVar As LKSignupOptionModel = ModelReply.Model

					If ItemModel.WasAdded Then

						' When VMLK is Nothing the list has not been loaded yet, so the new item
						' is not added.
						If LKSignupOptionViewModelCollection.VMLK Is Nothing Then
							'	Do nothing 
						Else
							' This is a newly added item
							' In the case of a newly added item, load the item in.
							'	Note: it has been retreived from sql server so no need to save it again

							Dim SignupOptionViewModel As New LKSignupOptionViewModel With {.LKSignupOptionModel = LKSignupOptionModelVar}
							LKSignupOptionViewModelCollection.VMLK.Add(SignupOptionViewModel)

							Await LKSignupOptionViewModelCollection.SetCurrentLKViewModelAsync(SignupOptionViewModel)

						End If

					ElseIf LKSignupOptionViewModelCollection IsNot Nothing AndAlso LKSignupOptionViewModelCollection.VMLK IsNot Nothing Then
						' Record has been modified,
						' Find it and modify the description
						Dim OriginalViewModel As LKSignupOptionViewModel = LKSignupOptionViewModelCollection.VMLK.Where(Function(x) x.ID = Me.SignupOption).FirstOrDefault
						' For a modified record, the matching entry is found by ID and given the
						' refreshed lookup model in place.
						If OriginalViewModel IsNot Nothing Then OriginalViewModel.LKSignupOptionModel = LKSignupOptionModelVar
					End If
				End If
			End If

			Return
		End If

		' For a deleted record, the entry is removed from the shared list first. The current item
		' is then cleared if the filtered list is empty, or the selection is reset with -1, before
		' the delete is sent to the sync store.
		If ItemModel.WasDeleted Then

			Dim OriginalViewModel As LKSignupOptionViewModel = Nothing
			If LKSignupOptionViewModelCollection IsNot Nothing Then
				OriginalViewModel = LKSignupOptionViewModelCollection.VMLK.Where(Function(x) x.ID = Me.SignupOption).FirstOrDefault
				Dim temp = OriginalViewModel.LKSignupOptionModel
				LKSignupOptionViewModelCollection.VMLK.Remove(OriginalViewModel)
				If LKSignupOptionViewModelCollection.VMFilteredLK.Count = 0 Then
					Await LKSignupOptionViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
				Else
					Await LKSignupOptionViewModelCollection.SetSelectedAsync(-1)
				End If
			End If

			Dim ServerReply As ServerReplyContext = Await SignupOptionProxy.DeleteSignupOptionToSyncAsync(True, Me.SignupOption)
		End If

	End Function

#End Region

#Region " Code Generated Maintain Lookup Tables "

	''' <summary>
	''' This function updates the lookup view model data 
	''' </summary>
	''' <param name="SignupOptionProxy"></param>
	''' <returns></returns>
	Public Async Function UpdateLKDataAsync(ByVal SignupOptionProxy As SignupOptionProxy) As Task

		If ItemModel.WasAddedOrModified Then
			'  Updating LK with changes if any
			Dim LKodelReplySignupOption As New SignupOptionModel With {.SignupOption = SignupOption,
				.SignupDsc = SignupDsc,
				.SignupFullDsc = SignupFullDsc,
				.TemplateNo = TemplateNo}
			LKodelReplySignupOption.Archive = Archive

			Dim ServerReply As ServerReplyContext = Await SignupOptionProxy.UpdateSignupOptionToSyncAsync(True, LKodelReplySignupOption)

			Return
		End If

		If ItemModel.WasDeleted Then

			Dim ServerReply As ServerReplyContext = Await SignupOptionProxy.DeleteSignupOptionToSyncAsync(True, Me.SignupOption)

		End If

	End Function

#End Region

#Region " Code Generated Lookup Table Loading Region "

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		' There are no lookup collections to load, so the flag is set and True is returned.
		' GetItemAsync stores this result back into LookupsLoaded.
		LookupsLoaded = True

		Return Await Task.FromResult(Of Boolean)(True)

	End Function

#End Region

End Class

#Region " //[CustomFunctions] Begin Custom "


#End Region
