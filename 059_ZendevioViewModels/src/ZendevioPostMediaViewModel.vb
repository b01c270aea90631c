' Wraps one ZendevioPostMediaModel record as a list item, exposing each stored field for binding
' along with companion label, visibility, tooltip and, for the two scores, formatted-text
' properties. Getters read from the model held in the base ItemModelBase, returning sample values
' in design mode and type defaults when no model is loaded. Setters hand the model field to
' ChangePropertyValue, raise notifications only when it reports a change, then mark the model, the
' item and, if attached, the parent collection as modified. GetItemAsync checks
' UpdateRequiredAsync, fetches the record by id through ZendevioPostMediaProxy, runs the
' linked-table and after-load hooks and clears Modified. SaveDataAsync runs the before-update
' hook, the proxy update and the after-update hook in that order, stopping at the first failure.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

Public Class ZendevioPostMediaViewModel

	Inherits ListModifyItemBaseViewModel

#Region "Properties"


	''' <summary>
	''' Typed view of the base ParentListCollection; CType yields Nothing when the base holds
	''' Nothing, and throws InvalidCastException if the base holds a collection of another type.
	''' </summary>
	Public Shadows ReadOnly Property ParentCollection As ZendevioPostMediaViewModelCollection
		Get
			Return CType(MyBase.ParentListCollection, ZendevioPostMediaViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' Typed view of the base ItemModelBase, so both names always refer to the same model object;
	''' setting one is seen through the other.
	''' </summary>
	Public Shadows Property ItemModel As ZendevioPostMediaModel
		Get
			Return CType(MyBase.ItemModelBase, ZendevioPostMediaModel)
		End Get
		Set(value As ZendevioPostMediaModel)
			MyBase.ItemModelBase = value
		End Set
	End Property

	''' <summary>
	''' A user hook may supply the text first; otherwise String.Format("{0}") uses the value's
	''' default rendering under the current culture, so 0.25F shows as "0.25" or "0,25" depending on
	''' the culture.
	''' </summary>
	Public ReadOnly Property AdultClassificationScore_Formatted As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetFormattedValue("AdultClassificationScore", Result) Then
				Result = String.Format("{0}", AdultClassificationScore)
			End If
			Return Result
		End Get
	End Property

	<VSEditor("tblZendevioPostMedia", "AdultClassificationScore")>
	Public Property AdultClassificationScore As Single
		Get
			Dim Result As Single
			' Design mode returns a non-zero sample so the designer shows a value, and the
			' Automatic visibility rule below keeps the field visible.
			If Bootstrapper.IsDesignMode Then
				Result = 1.0F
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.AdultClassificationScore
			Else
				Result = 0.0F
			End If
			Return Result
		End Get
		Set(value As Single)
			' With no model loaded the assignment is silently dropped, and no flags or
			' notifications change.
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Single = Me.ItemModel.AdultClassificationScore
				' The _Formatted companion is notified as well because its text is derived from
				' this value; both notifications are skipped when ChangePropertyValue reports no
				' change.
				If Me.ChangePropertyValue(Of Single)(Me.ItemModel.AdultClassificationScore, value, "AdultClassificationScore") Then
					Me.RaisePropertyChanged("AdultClassificationScore")
					Me.RaisePropertyChanged("AdultClassificationScore_Formatted")
				End If
				' These steps run whether or not the value changed, so assigning the same value
				' still marks the model and the item as modified.
				Me.ItemModel.MarkAsModified()
				' Only attached items push the dirty flag up to their collection.
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				' OldValue was captured before ChangePropertyValue ran, so PropertyModified
				' receives the previous value, not the new one.
				Me.PropertyModified(Of Single)("AdultClassificationScore", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AdultClassificationScore_Label As String
		Get
			Dim Result As String = ""
			' A user-supplied label wins; otherwise the language table is asked for the key, with
			' the given English text as its fallback.
			If Not Me.UserGetLabelDsc("AdultClassificationScore", Result) Then
				Result = ZendevioLanguage.GetLanguageString("AdultClassificationScore", "Adult Classification Score")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property AdultClassificationScore_Visible As Boolean
		Get
			Dim Result As Boolean
			' The hook's answer decides visibility; Automatic hides a zero score in View mode and
			' shows it in any other mode, and any unlisted enum value hides the field. Example:
			' score 0.0 in View mode gives False, score 0.3 in View mode gives True.
			Select Case Me.UserCodeCheckVisibility("AdultClassificationScore")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If AdultClassificationScore = 0.0F Then
							Result = False
						Else
							Result = True
						End If
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property AdultClassificationScore_ToolTip As String
		Get
			' In Visual Basic a string compared with "" is also equal when it is Nothing, so a
			' missing tooltip and an empty one both fall back to the default text.
			Dim Result As String = Me.UserDefinedToolTip("AdultClassificationScore")
			If Result = "" Then
				Result = "Enter AdultClassificationScore"
			End If
			Return Result
		End Get
	End Property

	<VSEditor("tblZendevioPostMedia", "IsImageAdultClassified")>
	Public Property IsImageAdultClassified As Boolean
		Get
			Dim Result As Boolean
			If Bootstrapper.IsDesignMode Then
				Result = False
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.IsImageAdultClassified
			Else
				Result = False
			End If
			Return Result
		End Get
		Set(value As Boolean)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Boolean = Me.ItemModel.IsImageAdultClassified
				If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.IsImageAdultClassified, value, "IsImageAdultClassified") Then
					Me.RaisePropertyChanged("IsImageAdultClassified")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				Me.PropertyModified(Of Boolean)("IsImageAdultClassified", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property IsImageAdultClassified_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("IsImageAdultClassified", Result) Then
				Result = ZendevioLanguage.GetLanguageString("IsImageAdultClassified", "Is Image Adult Classified")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property IsImageAdultClassified_Visible As Boolean
		Get
			Dim Result As Boolean
			' Automatic always shows a flag field, since a Boolean has no empty state to hide on.
			Select Case Me.UserCodeCheckVisibility("IsImageAdultClassified")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					Result = True
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property IsImageAdultClassified_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("IsImageAdultClassified")
			If Result = "" Then
				Result = "Enter IsImageAdultClassified"
			End If
			Return Result
		End Get
	End Property

	<VSEditor("tblZendevioPostMedia", "IsImageRacyClassified")>
	Public Property IsImageRacyClassified As Boolean
		Get
			Dim Result As Boolean
			If Bootstrapper.IsDesignMode Then
				Result = False
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.IsImageRacyClassified
			Else
				Result = False
			End If
			Return Result
		End Get
		Set(value As Boolean)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Boolean = Me.ItemModel.IsImageRacyClassified
				If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.IsImageRacyClassified, value, "IsImageRacyClassified") Then
					Me.RaisePropertyChanged("IsImageRacyClassified")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				Me.PropertyModified(Of Boolean)("IsImageRacyClassified", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property IsImageRacyClassified_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("IsImageRacyClassified", Result) Then
				Result = ZendevioLanguage.GetLanguageString("IsImageRacyClassified", "Is Image Racy Classified")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property IsImageRacyClassified_Visible As Boolean
		Get
			Dim Result As Boolean
			Select Case Me.UserCodeCheckVisibility("IsImageRacyClassified")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					Result = True
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property IsImageRacyClassified_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("IsImageRacyClassified")
			If Result = "" Then
				Result = "Enter IsImageRacyClassified"
			End If
			Return Result
		End Get
	End Property

	<VSEditor("tblZendevioPostMedia", "MediaType", MaxLength:=50)>
	Public Property MediaType As String
		Get
			Dim Result As String
			If Bootstrapper.IsDesignMode Then
				Result = "(MediaType Value)"
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.MediaType
			Else
				Result = Nothing
			End If
			Return Result
		End Get
		Set(value As String)
			' Unlike the numeric setters, Nothing is ignored here, so a string field can only be
			' cleared by assigning "".
			If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
				Dim OldValue As String = Me.ItemModel.MediaType
				If Me.ChangePropertyValue(Of String)(Me.ItemModel.MediaType, value, "MediaType") Then
					Me.RaisePropertyChanged("MediaType")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				Me.PropertyModified(Of String)("MediaType", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property MediaType_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("MediaType", Result) Then
				Result = ZendevioLanguage.GetLanguageString("MediaType", "Media Type")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property MediaType_Visible As Boolean
		Get
			Dim Result As Boolean
			Select Case Me.UserCodeCheckVisibility("MediaType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' This comparison is also True when MediaType is Nothing, so in View mode
						' an unloaded or empty value hides the field.
						If MediaType = "" Then
							Result = False
						Else
							Result = True
						End If
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property MediaType_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("MediaType")
			If Result = "" Then
				Result = "Enter MediaType"
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property RacyClassificationScore_Formatted As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetFormattedValue("RacyClassificationScore", Result) Then
				Result = String.Format("{0}", RacyClassificationScore)
			End If
			Return Result
		End Get
	End Property

	<VSEditor("tblZendevioPostMedia", "RacyClassificationScore")>
	Public Property RacyClassificationScore As Single
		Get
			Dim Result As Single
			If Bootstrapper.IsDesignMode Then
				' Same sample value as the adult score, which keeps the field visible in the
				' designer under the Automatic rule.
				Result = 1.0F
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.RacyClassificationScore
			Else
				Result = 0.0F
			End If
			Return Result
		End Get
		Set(value As Single)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Single = Me.ItemModel.RacyClassificationScore
				If Me.ChangePropertyValue(Of Single)(Me.ItemModel.RacyClassificationScore, value, "RacyClassificationScore") Then
					Me.RaisePropertyChanged("RacyClassificationScore")
					' The formatted text depends on this score, so it is re-announced together
					' with it.
					Me.RaisePropertyChanged("RacyClassificationScore_Formatted")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				Me.PropertyModified(Of Single)("RacyClassificationScore", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property RacyClassificationScore_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("RacyClassificationScore", Result) Then
				Result = ZendevioLanguage.GetLanguageString("RacyClassificationScore", "Racy Classification Score")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property RacyClassificationScore_Visible As Boolean
		Get
			Dim Result As Boolean
			Select Case Me.UserCodeCheckVisibility("RacyClassificationScore")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A zero score counts as empty here, so in View mode a 0.0 score is hidden
						' while any other value is shown.
						If RacyClassificationScore = 0.0F Then
							Result = False
						Else
							Result = True
						End If
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property RacyClassificationScore_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("RacyClassificationScore")
			If Result = "" Then
				Result = "Enter RacyClassificationScore"
			End If
			Return Result
		End Get
	End Property

	<VSEditor("tblZendevioPostMedia", "ZendevioPost")>
	Public Property ZendevioPost As Guid
		Get
			Dim Result As Guid
			If Bootstrapper.IsDesignMode Then
				Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.ZendevioPost
			Else
				' Nothing assigned to a Guid gives the type's default value rather than a null
				' reference.
				Result = Nothing
			End If
			Return Result
		End Get
		Set(value As Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Guid = Me.ItemModel.ZendevioPost
				If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ZendevioPost, value, "ZendevioPost") Then
					Me.RaisePropertyChanged("ZendevioPost")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				Me.PropertyModified(Of Guid)("ZendevioPost", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ZendevioPost_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ZendevioPost", Result) Then
				Result = ZendevioLanguage.GetLanguageString("ZendevioPost", "Zendevio Post")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ZendevioPost_Visible As Boolean
		Get
			Dim Result As Boolean
			Select Case Me.UserCodeCheckVisibility("ZendevioPost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					Result = True
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property ZendevioPost_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("ZendevioPost")
			If Result = "" Then
				Result = "Enter ZendevioPost"
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' This value is the record id that the parameterless GetItemAsync passes to the proxy.
	''' </summary>
	<VSEditor("tblZendevioPostMedia", "ZendevioPostMedia")>
	Public Property ZendevioPostMedia As Guid
		Get
			Dim Result As Guid
			If Bootstrapper.IsDesignMode Then
				Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.ZendevioPostMedia
			Else
				Result = Nothing
			End If
			Return Result
		End Get
		Set(value As Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Guid = Me.ItemModel.ZendevioPostMedia
				If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ZendevioPostMedia, value, "ZendevioPostMedia") Then
					Me.RaisePropertyChanged("ZendevioPostMedia")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				Me.PropertyModified(Of Guid)("ZendevioPostMedia", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ZendevioPostMedia_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ZendevioPostMedia", Result) Then
				Result = ZendevioLanguage.GetLanguageString("ZendevioPostMedia", "Zendevio Post Media")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ZendevioPostMedia_Visible As Boolean
		Get
			Dim Result As Boolean
			Select Case Me.UserCodeCheckVisibility("ZendevioPostMedia")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					Result = True
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property ZendevioPostMedia_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("ZendevioPostMedia")
			If Result = "" Then
				Result = "Enter ZendevioPostMedia"
			End If
			Return Result
		End Get
	End Property

	<VSEditor("tblZendevioPostMedia", "ZendevioPostMediaDsc", MaxLength:=30)>
	Public Property ZendevioPostMediaDsc As String
		Get
			Dim Result As String
			If Bootstrapper.IsDesignMode Then
				Result = "(ZendevioPostMediaDsc Value)"
			ElseIf Me.ItemModel IsNot Nothing Then
				Result = Me.ItemModel.ZendevioPostMediaDsc
			Else
				Result = Nothing
			End If
			Return Result
		End Get
		Set(value As String)
			' Nothing is ignored as with MediaType; the MaxLength in the attribute is not checked
			' in this setter.
			If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
				Dim OldValue As String = Me.ItemModel.ZendevioPostMediaDsc
				If Me.ChangePropertyValue(Of String)(Me.ItemModel.ZendevioPostMediaDsc, value, "ZendevioPostMediaDsc") Then
					Me.RaisePropertyChanged("ZendevioPostMediaDsc")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				MyBase.Modified = True
				Me.PropertyModified(Of String)("ZendevioPostMediaDsc", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ZendevioPostMediaDsc_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ZendevioPostMediaDsc", Result) Then
				Result = ZendevioLanguage.GetLanguageString("ZendevioPostMediaDsc", "Zendevio Post Media")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ZendevioPostMediaDsc_Visible As Boolean
		Get
			Dim Result As Boolean
			Select Case Me.UserCodeCheckVisibility("ZendevioPostMediaDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Result = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Result = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Also True when the value is Nothing, so an unloaded description is
						' hidden in View mode.
						If ZendevioPostMediaDsc = "" Then
							Result = False
						Else
							Result = True
						End If
					Else
						Result = True
					End If
				Case Else
					Result = False
			End Select
			Return Result
		End Get
	End Property

	Public ReadOnly Property ZendevioPostMediaDsc_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("ZendevioPostMediaDsc")
			If Result = "" Then
				Result = "Enter ZendevioPostMediaDsc"
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Reached through the parent collection; a standalone item with no collection returns Nothing.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			Dim Result As IUpdateableViewModel
			If Me.ParentCollection Is Nothing Then
				Result = Nothing
			Else
				Result = Me.ParentCollection.ParentUpdateableViewModel
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Same navigation as ParentUpdateableViewModel, returning Nothing for an item without a
	''' collection.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			Dim Result As IContainerViewModel
			If Me.ParentCollection Is Nothing Then
				Result = Nothing
			Else
				Result = Me.ParentCollection.ParentContainerViewModel
			End If
			Return Result
		End Get
	End Property

#End Region

#Region "Constructors"

	''' <summary>
	''' Parent, model, lookup view model and flags are all set before the item registers in VmList
	''' and before InitialiseViewModel and DefineMenuToolBar run, so those steps see a fully wired
	''' item. Attach set to True needs a non-null ParentCollection, since the item adds itself to
	''' that collection's VmList.
	''' </summary>
	Public Sub New(ParentCollection As ZendevioPostMediaViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)

		MyBase.ParentListCollection = ParentCollection

		Me.ItemModelBase = ItemModel

		Me.LKViewModel = LKViewModel

		MyBase.Attached = Attach

		MyBase.ComplexViewModel = ComplexViewModel

		If Attach Then
			Me.ParentCollection.VmList.Add(Me)
		End If

		Me.ItemTypeDsc = "ZendevioPostMedias"

		Me.InitialiseViewModel()

		Me.DefineMenuToolBar()

	End Sub

	''' <summary>
	''' Builds a fresh designer instance on every read: an attached item in a new empty collection,
	''' with an empty model assigned after construction.
	''' </summary>
	Public Shared ReadOnly Property ZendevioPostMediaViewModel_DesignMode As ZendevioPostMediaViewModel
		Get

			Dim DesignViewModel = New ZendevioPostMediaViewModel(New ZendevioPostMediaViewModelCollection, True, Nothing)

			Dim ItemModel = New ZendevioPostMediaModel

			DesignViewModel.ItemModelBase = ItemModel

			Return DesignViewModel
		End Get
	End Property


#End Region

#Region "Helper Functions"

	''' <summary>
	''' Backing field starts as "" rather than Nothing, so readers get an empty string before any
	''' assignment.
	''' </summary>
	Private m_Filename As String = ""
	Public Property Filename As String
		Get
			Return Me.m_Filename
		End Get
		Set(value As String)
			' The property name passed to ChangePropertyValue is empty, so the notifications are
			' raised explicitly here; MediaStream is notified as well so bindings under that name
			' re-read when the file name changes. This value lives only on the view model and does
			' not mark the item as modified.
			If Me.ChangePropertyValue(Of String)(Me.m_Filename, value, "") Then
				Me.RaisePropertyChanged("Filename")
				Me.RaisePropertyChanged("MediaStream")
			End If
		End Set
	End Property

	Private m_URI As Uri
	Public Property URI As Uri
		Get
			Return Me.m_URI
		End Get
		Set(value As Uri)
			' Held only on the view model, not the record, so changing it never sets Modified.
			If Me.ChangePropertyValue(Of Uri)(Me.m_URI, value, "") Then
				Me.RaisePropertyChanged("URI")
			End If
		End Set
	End Property
#End Region


#Region "ViewModel Functions"

	''' <summary>
	''' Fetches only when no model is loaded; otherwise it returns a new ServerReplyContext without
	''' contacting the server.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
		If Me.ItemModel Is Nothing Then
			Return Await Me.GetItemAsync()
		End If

		Return New ServerReplyContext
	End Function

	Public Overrides Overloads Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Uses the id of the currently held record, read through the ZendevioPostMedia property.
		Return Await Me.GetItemAsync(Me.ZendevioPostMedia, IncludeDependantsMask)
	End Function

	Public Overrides Overloads Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		' The mask is stored before the update check, so it is recorded even when no fetch
		' follows.
		Me.IncludeDependantsMask = IncludeDependantsMask

		' When the base reports no update is needed, a new ServerReplyContext is returned and the
		' current model is kept.
		If Not Await MyBase.UpdateRequiredAsync() Then
			Return New ServerReplyContext
		End If

		'Initialise the LookupTables.
		If Me.ParentCollection Is Nothing Then
			' Only an item without a parent collection loads its own lookups; items inside a
			' collection skip this step.
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		' Runs before the proxy call, so the hook sees the model as it was before the fetch.
		Me.BeforeGetItem()

		' A new proxy is created for each call, using the UseMaster setting current at that
		' moment.
		Dim complex_result = Await (New ZendevioPostMediaProxy(Me.UseMaster)).GetZendevioPostMediaAsync(ID)
		If complex_result.Success Then

			' A successful call with no model is turned into a failure with a not-found message,
			' so callers only need to check Success.
			If complex_result.Model Is Nothing Then
				complex_result.ResultInformation = ""
				complex_result.Success = False
				complex_result.ErrorContext = New ErrorContext($"ZendevioPostMedia with ID {ID} not found", "", "")
				Return complex_result.ToServerReplyContext
			End If

			' The model is assigned before the linked-table and after-load hooks run, so both see
			' the fetched record.
			Me.ItemModel = complex_result.Model

			Await Me.LoadLinkedTablesAsync

			Await Me.AfterGetItemAsync

			' An empty property name tells bindings that every property may have changed; Modified
			' is cleared afterwards, since assigning ItemModel does not go through the field
			' setters.
			Me.RaisePropertyChanged("")
			MyBase.Modified = False

		End If

		' On failure the proxy result is returned as is and the previously held model stays in
		' place.
		Return complex_result.ToServerReplyContext

	End Function

	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

		' No linked tables exist for this record, so an empty reply is returned at once.
		Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Nothing to load, so GetItemAsync continues straight on to AfterGetItemAsync.
		Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
	End Function

	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

		' A failing before-update hook stops the save before anything is sent to the server.
		Dim complexResult = Await Me.BeforeUpdateUserCodeAsync

		If Not complexResult.Success Then
			Return complexResult
		End If

		' The whole model is sent in one call; a failed update returns at once and leaves Modified
		' set.
		complexResult = Await (New ZendevioPostMediaProxy(Me.UseMaster)).UpdateZendevioPostMediaAsync(Me.ItemModel)
		If Not complexResult.Success Then
			Return complexResult
		End If

		' Runs only after the server update has succeeded.
		complexResult = Await Me.AfterUpdateUserCodeAsync

		' Modified is cleared only when the after-update hook also succeeds; if it fails, its
		' result is returned even though the server update has already gone through.
		If complexResult.Success Then
			MyBase.Modified = False
		End If

		Return complexResult

	End Function

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


		' This record has no lookup tables, so loading always reports success.
		Me.LookupsLoaded = True

		Return Await Task.FromResult(Of Boolean)(True)

	End Function


#End Region

End Class
