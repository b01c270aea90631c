' A view model that exposes one vision workflow item model to bound UI, read-only apart from the
' model itself. Each model field gets a value property plus _Label and _Visible companions, and
' coded or date fields also get a _Formatted one. Value properties return fixed placeholders in
' design mode or while no model is attached. Labels, visibility and formatting first ask the base
' hooks UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue, and fall back to
' built-in rules only when those report nothing. The model must be assigned through
' LKVisionWorkflowItemModel or loaded by EnsureItemLoadedAsync before any value reflects real
' data.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Xperios.ViewModels
Namespace Global.Tortenix.Xperios.ViewModels

	''' <summary>
	''' The model is stored in the base class's LKBaseModel slot, and every value property in this
	''' class reads through the typed wrapper below rather than holding a copy.
	''' </summary>
	Public Class LKVisionWorkflowItemViewModel
		Inherits LKBaseViewModel
		Implements ILKVisionWorkflowItemViewModel

#Region "View Model Infrastructure"

#Region "Constructors"

		''' <summary>
		''' No model is attached here, so until one is set or loaded every value property answers
		''' with its placeholder.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub

#End Region

#End Region

#Region "Model Interface"

		Public Property LKVisionWorkflowItemModel As Models.LKVisionWorkflowItemModel Implements ILKVisionWorkflowItemViewModel.LKVisionWorkflowItemModel
			Get
				' CType throws InvalidCastException if the base slot holds a model of another
				' type; an unset slot yields Nothing, which the value getters test for.
				Return CType(MyBase.LKBaseModel, Models.LKVisionWorkflowItemModel)
			End Get
			Set(value As Models.LKVisionWorkflowItemModel)
				MyBase.LKBaseModel = value
				' This setter raises a change only for this property name; the read-only value,
				' label and visibility properties get no notification from this line.
				RaisePropertyChanged("LKVisionWorkflowItemModel")
			End Set
		End Property

		Public Overrides ReadOnly Property ID As Guid
			Get
				Dim _result As Guid

				' Design mode is checked before the model so the designer never reaches model
				' data; the same placeholder GUID is returned when no model is attached.
				If Bootstrapper.IsDesignMode Then
					_result = Guid.Parse("00000000-0000-0000-0000-000000000000")
				Else
					If LKVisionWorkflowItemModel Is Nothing Then
						_result = Guid.Parse("00000000-0000-0000-0000-000000000000")
					Else
						_result = LKVisionWorkflowItemModel.ID
					End If
				End If

				Return _result
			End Get
		End Property

		''' <summary>
		''' Label pattern shared by every _Label property: a True from UserGetLabelDsc means the
		''' text it left in _result is used, otherwise GalsaniaLanguage is asked for the key with
		''' the English default shown.
		''' </summary>
		Public ReadOnly Property VisionWorkflowItem_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("VisionWorkflowItem", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
			Get
				' Visibility pattern shared by every _Visible property: Hide gives False, Show
				' gives True, Notspecified gives True here, and any other enum value falls to Case
				' Else and hides.
				Select Case UserCodeCheckVisibility("VisionWorkflowItem")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Returns the model's VisionWorkflow GUID, or the fixed placeholder GUID in design mode or
		''' with no model.
		''' </summary>
		Public ReadOnly Property VisionWorkflow As Guid Implements ILKVisionWorkflowItemViewModel.VisionWorkflow

			Get
				Dim _result As Guid

				If Bootstrapper.IsDesignMode Then
					_result = Guid.Parse("00000000-0000-0000-0000-000000000000")
				Else
					If LKVisionWorkflowItemModel Is Nothing Then
						_result = Guid.Parse("00000000-0000-0000-0000-000000000000")
					Else
						_result = LKVisionWorkflowItemModel.VisionWorkflow
					End If
				End If

				Return _result

			End Get

		End Property

		Public ReadOnly Property VisionWorkflow_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("VisionWorkflow", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionWorkflow_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflow")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemDsc As String Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemDsc

			Get

				' The bracketed marker text gives the designer something to render, and it is also
				' what a running view shows while no model is attached.
				If Bootstrapper.IsDesignMode Then
					Return "(VisionWorkflowItemDsc Value)"
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return "(VisionWorkflowItemDsc Value)"
				End If

				Return LKVisionWorkflowItemModel.VisionWorkflowItemDsc

			End Get

		End Property

		Public ReadOnly Property VisionWorkflowItemDsc_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("VisionWorkflowItemDsc", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("VisionWorkflowItemDsc", "Vision Workflow Item")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemDsc_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemDsc")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' VB string equality treats Nothing and "" as equal, so a null or empty
						' description hides the field; the non-empty placeholder keeps it visible
						' in design mode or with no model.
						If VisionWorkflowItemDsc = "" Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemNo As Integer Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemNo

			Get

				If Bootstrapper.IsDesignMode Then
					' The placeholder 1 is used both in the designer and at runtime without a
					' model.
					Return 1
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return 1
				End If

				Return LKVisionWorkflowItemModel.VisionWorkflowItemNo

			End Get

		End Property

		Public ReadOnly Property VisionWorkflowItemNo_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("VisionWorkflowItemNo", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("VisionWorkflowItemNo", "Vision Workflow Item No")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemNo_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemNo")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' Comparing an Integer with Nothing compares with 0, so item number 0
						' hides the field under Notspecified while 3 shows it; the placeholder 1
						' also shows.
						If VisionWorkflowItemNo = Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemPredecessor As Integer Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemPredecessor

			Get

				If Bootstrapper.IsDesignMode Then
					Return 1
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return 1
				End If

				Return LKVisionWorkflowItemModel.VisionWorkflowItemPredecessor

			End Get

		End Property

		Public ReadOnly Property VisionWorkflowItemPredecessor_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("VisionWorkflowItemPredecessor", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("VisionWorkflowItemPredecessor", "Vision Workflow Item Predecessor")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemPredecessor_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemPredecessor")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' Same zero test as the item number: a predecessor of 0 hides the field,
						' any other value, negative ones included, shows it.
						If VisionWorkflowItemPredecessor = Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Returns the raw Byte code; VisionWorkflowItemType_Formatted turns it into a name.
		''' </summary>
		Public ReadOnly Property VisionWorkflowItemType As Byte Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemType

			Get

				If Bootstrapper.IsDesignMode Then
					Return 1
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return 1
				End If

				Return LKVisionWorkflowItemModel.VisionWorkflowItemType

			End Get

		End Property

		Public ReadOnly Property VisionWorkflowItemType_Formatted As String
			Get
				Dim _result As String = ""
				' A value from UserGetFormattedValue wins. Only when it returns False are the
				' built-in English names used. They are not passed through GalsaniaLanguage.
				If Not UserGetFormattedValue("VisionWorkflowItemType", _result) Then
					' The placeholder 1 formats as "Form"; a model value of 3 gives "Task", and 0
					' or any value above 4 gives an empty string.
					Select Case VisionWorkflowItemType
						Case 1
							Return "Form"
						Case 2
							Return "Observation"
						Case 3
							Return "Task"
						Case 4
							Return "Upload"
						Case Else
							Return ""
					End Select
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemType_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("VisionWorkflowItemType", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("VisionWorkflowItemType", "Vision Workflow Item Type")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemType_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemType")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Per-option visibility for the Form choice of the item type; it depends only on the
		''' hook's answer for its own key, never on the current type value.
		''' </summary>
		Public ReadOnly Property VisionWorkflowItemType_Form_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Form")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemType_Observation_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Observation")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemType_Task_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Task")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property VisionWorkflowItemType_Upload_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Upload")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Nullable, so unlike the placeholder GUID the model can report no form at all.
		''' </summary>
		Public ReadOnly Property TortenixForm As Guid? Implements ILKVisionWorkflowItemViewModel.TortenixForm

			Get

				If Bootstrapper.IsDesignMode Then
					Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				End If

				' The model value may be null, which TortenixForm_Visible treats as hidden.
				Return LKVisionWorkflowItemModel.TortenixForm

			End Get

		End Property

		Public ReadOnly Property TortenixForm_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("TortenixForm", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property TortenixForm_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("TortenixForm")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' Is Nothing is True only when the nullable has no value; the placeholder
						' GUID counts as a value, so the field shows in design mode or with no
						' model.
						If TortenixForm Is Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Same shape as TortenixForm: placeholder GUID without a model, otherwise the model's
		''' nullable value, which may be empty.
		''' </summary>
		Public ReadOnly Property VisionObservation As Guid? Implements ILKVisionWorkflowItemViewModel.VisionObservation

			Get

				If Bootstrapper.IsDesignMode Then
					Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				End If

				Return LKVisionWorkflowItemModel.VisionObservation

			End Get

		End Property

		Public ReadOnly Property VisionObservation_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("VisionObservation", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("VisionObservation", "Vision Observation")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property VisionObservation_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("VisionObservation")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' A VisionObservation without a value hides the field under Notspecified.
						If VisionObservation Is Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property TaskDescription As String Implements ILKVisionWorkflowItemViewModel.TaskDescription

			Get

				If Bootstrapper.IsDesignMode Then
					Return "(TaskDescription Value)"
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return "(TaskDescription Value)"
				End If

				Return LKVisionWorkflowItemModel.TaskDescription

			End Get

		End Property

		Public ReadOnly Property TaskDescription_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("TaskDescription", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("TaskDescription", "Task Description")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property TaskDescription_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("TaskDescription")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' Nothing and "" compare equal here, so a null or empty task description
						' hides the field.
						If TaskDescription = "" Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property StartDateOffset As Integer Implements ILKVisionWorkflowItemViewModel.StartDateOffset

			Get

				If Bootstrapper.IsDesignMode Then
					Return 1
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return 1
				End If

				Return LKVisionWorkflowItemModel.StartDateOffset

			End Get

		End Property

		Public ReadOnly Property StartDateOffset_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("StartDateOffset", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("StartDateOffset", "Start Date Offset")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property StartDateOffset_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("StartDateOffset")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' The zero test hides an offset of 0 under Notspecified; an offset of -2
						' or 5 shows.
						If StartDateOffset = Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property ResponsibilityOf As String Implements ILKVisionWorkflowItemViewModel.ResponsibilityOf

			Get

				' "M" is the placeholder, which ResponsibilityOf_Formatted renders as "Moderator".
				If Bootstrapper.IsDesignMode Then
					Return "M"
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return "M"
				End If

				Return LKVisionWorkflowItemModel.ResponsibilityOf

			End Get

		End Property

		Public ReadOnly Property ResponsibilityOf_Formatted As String
			Get
				Dim _result As String = ""
				If Not UserGetFormattedValue("ResponsibilityOf", _result) Then
					' A null code returns an empty string before the Select is reached.
					If ResponsibilityOf Is Nothing Then
						Return ""
					Else
						' Only the two codes are named: "T" gives "Teacher", "M" gives
						' "Moderator", and any other string gives an empty result.
						Select Case ResponsibilityOf
							Case "M"
								Return "Moderator"
							Case "T"
								Return "Teacher"
							Case Else
								Return ""
						End Select
					End If
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property ResponsibilityOf_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("ResponsibilityOf", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("ResponsibilityOf", "Responsibility Of")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property ResponsibilityOf_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ResponsibilityOf")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' A null or empty code hides the field under Notspecified, since VB
						' equality treats the two alike.
						If ResponsibilityOf = "" Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		''' <summary>
		''' Per-option visibility for the Moderator choice; like the Teacher one below it ignores
		''' the current ResponsibilityOf value.
		''' </summary>
		Public ReadOnly Property ResponsibilityOf_Moderator_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ResponsibilityOf_Moderator")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property ResponsibilityOf_Teacher_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ResponsibilityOf_Teacher")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property Mandatory As Boolean Implements ILKVisionWorkflowItemViewModel.Mandatory

			Get

				If Bootstrapper.IsDesignMode Then
					' Nothing converts to False for a Boolean, so the placeholder is False both in
					' design mode and with no model.
					Return Nothing
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return Nothing
				End If

				Return LKVisionWorkflowItemModel.Mandatory

			End Get

		End Property

		Public ReadOnly Property Mandatory_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("Mandatory", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("Mandatory", "Mandatory")
				End If
				Return _result
			End Get
		End Property

		''' <summary>
		''' There is no emptiness test for Mandatory, so a False value is still shown under
		''' Notspecified.
		''' </summary>
		Public ReadOnly Property Mandatory_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("Mandatory")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property Duration As Integer Implements ILKVisionWorkflowItemViewModel.Duration

			Get

				If Bootstrapper.IsDesignMode Then
					Return 1
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					' The placeholder duration is 1, which passes the zero test in
					' Duration_Visible.
					Return 1
				End If

				Return LKVisionWorkflowItemModel.Duration

			End Get

		End Property

		Public ReadOnly Property Duration_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("Duration", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("Duration", "Duration")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property Duration_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("Duration")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' A duration of 0 hides the field under Notspecified; the zero test comes
						' from comparing an Integer with Nothing.
						If Duration = Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property Submitted As Date? Implements ILKVisionWorkflowItemViewModel.Submitted

			Get

				If Bootstrapper.IsDesignMode Then
					' A fixed placeholder date is returned in design mode or with no model, so
					' Submitted_Visible shows the field there.
					Return CDate("01-Jan-2000")
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return CDate("01-Jan-2000")
				End If

				Return LKVisionWorkflowItemModel.Submitted

			End Get

		End Property

		Public ReadOnly Property Submitted_Formatted As String
			Get
				Dim _result As String = ""
				If Not UserGetFormattedValue("Submitted", _result) Then
					' Only a value is formatted, with a two-digit day, the current UI culture's
					' abbreviated month name and a two-digit year; without a value the result
					' stays an empty string.
					If Submitted.HasValue Then _result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Submitted)
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property Submitted_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("Submitted", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("Submitted", "Submitted")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property Submitted_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("Submitted")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' A Submitted without a value hides the field under Notspecified.
						If Submitted Is Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public ReadOnly Property Progress As Single Implements ILKVisionWorkflowItemViewModel.Progress

			Get

				If Bootstrapper.IsDesignMode Then
					' The placeholder progress of 1 passes the zero test in Progress_Visible.
					Return 1
				End If

				If LKVisionWorkflowItemModel Is Nothing Then
					Return 1
				End If

				Return LKVisionWorkflowItemModel.Progress

			End Get

		End Property

		Public ReadOnly Property Progress_Formatted As String
			Get
				Dim _result As String = ""
				If Not UserGetFormattedValue("Progress", _result) Then
					' String.Format without a provider uses the current culture, so a progress of
					' 0.5 may render as "0.5" or "0,5".
					_result = String.Format("{0}", Progress)
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property Progress_Label As String
			Get
				Dim _result As String = ""
				If Not UserGetLabelDsc("Progress", _result) Then
					_result = GalsaniaLanguage.GetLanguageString("Progress", "Progress")
				End If
				Return _result
			End Get
		End Property

		Public ReadOnly Property Progress_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("Progress")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' A Single compared with Nothing is compared with 0, so a progress of 0
						' hides the field and 0.5 shows it.
						If Progress = Nothing Then Return False
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property

		Public Overrides ReadOnly Property DisplayName As String
			Get
				' The text comes entirely from the base GetDisplayName; this class adds nothing to
				' it.
				Return GetDisplayName()
			End Get
		End Property

#End Region

#Region "Item Loading"

		''' <summary>
		''' The parameter ID shadows the ID property inside this method and is used only when no
		''' model is attached yet.
		''' </summary>
		Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)

			' An already attached model is kept as it is, even when its ID differs from the
			' argument, and no lookup is made.
			If LKVisionWorkflowItemModel Is Nothing Then
				Dim _vmReply As Core.ServerLKModelReplyContext(Of Models.LKVisionWorkflowItemModel) = Await New DataProxy.VisionWorkflowItemProxy().VisionWorkflowItemLookupItemAsync(ID)
				' On a failed lookup the failing reply is passed back and the model stays Nothing,
				' so the value properties keep returning placeholders.
				If Not _vmReply.Success Then Return _vmReply.ToServerReplyContext
				' Assigning through the property stores the model in the base slot and raises the
				' change for LKVisionWorkflowItemModel.
				LKVisionWorkflowItemModel = _vmReply.Model
			End If

			' Both the already-loaded path and a successful load end here with a newly constructed
			' reply context.
			Return New Core.ServerReplyContext()

		End Function

#End Region

	End Class

End Namespace
