' Presents one task-result record to a bound record-card view. Each field property reads from the
' loaded TaskResultModel and falls back to the lookup summary in LKTaskResultViewModel. Writes go
' back through ChangePropertyValue and PropertyModified, and companion _Label, _Visible and
' _ToolTip properties let user display settings override captions, visibility and hints, with
' coded defaults otherwise. GetItem loads the full model through TaskResultProxy, GetLookupItem
' loads only the lookup form, and Save sends changes, pushes a sync copy and keeps the console's
' lookup collection in step. The field setters write straight into ItemModel, so a record must be
' loaded or assigned before any of them, including SetRecordID, is used.
Option Strict Off
Imports System
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

''' <summary>
''' The generic base is closed over TaskResultModel, so ItemModel here is the full editable record,
''' while LKViewModel holds the smaller lookup form kept in lookup collections; getters prefer the
''' full record so an edited value wins over the lookup copy.
''' </summary>
Public Class TaskResultViewModel
	Inherits RecordCardBaseViewModel(Of TaskResultModel)

#Region "View Model Properties"

	''' <summary>
	''' Record key. When only the lookup view model is present, the key is read from its ID entry
	''' rather than from an entry named TaskResult.
	''' </summary>
	<VSEditor("tblTaskResult", "TaskResult")> 
	Public Property TaskResult As System.Guid
           Get
               If Bootstrapper.isDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.TaskResult
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of Guid)(NameOf(ID))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As System.Guid)
               ' The old value is captured before the change so PropertyModified can compare it;
               ' ItemModel is used without a check, so the setter needs a loaded or assigned
               ' model.
               Dim originalValue As System.Guid = ItemModel.TaskResult
               ' Change notification fires only when ChangePropertyValue returns True, while
               ' PropertyModified below runs on every set, so AutoClear and AutoSet rules also see
               ' assignments that changed nothing.
               If ChangePropertyValue(ItemModel.TaskResult, value, "TaskResult") Then
                   RaisePropertyChanged(NameOf(TaskResult))
               End If
               'Check for AutoClear and AutoSet property settings
               PropertyModified(NameOf(TaskResult), originalValue, True)
           End Set
       End Property

	Public ReadOnly Property TaskResult_Label As String
		Get
			Dim LabelDsc As String = ""
			' UserGetLabelDsc fills LabelDsc and returns True when a user display setting exists;
			' otherwise the text resource keyed by the field name is used, with the quoted English
			' caption as its default.
			If Not UserGetLabelDsc("TaskResult", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("TaskResult", "Task Result")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property TaskResult_Visible As Boolean
           Get
               ' A VisibleNever or VisibleAlways setting decides outright; under VisibleMaybe this
               ' key field is shown in both view-only and edit modes, and any other result hides
               ' it.
               Select Case UserCodeCheckVisibility("TaskResult")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           Return True
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property TaskResult_ToolTip As String
		Get
               ' A blank user tooltip, including Nothing since VB string comparison treats Nothing
               ' as equal to an empty string, falls back to the generic Enter prompt.
               Dim toolTip As String = UserDefinedToolTip("TaskResult")
               If toolTip = "" Then
                   toolTip = "Enter TaskResult"
               End If
               Return toolTip
		End Get
	End Property


	''' <summary>
	''' Column TaskResultDsc of tblTaskResult, declared with MaxLength 30. The setter ignores
	''' Nothing, so a binding that pushes Nothing keeps the stored description and skips
	''' PropertyModified as well.
	''' </summary>
	<VSEditor("tblTaskResult", "TaskResultDsc", MaxLength := 30)> 
	Public Property TaskResultDsc As String
           Get
               If Bootstrapper.isDesignMode Then
                   Return "(TaskResultDsc Value)"
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.TaskResultDsc
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of String)(NameOf(TaskResultDsc))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As String)
               'Only set the value if it is not Nothing
               If value IsNot Nothing Then
                   Dim originalValue As String = ItemModel.TaskResultDsc
                   If ChangePropertyValue(ItemModel.TaskResultDsc, value, "TaskResultDsc") Then
                       RaisePropertyChanged(NameOf(TaskResultDsc))
                   End If
                   'Check for AutoClear and AutoSet property settings
                   PropertyModified(NameOf(TaskResultDsc), originalValue, True)
               End If
           End Set
       End Property

	Public ReadOnly Property TaskResultDsc_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("TaskResultDsc", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("TaskResultDsc", "Task Result")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property TaskResultDsc_Visible As Boolean
           Get
               ' Under VisibleMaybe a view-only card hides an empty description so no blank row
               ' shows; an edit card keeps it visible for entry. Example: ViewOnly with
               ' TaskResultDsc Nothing makes Nothing = "" True and returns False.
               Select Case UserCodeCheckVisibility("TaskResultDsc")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           If TaskResultDsc = "" Then
                               Return False
                           End If
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property TaskResultDsc_ToolTip As String
		Get
               Dim toolTip As String = UserDefinedToolTip("TaskResultDsc")
               If toolTip = "" Then
                   toolTip = "Enter TaskResultDsc"
               End If
               Return toolTip
		End Get
	End Property


	''' <summary>
	''' Same read order and Nothing-ignoring setter as TaskResultDsc; the editor attribute declares
	''' a 20-character limit.
	''' </summary>
	<VSEditor("tblTaskResult", "Colour", MaxLength := 20)> 
	Public Property Colour As String
           Get
               If Bootstrapper.isDesignMode Then
                   Return "(Colour Value)"
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.Colour
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of String)(NameOf(Colour))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As String)
               'Only set the value if it is not Nothing
               If value IsNot Nothing Then
                   Dim originalValue As String = ItemModel.Colour
                   If ChangePropertyValue(ItemModel.Colour, value, "Colour") Then
                       RaisePropertyChanged(NameOf(Colour))
                   End If
                   'Check for AutoClear and AutoSet property settings
                   PropertyModified(NameOf(Colour), originalValue, True)
               End If
           End Set
       End Property

	Public ReadOnly Property Colour_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("Colour", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("Colour", "Colour")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property Colour_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("Colour")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           ' As with the description, a blank Colour is hidden only when the card
                           ' is view-only.
                           If Colour = "" Then
                               Return False
                           End If
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property Colour_ToolTip As String
		Get
               Dim toolTip As String = UserDefinedToolTip("Colour")
               If toolTip = "" Then
                   toolTip = "Enter Colour"
               End If
               Return toolTip
		End Get
	End Property


	''' <summary>
	''' Booleans read False in design mode; when neither ItemModel nor a lookup view model exists,
	''' Return Nothing also yields False, since Nothing converts to a value type's default.
	''' </summary>
	<VSEditor("tblTaskResult", "PayTeacher")> 
	Public Property PayTeacher As System.Boolean
           Get
               If Bootstrapper.isDesignMode Then
                   Return False
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.PayTeacher
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of Boolean)(NameOf(PayTeacher))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As System.Boolean)
               ' There is no Nothing guard here because a Boolean cannot be Nothing, so every
               ' assignment reaches ChangePropertyValue and PropertyModified.
               Dim originalValue As System.Boolean = ItemModel.PayTeacher
               If ChangePropertyValue(ItemModel.PayTeacher, value, "PayTeacher") Then
                   RaisePropertyChanged(NameOf(PayTeacher))
               End If
               'Check for AutoClear and AutoSet property settings
               PropertyModified(NameOf(PayTeacher), originalValue, True)
           End Set
       End Property

	Public ReadOnly Property PayTeacher_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("PayTeacher", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("PayTeacher", "Pay Teacher")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property PayTeacher_Visible As Boolean
           Get
               ' A Boolean has no empty state, so under VisibleMaybe this field is visible in
               ' every view mode.
               Select Case UserCodeCheckVisibility("PayTeacher")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           Return True
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property PayTeacher_ToolTip As String
		Get
               Dim toolTip As String = UserDefinedToolTip("PayTeacher")
               If toolTip = "" Then
                   toolTip = "Enter PayTeacher"
               End If
               Return toolTip
		End Get
	End Property


	''' <summary>
	''' Follows the PayTeacher pattern; the lookup fallback reads the ChargeCustomer entry by name
	''' through GetValue(Of Boolean).
	''' </summary>
	<VSEditor("tblTaskResult", "ChargeCustomer")> 
	Public Property ChargeCustomer As System.Boolean
           Get
               If Bootstrapper.isDesignMode Then
                   Return False
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.ChargeCustomer
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of Boolean)(NameOf(ChargeCustomer))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As System.Boolean)
               Dim originalValue As System.Boolean = ItemModel.ChargeCustomer
               If ChangePropertyValue(ItemModel.ChargeCustomer, value, "ChargeCustomer") Then
                   RaisePropertyChanged(NameOf(ChargeCustomer))
               End If
               'Check for AutoClear and AutoSet property settings
               PropertyModified(NameOf(ChargeCustomer), originalValue, True)
           End Set
       End Property

	Public ReadOnly Property ChargeCustomer_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ChargeCustomer", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("ChargeCustomer", "Charge Customer")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property ChargeCustomer_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("ChargeCustomer")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           Return True
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property ChargeCustomer_ToolTip As String
		Get
               Dim toolTip As String = UserDefinedToolTip("ChargeCustomer")
               If toolTip = "" Then
                   toolTip = "Enter ChargeCustomer"
               End If
               Return toolTip
		End Get
	End Property


	<VSEditor("tblTaskResult", "MakeupRequired")> 
	Public Property MakeupRequired As System.Boolean
           Get
               If Bootstrapper.isDesignMode Then
                   Return False
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.MakeupRequired
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of Boolean)(NameOf(MakeupRequired))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As System.Boolean)
               Dim originalValue As System.Boolean = ItemModel.MakeupRequired
               ' Notification depends on ChangePropertyValue's result, but the AutoClear and
               ' AutoSet check below still runs with the captured original value.
               If ChangePropertyValue(ItemModel.MakeupRequired, value, "MakeupRequired") Then
                   RaisePropertyChanged(NameOf(MakeupRequired))
               End If
               'Check for AutoClear and AutoSet property settings
               PropertyModified(NameOf(MakeupRequired), originalValue, True)
           End Set
       End Property

	Public ReadOnly Property MakeupRequired_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("MakeupRequired", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("MakeupRequired", "Makeup Required")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property MakeupRequired_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("MakeupRequired")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           Return True
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property MakeupRequired_ToolTip As String
		Get
               Dim toolTip As String = UserDefinedToolTip("MakeupRequired")
               If toolTip = "" Then
                   toolTip = "Enter MakeupRequired"
               End If
               Return toolTip
		End Get
	End Property


	''' <summary>
	''' Declared with MaxLength 7; the value is passed through as a plain string with no format
	''' check in this class.
	''' </summary>
	<VSEditor("tblTaskResult", "ColourHex", MaxLength := 7)> 
	Public Property ColourHex As String
           Get
               If Bootstrapper.isDesignMode Then
                   Return "(ColourHex Value)"
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.ColourHex
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of String)(NameOf(ColourHex))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As String)
               'Only set the value if it is not Nothing
               If value IsNot Nothing Then
                   Dim originalValue As String = ItemModel.ColourHex
                   If ChangePropertyValue(ItemModel.ColourHex, value, "ColourHex") Then
                       RaisePropertyChanged(NameOf(ColourHex))
                   End If
                   'Check for AutoClear and AutoSet property settings
                   PropertyModified(NameOf(ColourHex), originalValue, True)
               End If
           End Set
       End Property

	Public ReadOnly Property ColourHex_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ColourHex", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("ColourHex", "Colour Hex")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property ColourHex_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("ColourHex")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           ' Example: a view-only card with ColourHex empty hides this row, while
                           ' an edit card with the same value shows it.
                           If ColourHex = "" Then
                               Return False
                           End If
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property ColourHex_ToolTip As String
		Get
               Dim toolTip As String = UserDefinedToolTip("ColourHex")
               If toolTip = "" Then
                   toolTip = "Enter ColourHex"
               End If
               Return toolTip
		End Get
	End Property


	''' <summary>
	''' Last field copied into the sync model by UpdateLKData; like the other Booleans it reads
	''' False when no source is present.
	''' </summary>
	<VSEditor("tblTaskResult", "AvailableOnline")> 
	Public Property AvailableOnline As System.Boolean
           Get
               If Bootstrapper.isDesignMode Then
                   Return False
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.AvailableOnline
               ElseIf LKTaskResultViewModel IsNot Nothing Then
                   Return LKTaskResultViewModel.GetValue(Of Boolean)(NameOf(AvailableOnline))
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal value As System.Boolean)
               Dim originalValue As System.Boolean = ItemModel.AvailableOnline
               If ChangePropertyValue(ItemModel.AvailableOnline, value, "AvailableOnline") Then
                   RaisePropertyChanged(NameOf(AvailableOnline))
               End If
               'Check for AutoClear and AutoSet property settings
               PropertyModified(NameOf(AvailableOnline), originalValue, True)
           End Set
       End Property

	Public ReadOnly Property AvailableOnline_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("AvailableOnline", LabelDsc) Then
				LabelDsc = EnsembleViewModel.GetTextString("AvailableOnline", "Available Online")
			End If
			Return LabelDsc
		End Get
	End Property

       Public ReadOnly Property AvailableOnline_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("AvailableOnline")
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.VisibleMaybe
                       If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                           Return True
                       End If
                       Return True
               End Select
               Return False
           End Get
       End Property

	Public ReadOnly Property AvailableOnline_ToolTip As String
		Get
               Dim toolTip As String = UserDefinedToolTip("AvailableOnline")
               If toolTip = "" Then
                   toolTip = "Enter AvailableOnline"
               End If
               Return toolTip
		End Get
	End Property


#End Region

#Region "Controlling Properties"

	''' <summary>
	''' Resolution order: design-mode stub, then GetAbbrv, then the lookup view model's
	''' abbreviation, and only when no lookup view model exists an abbreviation derived from
	''' DisplayName.
	''' </summary>
	Public ReadOnly Property AbbrvDsc As String 
		Get
               If Bootstrapper.isDesignMode Then Return "AB"
               Dim s As String = GetAbbrv()
               If s = "" Then
                   If LKViewModel Is Nothing Then
                       s = CoreFunctions.GetAbbreviation(DisplayName)
                   Else
                       s = LKViewModel.AbbrvDsc
                   End If
               End If
               Return s
		End Get
	End Property

	Public ReadOnly Property DisplayName As String 
		Get
               ' A resource display format wins. Otherwise the description is used, and a newly
               ' added record with no description yet shows "Adding New Record". Example: an
               ' IsAdded model with TaskResultDsc Nothing gives s = "" and then the placeholder
               ' text.
               Dim s As String = GetDisplayName()  'Returns "" if DisplayFormat not found in Resource file for this ViewModel
               If s = "" Then
                   If LKViewModel Is Nothing Then
                       s = CoreFunctions.IIf(Of String)(TaskResultDsc Is Nothing, "", TaskResultDsc)
                       If s = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then s = "Adding New Record"
                   Else
                       s = LKViewModel.DisplayName
                   End If
               End If
               Return s
		End Get
	End Property

       Public ReadOnly Property FormWidth() As Integer
           Get
               'Get the setting from the DisplaySettings if it is defined there        
               If UserGetFormWidth() > 0 Then
                   Return UserGetFormWidth()
               Else 'Return the code value (provided by Code generator)
                   Return 800
               End If
           End Get
       End Property

       Public ReadOnly Property FormHeight() As Integer
           Get
               ''Get the setting from the DisplaySettings if it is defined there        
               If UserGetFormHeight() > 0 Then
                   Return UserGetFormHeight()
               Else 'Return the code value (provided by Code generator)
                   Return 470
               End If
           End Get
       End Property

#End Region

#Region "Lookup Properties"

       Private Property vmLK As ObservableCollection(Of ILKTaskResultViewModel)

#End Region

#Region "LK Properties"

	''' <summary>
	''' Typed view of the base LKViewModel. DirectCast passes Nothing through but throws
	''' InvalidCastException if a different lookup view model type was assigned.
	''' </summary>
	Public ReadOnly Property LKTaskResultViewModel As LKTaskResultViewModel
		Get
			Return DirectCast(LKViewModel, LKTaskResultViewModel)
		End Get
	End Property


#End Region

#Region "Constructors"


	''' <summary>
	''' Parameterless form used by the design-mode factory; the parent references stay unset.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'Nothing here for now
	End Sub

	'Typically called when VM created in Related Collection
	Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
					ParentContainerViewModel As IContainerViewModel,
					Optional ViewModel As ICommonViewModel = Nothing)
		MyBase.new()
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
		' ParentViewModel defaults to the record-card parent when no separate view model is
		' passed.
		If ViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ViewModel
		End If					
	End Sub

#End Region

#Region "Overridable Methods"

	''' <summary>
	''' This record has no lookup fields to resolve, so the method always reports success.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		Dim success As Boolean = True
		Return success
	End Function

	Protected Overrides Sub ClearDependencyLists()
		'Set all local Lookup variables to nothing for garbage collection
		       
	End Sub

	''' <summary>
	''' GetItem calls this after the model is assigned and before AfterGetItem; the body is empty
	''' because this record has no related child collections to load.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
		'Load Collection of dependant child Collections here
           'NOTE: only Related Tables (not Lookups)
	End Sub

	Public Overrides Sub SetRecordID(ID As Guid) 
		' Routed through the TaskResult setter, so change notification and PropertyModified run,
		' and ItemModel must already exist.
		Me.TaskResult = ID
	End Sub

#End Region

#Region "Design Mode"

	''' <summary>
	''' Builds a new view model with an empty model and an empty lookup view model on each access so
	''' designer bindings resolve; field getters still return their design-mode values because they
	''' test Bootstrapper.isDesignMode first.
	''' </summary>
	Public ReadOnly Shared Property TaskResultViewModel_DesignMode As TaskResultViewModel 
		Get
			Dim vm As New TaskResultViewModel
			Dim item As New TaskResultModel
			vm.ItemModel = item 
			'Now set the vm properties from the combo of all values in the Model
			Dim lk As LKTaskResultModel = New LKTaskResultModel
			Dim vmLK As LKTaskResultViewModel = New LKTaskResultViewModel
			vmLK.LKTaskResultModel = lk
			vm.LKViewModel = vmLK
			Return vm
		End Get
	End Property

#End Region

#Region "Main Commands"

       Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
           Me.ID = ID ' Set the ID property of this ViewModel (needed for GetLookupItem)
           ' The parameterless overload reads Me.ID both for the fetch and for the not-found
           ' message, which is why the ID is set first.
           Return Await GetItem(IncludeDependantsMask)
       End Function

	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext) 
		' The mask is stored before the UpdateRequired check, so it is kept even when the load is
		' skipped; a skipped load returns an empty ServerReplyContext that callers read as
		' success.
		Me.IncludeDependantsMask = IncludeDependantsMask
		'Check for whether it is necessary to load the required Lookup lists
		If Not UpdateRequired() Then Return New ServerReplyContext 'Return existing Model (sucess)

		'Load the Lookup lists
		LookupsLoaded = Await LoadLookups()
		'Lookup list is loaded, so continue with item load here
		BeforeGetItem()

		Dim serverContext As ServerModelReplyContext(Of TaskResultModel) 
		Dim proxy As New TaskResultProxy
		' A successful call can still carry no model; that case is turned into a failure with a
		' not-found ErrorContext naming the requested ID.
		serverContext = Await proxy.GetTaskResultAsync(ID, False)
		If serverContext.Success Then
               If serverContext.Model Is Nothing Then
                   serverContext.ResultInformation = ""
                   serverContext.Success = False
                   serverContext.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("TaskResult with ID {0} not found", Me.ID), "", "")
                   Return serverContext.ToServerReplyContext
               End If
			' Order matters: the model is in place before linked tables and AfterGetItem run,
			' RaisePropertyChanged with an empty name tells bindings that every property changed,
			' and Modified is cleared last so the freshly loaded card starts unmodified.
			ItemModel = serverContext.Model
			'Load any linked ViewModels
			LoadLinkedTables()
			AfterGetItem() 'Any post Getitem processing
			RaisePropertyChanged("")
			Modified = False
		End If
		' On a failed fetch ItemModel is left as it was and the server's reply is passed back
		' unchanged.
		Return serverContext.ToServerReplyContext
	End Function

	Public Overrides Async Function GetLookupItem() As System.Threading.Tasks.Task(Of ServerReplyContext) 
		' Only a missing lookup view model triggers a fetch; after a failed fetch LKViewModel
		' stays Nothing, so the next call tries again.
		If LKViewModel IsNot Nothing Then
			Return New ServerReplyContext ' already have it so return success
		End If 
		' The Using block disposes the proxy on every return path, including the return of the
		' context from inside the block.
		Using TaskResultProxy As New TaskResultProxy
			Dim context As ServerLKModelReplyContext(Of LKTaskResultModel) = Await TaskResultProxy.TaskResultLookupItemAsync(Me.ID, False)
			If context.Success Then
				LKViewModel = New LKTaskResultViewModel With {.LKTaskResultModel = context.Model}
				'Check for any dependant lookup items
				Await LoadLookups
			End If
			Return context
		End Using
	End Function


	Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of ServerReplyContext) 
		'Save the changes here
		Dim serverContext As ServerReplyContext = OKToSave()
		' An OKToSave failure returns before StartScreenUpdate, so no screen update is opened that
		' would need EndScreenUpdate.
		If Not serverContext.Success Then Return serverContext
		StartScreenUpdate("Updating " & DisplayName, 0)
		serverContext = Await BeforeUpdateUserCode()
		If serverContext.Success Then
			Dim proxy As New TaskResultProxy()
			' Nothing is sent when the model has no add, change or delete; the method still ends
			' the screen update and returns the BeforeUpdateUserCode result.
			If ItemModel.IsAddedOrModifiedOrDeleted() Then
				' UpdateStages is raised before the server call and UpdateProgress after it, one
				' stage for this single round trip.
				UpdateStages += 1
				serverContext = Await proxy.UpdateTaskResultAsync(ItemModel, False)
				UpdateProgress += 1
				If serverContext.Success Then
					'Get a reference to the LookupCollection before the new record is updated
                       Dim lkc As LKTaskResultViewModelCollection = Nothing
                       ' The collection is captured only when the console currently holds
                       ' task-result lookups; otherwise lkc stays Nothing and UpdateLKData skips
                       ' list maintenance.
                       If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKTaskResultViewModelCollection Then
                           lkc = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKTaskResultViewModelCollection)
                       End If
					serverContext = Await AfterUpdateUserCode() 'Allow user code to process after operation but before completion (eg CareProfile for AuditView)												
					If serverContext.Success Then
						' Modified is cleared before UpdateLKData, and AcceptAllChanges comes
						' last, after UpdateLKData has read the WasAddedOrModified and WasDeleted
						' state to choose between sync update and sync delete.
						Modified = False
						Await UpdateLKData(proxy, lkc)
						'Refresh the LK List property
						If lkc IsNot Nothing Then lkc.RefreshLookupList()
						'In case DisplayName has changed
						RaisePropertyChanged(NameOf(LKViewModel))
                           ItemModel.AcceptAllChanges()
					End If
				End If
			End If
		End If
		' Reached on both success and failure paths once the screen update has started.
		EndScreenUpdate()
		Return serverContext
	End Function

       ''' <summary>
       ''' Pushes a sync copy of the saved record and, when a lookup collection is given, adjusts it
       ''' to match: an added record is appended, a modified one has its lookup model replaced, and
       ''' a deleted one is removed.
       ''' </summary>
       Public Async Function UpdateLKData(TaskResultProxy As TaskResultProxy, LKTaskResultViewModelCollection As LKTaskResultViewModelCollection) As System.Threading.Tasks.Task
           'Perform update and notification
           If ItemModel.WasAddedOrModified Then
               ' The sync model is filled from this view model's getters, so it carries the same
               ' values just saved through ItemModel.
               Dim itemSync As New syncTaskResultModel
               itemSync.TaskResult = Me.TaskResult
               itemSync.TaskResultDsc = Me.TaskResultDsc
               itemSync.Colour = Me.Colour
               itemSync.PayTeacher = Me.PayTeacher
               itemSync.ChargeCustomer = Me.ChargeCustomer
               itemSync.MakeupRequired = Me.MakeupRequired
               itemSync.Archive = Me.Archive
               itemSync.ColourHex = Me.ColourHex
               itemSync.AvailableOnline = Me.AvailableOnline

               Await TaskResultProxy.UpdateTaskResultToSyncAsync(True, itemSync, False)
               If LKTaskResultViewModelCollection IsNot Nothing Then
                   ' The lookup row is fetched again from the server after the sync update, so the
                   ' list shows the server's form of the record; a failed fetch or a missing model
                   ' leaves the list unchanged.
                   Dim context As ServerLKModelReplyContext(Of LKTaskResultModel) = Await TaskResultProxy.TaskResultLookupItemAsync(Me.TaskResult, False)
                   If context.Success Then
                       If context.Model IsNot Nothing Then
                           Dim lkModel As LKTaskResultModel
                           lkModel = context.Model
                           ' An added record is appended only when the collection's vmLK list
                           ' exists; a modified record is matched by ID and nothing changes if no
                           ' entry matches.
                           If ItemModel.WasAdded Then
                               If LKTaskResultViewModelCollection.vmLK IsNot Nothing Then
                                   LKTaskResultViewModelCollection.vmLK.Add(New LKTaskResultViewModel With {.LKTaskResultModel = lkModel})
                               End If
                           Else
                               Dim lkVM As LKTaskResultViewModel
                               lkVM = (From lk In LKTaskResultViewModelCollection.vmLK Where lk.ID = Me.TaskResult).FirstOrDefault
                               If lkVM IsNot Nothing Then
                                   lkVM.LKTaskResultModel = lkModel
                               End If
                           End If
                       End If
                   End If
               End If
           ElseIf ItemModel.WasDeleted Then
               'Get the LK element before it is deleted
               Dim lkVM As LKTaskResultViewModel = Nothing
               Dim lkM As Tortenix.Models.LKTaskResultModel
               If LKTaskResultViewModelCollection IsNot Nothing Then
                   ' The list entry is looked up and removed before the sync delete is sent to the
                   ' server.
                   lkVM = (From lk In LKTaskResultViewModelCollection.vmLK Where lk.ID = Me.TaskResult).FirstOrDefault
                   lkM = lkVM.LKTaskResultModel
                   LKTaskResultViewModelCollection.vmLK.Remove(lkVM)
               End If
               Await TaskResultProxy.DeleteTaskResultToSyncAsync(True, Me.TaskResult, False)
           End If
       End Function

       ''' <summary>
       ''' Same sync push without a lookup collection, for callers that keep no list to adjust.
       ''' </summary>
       Public Async Function UpdateLKData(TaskResultProxy As TaskResultProxy) As System.Threading.Tasks.Task
           'Perform update and notification
           If ItemModel.WasAddedOrModified Then
               Dim itemSync As New syncTaskResultModel
               itemSync.TaskResult = Me.TaskResult
               itemSync.TaskResultDsc = Me.TaskResultDsc
               itemSync.Colour = Me.Colour
               itemSync.PayTeacher = Me.PayTeacher
               itemSync.ChargeCustomer = Me.ChargeCustomer
               itemSync.MakeupRequired = Me.MakeupRequired
               itemSync.Archive = Me.Archive
               itemSync.ColourHex = Me.ColourHex
               itemSync.AvailableOnline = Me.AvailableOnline

               Await TaskResultProxy.UpdateTaskResultToSyncAsync(True, itemSync, False)

           ElseIf ItemModel.WasDeleted Then

               Await TaskResultProxy.DeleteTaskResultToSyncAsync(True, Me.TaskResult, False)
           End If
       End Function
#End Region

#Region "Lookups"

	Public Overrides Async Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean) 
           ' This record has no dependent lookup lists, so the method marks lookups loaded and
           ' completes at once with True; GetItem and GetLookupItem both await it.
           LookupsLoaded = True
           Return Await System.Threading.Tasks.Task.FromResult(True)
	End Function

#End Region

   End Class
