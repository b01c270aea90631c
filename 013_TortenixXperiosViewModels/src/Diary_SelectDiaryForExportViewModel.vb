' Wraps one Diary_SelectDiaryForExportModel row as a list item view model, exposing DiaryID,
' Duration, Location, StartDateTime and Subject, each with a label, a visibility flag and a
' tooltip. Getters read through ItemModel, which is a typed cast over the inherited ItemModelBase,
' and return fixed sample values when Bootstrapper reports design mode. Each setter writes the
' model through ChangePropertyValue. It then flags the model, this item and, when attached, the
' owning Diary_SelectDiaryForExportViewModelCollection as modified, and finally calls
' PropertyModified. Labels, visibility and tooltips first consult user-code hooks, then fall back
' to language strings or built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Diary_SelectDiaryForExportViewModel
	Inherits ListItemBaseViewModel

#Region "Declarations"

	''' <summary>
	''' Gets the Master Record Collection.
	''' </summary>
	Public Overloads ReadOnly Property ParentCollection As Diary_SelectDiaryForExportViewModelCollection
		Get
			' DirectCast throws if ParentListCollection holds some other collection type, and
			' yields Nothing when it is unset, as it is in design mode.
			Return DirectCast(ParentListCollection, Diary_SelectDiaryForExportViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' Shadows the base property so callers get the typed model. Storage stays in ItemModelBase, so
	''' setting either property changes what both return.
	''' </summary>
	Public Shadows Property ItemModel As Diary_SelectDiaryForExportModel
		Get
			Return DirectCast(ItemModelBase, Diary_SelectDiaryForExportModel)
		End Get
		Set(value As Diary_SelectDiaryForExportModel)
			ItemModelBase = value
		End Set
	End Property

#End Region

#Region "Model Properties"

#Region "DiaryID"

	<VSEditor("tblDiary", "DiaryID")>
	Public Property DiaryID As Guid
		Get
			' Design mode returns a fixed value so designers can render the field without a model.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DiaryID
			Else
				' Without a model, Nothing converts to the default Guid.
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If ItemModel IsNot Nothing Then
				Dim OldValue = ItemModel.DiaryID
				' The Changed event is raised only when ChangePropertyValue returns True. The
				' modified flags below are set on every call that gets this far, whether or not
				' the value changed.
				If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then RaisePropertyChanged("DiaryID")
				ItemModel.MarkAsModified()
				' Only attached items mark the owning collection, so edits to a detached item
				' leave the list's Modified flag alone.
				If Attached Then ParentCollection.Modified = True
				Modified = True
				' OldValue was captured before the write, so PropertyModified receives the prior
				' value together with the property name.
				PropertyModified(Of Guid)("DiaryID", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DiaryID_Label As String
		Get

			Dim StandardDsc As String = ""
			' User code may supply the label in StandardDsc. Only when UserGetLabelDsc returns
			' False does the language lookup run, with "Diary ID" as its fallback text.
			If Not UserGetLabelDsc("DiaryID", StandardDsc) Then
				StandardDsc = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
			End If
			Return StandardDsc

		End Get
	End Property

	Public ReadOnly Property DiaryID_Visible As Boolean
		Get
			' Maps the user-code visibility setting to a Boolean; any enum value not listed hides
			' the field.
			Select Case UserCodeCheckVisibility("DiaryID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

		End Get
	End Property

	Public ReadOnly Property DiaryID_ToolTip As String
		Get

			' The property name acts as the implicit return variable, so this assignment is the
			' result unless the empty check below replaces it.
			DiaryID_ToolTip = UserDefinedToolTip("DiaryID")
			' In Visual Basic, comparing with "" is also True for Nothing, so a missing user
			' tooltip falls back to the default text as well.
			If DiaryID_ToolTip = "" Then
				DiaryID_ToolTip = "Enter DiaryID"
			End If

		End Get
	End Property

#End Region

#Region "Duration"

	<VSEditor("tblDiary", "Duration")>
	Public Property Duration As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Duration
			Else
				' Nothing converts to 0 for Integer, so a missing model reads as a zero duration.
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			If ItemModel IsNot Nothing Then
				Dim OldValue = ItemModel.Duration
				If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then RaisePropertyChanged("Duration")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of Integer)("Duration", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Duration_Label As String
		Get

			Dim StandardDsc As String = ""
			If Not UserGetLabelDsc("Duration", StandardDsc) Then
				StandardDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
			End If
			Return StandardDsc

		End Get
	End Property

	Public ReadOnly Property Duration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Duration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Duration = Nothing compares with 0. In View mode, a Duration of 0 gives
						' False and a Duration of 30 gives True; in any other view mode the field
						' is shown.
						If Duration = Nothing Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

		End Get
	End Property

	Public ReadOnly Property Duration_ToolTip As String
		Get

			Duration_ToolTip = UserDefinedToolTip("Duration")
			If Duration_ToolTip = "" Then
				Duration_ToolTip = "Enter Duration"
			End If

		End Get
	End Property

#End Region

#Region "Location"

	<VSEditor("tblDiary", "Location", MaxLength:=250)>
	Public Property Location As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Location Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Location
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored and no flags are set, so Location can be cleared only by
			' assigning an empty string.
			If value Is Nothing Then Exit Property
			If ItemModel IsNot Nothing Then
				Dim OldValue = ItemModel.Location
				If ChangePropertyValue(ItemModel.Location, value, "Location") Then RaisePropertyChanged("Location")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)("Location", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Location_Label As String
		Get

			Dim StandardDsc As String = ""
			If Not UserGetLabelDsc("Location", StandardDsc) Then
				StandardDsc = XperiosLanguage.GetLanguageString("Location", "Location")
			End If
			Return StandardDsc

		End Get
	End Property

	Public ReadOnly Property Location_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Location")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Location = "" is also True when Location is Nothing, so both an empty
						' and a missing location hide the field in View mode.
						If Location = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

		End Get
	End Property

	Public ReadOnly Property Location_ToolTip As String
		Get

			Location_ToolTip = UserDefinedToolTip("Location")
			If Location_ToolTip = "" Then
				Location_ToolTip = "Enter Location"
			End If

		End Get
	End Property

#End Region

#Region "StartDateTime"

	Public ReadOnly Property StartDateTime_Formatted As String
		Get

			StartDateTime_Formatted = ""
			' User code may supply the formatted text. Otherwise the date is formatted in the
			' current UI culture as a two-digit day, an abbreviated month name and a two-digit
			' year.
			If Not UserGetFormattedValue("StartDateTime", StartDateTime_Formatted) Then
				StartDateTime_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
			End If

		End Get
	End Property

	<VSEditor("tblDiary", "StartDateTime")>
	Public Property StartDateTime() As DateTime
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel IsNot Nothing Then
				' The model field is nullable and is unwrapped to a plain DateTime here.
				Return ItemModel.StartDateTime.Value
			Else
				' Nothing yields DateTime's default value, which StartDateTime_Visible treats as
				' having no value.
				Return Nothing
			End If
		End Get
		Set(value As DateTime)
			If ItemModel IsNot Nothing Then
				Dim OldValue = ItemModel.StartDateTime.Value
				' The nullable model field is passed whole. On a reported change,
				' StartDateTime_Formatted is also raised because its text is derived from this
				' property.
				If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
					RaisePropertyChanged("StartDateTime")
					RaisePropertyChanged("StartDateTime_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of DateTime)("StartDateTime", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property StartDateTime_Label As String
		Get

			Dim StandardDsc As String = ""
			If Not UserGetLabelDsc("StartDateTime", StandardDsc) Then
				StandardDsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
			End If
			Return StandardDsc

		End Get
	End Property

	Public ReadOnly Property StartDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' StartDateTime = Nothing compares with DateTime's default, so an item
						' with no model, or one holding that default, is hidden in View mode.
						If StartDateTime = Nothing Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

		End Get
	End Property

	Public ReadOnly Property StartDateTime_ToolTip As String
		Get

			StartDateTime_ToolTip = UserDefinedToolTip("StartDateTime")
			If StartDateTime_ToolTip = "" Then
				StartDateTime_ToolTip = "Enter StartDateTime"
			End If

		End Get
	End Property

#End Region

#Region "Subject"

	<VSEditor("tblDiary", "Subject", MaxLength:=250)>
	Public Property Subject As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Subject Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Subject
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' As with Location, a Nothing value is ignored and no flags change.
			If value Is Nothing Then Exit Property
			If ItemModel IsNot Nothing Then
				Dim OldValue = ItemModel.Subject
				If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then RaisePropertyChanged("Subject")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)("Subject", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Subject_Label As String
		Get

			Dim StandardDsc As String = ""
			If Not UserGetLabelDsc("Subject", StandardDsc) Then
				StandardDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
			End If
			Return StandardDsc

		End Get
	End Property

	Public ReadOnly Property Subject_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subject")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Both an empty string and Nothing hide the subject in View mode.
						If Subject = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

		End Get
	End Property

	Public ReadOnly Property Subject_ToolTip As String
		Get

			Subject_ToolTip = UserDefinedToolTip("Subject")
			If Subject_ToolTip = "" Then
				Subject_ToolTip = "Enter Subject"
			End If

		End Get
	End Property

#End Region

#End Region

#Region "Computed Properties"

	''' <summary>
	''' Items hold no parent references of their own; both computed parents come from the owning
	''' collection, or are Nothing when there is none.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentUpdateableViewModel
			End If
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentContainerViewModel
			End If
		End Get
	End Property

#End Region

#Region "Constructors & destructors"

	''' <summary>
	''' Attach decides whether the item joins the collection's VmList and whether its setters flag
	''' the collection. Pass False to build a standalone item.
	''' </summary>
	Public Sub New(ParentCollection As Diary_SelectDiaryForExportViewModelCollection,
				   Attach As Boolean)

		' In design mode no parent is recorded and nothing is added, so ParentCollection stays
		' Nothing and both computed parent properties return Nothing.
		If Not Bootstrapper.IsDesignMode Then
			' ParentListCollection must be set first, because Me.ParentCollection reads it back to
			' reach VmList. The parameter of the same name hides the property, hence the Me
			' qualifier.
			ParentListCollection = ParentCollection
			Attached = Attach
			If Attach Then
				Me.ParentCollection.VmList.Add(Me)
			End If
		End If
		' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run. Both calls
		' happen before any model is assigned, so neither can rely on ItemModel.
		ItemTypeDsc = "Diary_SelectDiaryForExports"
		InitialiseViewModel()
		DefineMenuToolBar()

	End Sub

	''' <summary>
	''' Builds an attached item over a new empty collection and a new empty model, for use as
	''' designer sample data.
	''' </summary>
	Public Shared ReadOnly Property Diary_SelectDiaryForExportViewModel_DesignMode As Diary_SelectDiaryForExportViewModel
		Get
			Dim VM = New Diary_SelectDiaryForExportViewModel(New Diary_SelectDiaryForExportViewModelCollection, True)
			Dim Model As New Diary_SelectDiaryForExportModel
			VM.ItemModelBase = Model
			Return VM
		End Get
	End Property

#End Region

End Class
