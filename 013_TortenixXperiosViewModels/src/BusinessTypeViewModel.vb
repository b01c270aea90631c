Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class BusinessTypeViewModel
	Inherits RecordCardBaseViewModel(Of BusinessTypeModel)

#Region "Properties"

	''' <summary>
	''' Sorted by display text rather than enum value, and rebuilt on every read.
	''' </summary>
	Public ReadOnly Property BusinessTypeCategoryEnums As IEnumerable(Of KeyValuePair(Of BusinessTypeModel.BusinessTypeCategoryEnum, String))
		Get
			Dim lst = CoreFunctions.GetEnumList(Of BusinessTypeModel.BusinessTypeCategoryEnum)
			Return lst.OrderBy(Function(x) x.Value)
		End Get
	End Property

	Public Property SelectedBusinessTypeCategory As KeyValuePair(Of BusinessTypeModel.BusinessTypeCategoryEnum, String)
		Get
			' The match is on the integer value; when the category is Nothing or has no enum
			' member, the default pair is returned.
			Return Me.BusinessTypeCategoryEnums.Where(Function(x) CInt(x.Key) = Me.BusinessTypeCategory).FirstOrDefault
		End Get
		Set(value As KeyValuePair(Of BusinessTypeModel.BusinessTypeCategoryEnum, String))
			' Setting through BusinessTypeCategory keeps change tracking and notifications in
			' one place.
			Me.BusinessTypeCategory = CInt(value.Key)
		End Set
	End Property

#End Region

#Region "ViewModel Properties"

	<VSEditor("tblBusinessType", "BusinessType")>
	Public Property BusinessType As Guid
		Get
			' Values come from design mode first, then the full item, then the lookup entry;
			' the lookup entry is read by its "ID" column, not by the property name.
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Me.ItemModel IsNot Nothing Then
				Return Me.ItemModel.BusinessType
			ElseIf Me.LKBusinessTypeViewModel IsNot Nothing Then
				Return Me.LKBusinessTypeViewModel.GetValue(Of Guid)("ID")
			Else
				Return Nothing
			End If
		End Get

		Set(value As Guid)
			' Guid is the primary Key and should never be set via a value directly
			If Me.ItemModel IsNot Nothing Then
				Dim previousID As Guid = Me.ItemModel.BusinessType
				If Me.ChangePropertyValue(Me.ItemModel.BusinessType, value, NameOf(BusinessType)) Then
					Me.RaisePropertyChanged(NameOf(BusinessType))
				End If
				' The modification is reported with the prior value whether or not
				' ChangePropertyValue saw a change.
				PropertyModified(NameOf(BusinessType), previousID, True)
			End If
		End Set
	End Property
	Public ReadOnly Property BusinessType_Label As String
		Get
			Dim userLabel As String = ""
			If UserGetLabelDsc(NameOf(BusinessType), userLabel) = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(BusinessType), "Business Type")
			End If
			Return userLabel
		End Get
	End Property
	Public ReadOnly Property BusinessType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(BusinessType))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Both branches return True, so an unspecified setting shows the field in
					' every view mode.
					Select Case Me.ViewMode
						Case ViewModeEnum.FormView, ViewModeEnum.GridView
							Return True
						Case Else
							Return True
					End Select
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessType_ToolTip As String
		Get
			Dim userToolTip As String = Me.UserDefinedToolTip(NameOf(BusinessType))
			' An empty user tooltip falls back to the language string looked up under the
			' _ToolTip name.
			If userToolTip = "" Then
				Return XperiosLanguage.GetLanguageString(NameOf(BusinessType_ToolTip), "Enter Business Type")
			End If
			Return userToolTip
		End Get
	End Property

	Public ReadOnly Property BusinessTypeCategory_Formatted As String
		Get
			Dim userValue As String = ""
			If Me.UserGetFormattedValue(NameOf(BusinessTypeCategory), userValue) = False Then
				' These fixed English names apply only when user code supplies no formatted
				' value; Nothing or an unknown value gives an empty string.
				Select Case Me.BusinessTypeCategory
					Case BusinessTypeModel.BusinessTypeCategoryEnum.School
						Return "School"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.Charity
						Return "Charity"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.Business
						Return "Business"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.College
						Return "College"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.Conservatoire
						Return "Conservatoire"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.Choir
						Return "Choir"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.Club
						Return "Club"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.Group
						Return "Group"
					Case BusinessTypeModel.BusinessTypeCategoryEnum.Orchestra
						Return "Orchestra"
					Case Else
						Return ""
				End Select
			End If
			Return userValue
		End Get
	End Property
	<VSEditor("tblBusinessType", "BusinessTypeCategory")>
	Public Property BusinessTypeCategory As Integer?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return 1
			ElseIf Me.ItemModel IsNot Nothing Then
				Return Me.ItemModel.BusinessTypeCategory
			ElseIf Me.LKBusinessTypeViewModel IsNot Nothing Then
				Return Me.LKBusinessTypeViewModel.GetValue(Of Integer?)(NameOf(BusinessTypeCategory))
			Else
				Return 0
			End If
		End Get

		Set(value As Integer?)
			' Nothing is ignored, so the category cannot be cleared through this setter.
			If value Is Nothing Then Return
			If Me.ItemModel IsNot Nothing Then
				Dim previousValue As Integer? = Me.ItemModel.BusinessTypeCategory
				If Me.ChangePropertyValue(Me.ItemModel.BusinessTypeCategory, value.Value, NameOf(BusinessTypeCategory)) Then
					Me.RaisePropertyChanged(NameOf(BusinessTypeCategory))
					' The formatted text depends on the category, so both notifications are
					' raised together.
					Me.RaisePropertyChanged(NameOf(BusinessTypeCategory_Formatted))
				End If
				PropertyModified(NameOf(BusinessTypeCategory), previousValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property BusinessTypeCategory_Label As String
		Get
			Dim userLabel As String = ""
			If UserGetLabelDsc(NameOf(BusinessTypeCategory), userLabel) = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(BusinessTypeCategory), "Business Type Category")
			End If
			Return userLabel
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(BusinessTypeCategory))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.FormView
							' In form view the category is hidden while it is 0, which is also
							' what the getter returns when there is neither an item nor a
							' lookup entry.
							Select Case Me.BusinessTypeCategory
								Case 0
									Return False
								Case Else
									Return True
							End Select
						Case Else
							Return True
					End Select
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property BusinessTypeCategory_School_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_School")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Charity_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_Charity")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Business_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_Business")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_College_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_College")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Conservatoire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_Conservatoire")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Choir_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_Choir")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Club_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_Club")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Group_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_Group")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_Orchestra_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessTypeCategory_Orchestra")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeCategory_ToolTip As String
		Get
			Dim userToolTip As String = Me.UserDefinedToolTip(NameOf(BusinessTypeCategory))
			If userToolTip = "" Then
				Return XperiosLanguage.GetLanguageString(NameOf(BusinessTypeCategory_ToolTip), "Enter Business Type Category")
			End If
			Return userToolTip
		End Get
	End Property
	<VSEditor("tblBusinessType", "BusinessTypeDsc", MaxLength:=30)>
	Public Property BusinessTypeDsc As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(BusinessTypeDsc Value)"
			ElseIf Me.ItemModel IsNot Nothing Then
				Return Me.ItemModel.BusinessTypeDsc
			ElseIf Me.LKBusinessTypeViewModel IsNot Nothing Then
				Return Me.LKBusinessTypeViewModel.GetValue(Of String)(NameOf(BusinessTypeDsc))
			Else
				Return Nothing
			End If
		End Get

		Set(value As String)
			' Nothing is ignored, so the description cannot be cleared through this setter.
			If value Is Nothing Then Return
			If Me.ItemModel IsNot Nothing Then
				Dim previousValue As String = Me.ItemModel.BusinessTypeDsc
				If Me.ChangePropertyValue(Me.ItemModel.BusinessTypeDsc, value, NameOf(BusinessTypeDsc)) Then
					Me.RaisePropertyChanged(NameOf(BusinessTypeDsc))
				End If
				PropertyModified(NameOf(BusinessTypeDsc), previousValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property BusinessTypeDsc_Label As String
		Get
			Dim userLabel As String = ""
			If UserGetLabelDsc(NameOf(BusinessTypeDsc), userLabel) = False Then
				' The default text matches the key field's label, but it is looked up under a
				' different name, so the two can be translated apart.
				Return XperiosLanguage.GetLanguageString(NameOf(BusinessTypeDsc), "Business Type")
			End If
			Return userLabel
		End Get
	End Property
	Public ReadOnly Property BusinessTypeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(BusinessTypeDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.FormView
							' In form view an empty description hides the field; in Visual
							' Basic, Nothing also compares equal to "".
							If Me.BusinessTypeDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					' Should not be able to get here however should the visibillity not be sent back in one of the above options hide the control
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property BusinessTypeDsc_ToolTip As String
		Get
			Dim userToolTip As String = Me.UserDefinedToolTip(NameOf(BusinessTypeDsc))
			If userToolTip = "" Then
				Return XperiosLanguage.GetLanguageString(NameOf(BusinessTypeDsc_ToolTip), "Enter Business Type")
			End If
			Return userToolTip
		End Get
	End Property
	Public ReadOnly Property AbbrvDsc As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "AB"
			End If

			' User code wins; otherwise the abbreviation comes from the lookup entry, or is
			' derived from DisplayName when there is none.
			Dim abbr As String = Me.GetAbbrv()
			If abbr = "" Then
				If Me.LKViewModel Is Nothing Then
					abbr = CoreFunctions.GetAbbreviation(Me.DisplayName)
				Else
					abbr = Me.LKViewModel.AbbrvDsc
				End If
			End If

			Return abbr

		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' User code wins, then the lookup entry's name, then the description; an added
			' item with no description shows "Adding New Record", and anything else gives an
			' empty string.
			Dim dispName As String = Me.GetDisplayName

			If dispName = "" Then
				If Me.LKViewModel Is Nothing Then
					dispName = If(Me.BusinessTypeDsc Is Nothing, "", Me.BusinessTypeDsc)

					If dispName = "" Then
						If Me.ItemModel IsNot Nothing Then
							If Me.ItemModel.IsAdded Then
								dispName = "Adding New Record"
							End If
						End If
					End If
				Else
					dispName = Me.LKViewModel.DisplayName
				End If
			End If

			Return dispName

		End Get
	End Property
	Public ReadOnly Property LKBusinessTypeViewModel As LKBusinessTypeViewModel
		Get
			' CType passes Nothing through but throws InvalidCastException when LKViewModel
			' holds another lookup type.
			Return CType(Me.LKViewModel, LKBusinessTypeViewModel)
		End Get
	End Property

	Private Property ParentExtractViewModel As BusinessTypeViewModel
#End Region


#Region "Constructors"

	Public Sub New()
		MyBase.New()


	End Sub


	Public Sub New(RootViewModel As IUpdateableViewModel,
					ParentViewModel As IUpdateableViewModel,
					Optional ComplexViewModel As Boolean = True)
		' When morphed all BaseViewModel are associated as BaseViewModel by the ConsoleViewModel before initialisation which sets this property
		' Once morphed the types are known and are handled by their ViewModels
		Me.SetRootViewModel(RootViewModel)
		' Parent and complex flag are set before InitialiseViewModel so initialisation can use
		' them.
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = ComplexViewModel

		' Each Morphed class must be initialised. This is not raised automatically by the ConsoleViewModel. This ensures that all the 
		' controls are present prior to the initialisation being called allowing the AddHandler to access the control ICommands if needed
		Me.InitialiseViewModel()

	End Sub


#End Region


	''' <summary>
	''' Returning True lets the default lookup action run.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		' Return false to suppress default lookup action

		' Set local lookups for all lookup proterties in the ExtractViewModel requiring values from the ParentExtractViewModel

		Return True

	End Function


	Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
		' CType throws InvalidCastException unless the parent is a BusinessTypeViewModel.
		Me.ParentExtractViewModel = CType(ParentExtractViewModel, BusinessTypeViewModel)

	End Sub

	Protected Overrides Sub ClearDependencyLists()
		' Remove all Dependency Lists in the ExtractViewModel and refresh the controls
	End Sub

	' All Classes should implement SetRecordID - This should sets the ID and any other GUID keys
	Public Overrides Sub SetRecordID(ID As Guid)
		' Set the ID's
		Me.BusinessType = ID

	End Sub

	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' In a create enviroment the record may not exist so you cannot look up the guid value that corrosponds to a guid pass as a parameter
		' It is unlikely that the guid created on the server will be known to the client 
		Me.ID = ID

		' The ID is stored first because the overload below reads Me.ID.
		Return Await Me.GetItemAsync(IncludeDependantsMask)

	End Function

	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		Me.IncludeDependantsMask = IncludeDependantsMask
		Dim Result As ServerModelReplyContext(Of BusinessTypeModel) = Nothing

		' Initialisation is performed in several steps allowing regular UI updates
		' If a sub function to retrieve the data then ensure all data is placed into
		' Lookup Extract Models before Loading the Lookups via LoadLookupsAsync()
		' then push the collected data in the Extract Models to the VM properties

		If Await Me.UpdateRequiredAsync() = False Then
			' When no update is required an empty reply is returned and ItemModel is left as
			' it was.
			Return New ServerReplyContext
		End If

		' Lookups are loaded before the item is fetched so lookup values are in place when the
		' item's properties are pushed to the view.
		Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Dim proxy As New BusinessTypeProxy(Me.UseMaster, False)

		Me.BeforeGetItem()

		Result = Await proxy.GetBusinessTypeModelAsync(Me.ID)

		If Result.Success = True Then

			' A successful call that returns no model is turned into a failure with a
			' not-found error, so callers never get a success without an item.
			If Result.Model Is Nothing Then
				Result.ResultInformation = ""
				Result.Success = False
				Result.ErrorContext = New ErrorContext($"BusinessType with ID {Me.ID} not found", "", "")
				Return Result.ToServerReplyContext

			End If

			Me.ItemModel = Result.Model

			' Linked tables and the after-get hook run before Modified is cleared, so values
			' they set do not leave the record marked as changed.
			Await Me.LoadLinkedTablesAsync

			Await Me.AfterGetItemAsync

			' All data is available in the extract View Model and access to data
			' for LookupExtractViewModel should be retrieved via Me.ParentExtractViewModel

			Me.Modified = False

		End If

		Return Result.ToServerReplyContext

	End Function

	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
		' Load data required for narrow search list use the following as a guide replacing BusinessTypeModel and LKBusinessTypeModel with the correct model for this VM

		Dim Result As ServerLKModelReplyContext(Of LKBusinessTypeModel)

		' Get the LK Record
		If Me.LKViewModel Is Nothing Then

			' The lookup entry is fetched only once; when LKViewModel is already set an empty
			' reply is returned.
			Using proxy = New BusinessTypeProxy(Me.UseMaster, False)

				Result = Await proxy.BusinessTypeLookupItemAsync(Me.ID)

				If Result.Success = True Then
					Me.LKViewModel = New LKBusinessTypeViewModel With {.LKBusinessTypeModel = Result.Model}
					Await Me.LoadLookupsAsync()

				End If

				' The server result is returned whether or not it succeeded; on failure
				' LKViewModel stays Nothing.
				Return Result

			End Using

		End If

		' Return an empty ServerReply Success
		Return New ServerReplyContext

	End Function


	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		Return Await Task.FromResult(New ServerReplyContext)
	End Function

	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		' User code can stop the save here, before anything is sent to the server.
		Dim result As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync()

		If result.Success = False Then
			Return result
		End If

		Dim proxy = New BusinessTypeProxy(Me.UseMaster, False)


		' Nothing is sent to the server when the item is unchanged; result then still holds
		' the pre-process user code result, so the after-process hook below still runs.
		If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
			result = Await Me.BeforeUpdateUserCodeAsync
			If result.Success = False Then Return result
			' The stage counter goes up before the server call and the progress counter after
			' it.
			Me.UpdateStages += 1

			result = Await proxy.UpdateBusinessTypeModelAsync(Me.ItemModel)
			Me.UpdateProgress += 1

			If result.Success = True Then
				result = Await Me.AfterUpdateUserCodeAsync
				If result.Success = True Then
					Me.Modified = False

					' Update any lookup in the LKViewCollection list if the ViewCollection type matches the Model type

					Dim LKVC As LKBusinessTypeViewModelCollection = Nothing
					' The local lookup list is updated only when the display container
					' currently holds a business type lookup collection; otherwise LKVC stays
					' Nothing and only the server sync copy is written.
					If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKBusinessTypeViewModelCollection Then
						LKVC = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKBusinessTypeViewModelCollection)
					End If
					' Update the LK Database on the server
					Await Me.UpdateLKDataAsync(proxy, LKVC)

					' The refresh comes after UpdateLKDataAsync so the list shows the entry it
					' added or replaced.
					If LKVC IsNot Nothing Then
						LKVC.RefreshLookupList()
					End If

					Me.RaisePropertyChanged("LKViewModel")

					' Accept any changes in the ItemModel object to ensure only properties are saved if the SaveDataAsyc(true) until properties are actually changed
					Me.ItemModel.AcceptAllChanges()

				End If

			End If

		End If

		' The after-process hook runs only when every earlier step succeeded.
		If result.Success = True Then
			result = Await Me.AfterUpdateProcessUserCodeAsync
		End If
		Return result

	End Function

	' This function should implement changes to the LK Database of synchronised information
	' This will be inisialised by the Client application as a separate an additional step when posting updates to the Server

	Public Async Function UpdateLKDataAsync(BusinessTypeProxy As BusinessTypeProxy, LKBusinessTypeViewModelCollection As LKBusinessTypeViewModelCollection) As Task

		' Update the BusinessTypeModel record in the LKBusinessTypeModel
		If Me.ItemModel.WasAddedOrModified Then
			' The sync copy carries only the key, description, category and archive flag.
			Dim LKModel As New BusinessTypeModel With {.BusinessType = Me.BusinessType, .BusinessTypeDsc = Me.BusinessTypeDsc}
			LKModel.BusinessTypeCategory = Me.BusinessTypeCategory
			LKModel.Archive = Me.Archive
			Await BusinessTypeProxy.UpdateBusinessTypeToSyncAsync(True, LKModel)

			If LKBusinessTypeViewModelCollection IsNot Nothing Then
				' The lookup entry is read back from the server so the local list holds the
				' server's version rather than a copy built from this view model.
				Dim Result = Await BusinessTypeProxy.BusinessTypeLookupItemAsync(Me.BusinessType)

				If Result.Success = True Then
					If Result.Model IsNot Nothing Then
						Dim mdl = Result.Model
						' An added record is appended to the list and made current; a modified
						' one replaces the model of the entry with the same key, and nothing
						' changes when no entry matches.
						If Me.ItemModel.WasAdded = True Then
							' Check if it already exists in the VMLK collection. This should not happen but check anyway
							If LKBusinessTypeViewModelCollection.VMLK IsNot Nothing Then
								Dim vmlk As New LKBusinessTypeViewModel With {.LKBusinessTypeModel = mdl}
								LKBusinessTypeViewModelCollection.VMLK.Add(vmlk)
								Await LKBusinessTypeViewModelCollection.SetCurrentLKViewModelAsync(vmlk)
							End If

						Else

							If LKBusinessTypeViewModelCollection IsNot Nothing AndAlso LKBusinessTypeViewModelCollection.VMLK IsNot Nothing Then
								Dim VMLKmdl = LKBusinessTypeViewModelCollection.VMLK.Where(Function(x) x.ID = Me.BusinessType).FirstOrDefault
								If VMLKmdl IsNot Nothing Then
									VMLKmdl.LKBusinessTypeModel = mdl
								End If

							End If

						End If

					End If

				End If

			End If

		ElseIf Me.ItemModel.WasDeleted Then

			Dim vmlk As LKBusinessTypeViewModel = Nothing

			If LKBusinessTypeViewModelCollection IsNot Nothing Then
				vmlk = LKBusinessTypeViewModelCollection.VMLK.Where(Function(x) x.ID = Me.BusinessType).FirstOrDefault
				Dim LK = If(vmlk Is Nothing, Nothing, vmlk.LKBusinessTypeModel)

				LKBusinessTypeViewModelCollection.VMLK.Remove(vmlk)

				' When the filtered list is left empty the current entry is cleared; otherwise
				' the selection is reset to -1.
				If LKBusinessTypeViewModelCollection.VMFilteredLK.Count = 0 Then
					Await LKBusinessTypeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
				Else
					Await LKBusinessTypeViewModelCollection.SetSelectedAsync(-1)
				End If

			End If

			' Update the BusinessTypeModel record in the LKBusinessTypeModel
			Await BusinessTypeProxy.DeleteBusinessTypeToSyncAsync(True, Me.BusinessType)

		End If

	End Function


	''' <summary>
	''' This overload only writes the sync copy on the server and leaves any local lookup list
	''' untouched.
	''' </summary>
	Public Async Function UpdateLKDataAsync(BusinessTypeProxy As BusinessTypeProxy) As Task

		If Me.ItemModel.WasAddedOrModified Then
			Dim LKModel As New BusinessTypeModel With {.BusinessType = Me.BusinessType, .BusinessTypeDsc = Me.BusinessTypeDsc}
			LKModel.BusinessTypeCategory = Me.BusinessTypeCategory
			LKModel.Archive = Me.Archive
			Await BusinessTypeProxy.UpdateBusinessTypeToSyncAsync(True, LKModel)

		ElseIf Me.ItemModel.WasDeleted Then

			' Update the BusinessTypeModel record in the LKBusinessTypeModel
			Await BusinessTypeProxy.DeleteBusinessTypeToSyncAsync(True, Me.BusinessType)

		End If

	End Function


	''' <summary>
	''' There are no lookups to fetch, so loading always reports success.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		Me.LookupsLoaded = True
		Return Await Task.FromResult(True)

	End Function

End Class
