' Exposes one workflow item record to the UI as read-only bindable properties. Each data property
' reads through the model held in LKVisionWorkflowItemModel. When the designer is running or no
' model is loaded yet, it returns a fixed sample value instead. Every field also has a _Label
' property, which prefers a user-supplied caption and otherwise uses a localized string from
' Language, and a _Visible property, which turns the user-code visibility setting into a Boolean.
' Two coded fields and the submission date add a _Formatted text form. GetItem is the only member
' of this class that assigns the model, so real data appears only after it has succeeded or after
' a caller sets the model property directly.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
''' <summary>
''' The class holds no state besides the model reference, and every getter recomputes its value on
''' each read. Replacing the model therefore changes all derived values, labels aside, at once.
''' </summary>
Public Class LKVisionWorkflowItemViewModel
	Inherits LKBaseViewModel
	Implements ILKVisionWorkflowItemViewModel

	'Tortenix:RegionStart:ModelProperty:Begin:43d43a5f-0bb4-40c1-8bea-45473ccdf20d
	Public Property LKVisionWorkflowItemModel As LKVisionWorkflowItemModel Implements ILKVisionWorkflowItemViewModel.LKVisionWorkflowItemModel

	''' <summary>
	''' Guid is a value type, so returning Nothing here yields its default value rather than a null
	''' reference. Design mode and an unloaded model both take that path.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return Nothing
			Return LKVisionWorkflowItemModel.ID
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItem_Label As String
		Get
			' When UserGetLabelDsc returns True, ret is returned as it stands after that call.
			' Only a False result triggers the Language lookup, which is keyed by the same field
			' name and uses the English text as its default. Every _Label property below repeats
			' this two-step lookup with its own key.
			Dim ret as String = ""
			If Not UserGetLabelDsc("VisionWorkflowItem", ret) Then ret = Language.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
		Get
			' Hidden maps to False, and Readonly and Editable both map to True. Any other enum
			' value falls through to the final False. Fields whose Editable branch also tests the
			' value are hidden when that value is empty, zero or absent, while Readonly still
			' shows them.
			Select Case UserCodeCheckVisibility("VisionWorkflowItem")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionWorkflow As Guid Implements ILKVisionWorkflowItemViewModel.VisionWorkflow
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return Nothing
			Return LKVisionWorkflowItemModel.VisionWorkflow
		End Get
	End Property

	Public ReadOnly Property VisionWorkflow_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("VisionWorkflow", ret) Then ret = Language.GetLanguageString("VisionWorkflow", "Vision Workflow")
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionWorkflow_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionWorkflow")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemDsc As String Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemDsc
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return "(VisionWorkflowItemDsc Value)"
			Return LKVisionWorkflowItemModel.VisionWorkflowItemDsc
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemDsc_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("VisionWorkflowItemDsc", ret) Then ret = Language.GetLanguageString("VisionWorkflowItemDsc", "Vision Workflow Item")
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionWorkflowItemDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' In Visual Basic, comparing a Nothing string to "" gives True. A null
					' description is therefore hidden when Editable, the same as an empty one.
					If VisionWorkflowItemDsc = "" Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemNo As Integer Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemNo
		Get
			' Design mode and an unloaded model both return 1. The Editable check in
			' VisionWorkflowItemNo_Visible therefore sees a non-zero number and keeps the field
			' shown.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return 1
			Return LKVisionWorkflowItemModel.VisionWorkflowItemNo
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemNo_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("VisionWorkflowItemNo", ret) Then ret = Language.GetLanguageString("VisionWorkflowItemNo", "Vision Workflow Item No")
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionWorkflowItemNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' For example, Editable with VisionWorkflowItemNo 0 returns False, while
					' Readonly with the same 0 returns True.
					If VisionWorkflowItemNo = 0 Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemPredecessor As Integer Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemPredecessor
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return 1
			Return LKVisionWorkflowItemModel.VisionWorkflowItemPredecessor
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemPredecessor_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("VisionWorkflowItemPredecessor", ret) Then ret = Language.GetLanguageString("VisionWorkflowItemPredecessor", "Vision Workflow Item Predecessor")
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemPredecessor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionWorkflowItemPredecessor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' This follows the same rule as the item number: a predecessor of 0 hides the
					' field only in the Editable case.
					If VisionWorkflowItemPredecessor = 0 Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemType As Byte Implements ILKVisionWorkflowItemViewModel.VisionWorkflowItemType
		Get
			' The design-mode sample of 1 makes VisionWorkflowItemType_Formatted show Form.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return 1
			Return LKVisionWorkflowItemModel.VisionWorkflowItemType
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemType_Formatted As String
		Get
			Dim ret As String = ""
			' A user-supplied formatted value wins. Otherwise codes 1 to 4 map to fixed English
			' words that do not pass through Language, and any other byte, including 0, gives an
			' empty string. For example, VisionWorkflowItemType 3 yields Task.
			If Not UserGetFormattedValue("VisionWorkflowItemType", ret) Then
				Select Case VisionWorkflowItemType
				Case 1
					ret = "Form"

				Case 2
					ret = "Observation"

				Case 3
					ret = "Task"

				Case 4
					ret = "Upload"

				Case Else
					ret = ""
				End Select
			End If
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemType_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("VisionWorkflowItemType", ret) Then ret = Language.GetLanguageString("VisionWorkflowItemType", "Vision Workflow Item Type")
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionWorkflowItemType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionWorkflowItemType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				' Unlike the numeric fields, Editable has no value check here. A type code with no
				' name in the formatted text is still shown.
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property TortenixForm As Guid? Implements ILKVisionWorkflowItemViewModel.TortenixForm
		Get
			' In design mode this returns a Guid value rather than Nothing, so
			' TortenixForm_Visible treats the field as present.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' HasValue is tested so that a model without a form yields Nothing, which for Guid? is
			' null. TortenixForm_Visible then hides the field when Editable.
			If LKVisionWorkflowItemModel.TortenixForm.HasValue Then Return LKVisionWorkflowItemModel.TortenixForm
			Return Nothing
		End Get
	End Property

	Public ReadOnly Property TortenixForm_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("TortenixForm", ret) Then ret = Language.GetLanguageString("TortenixForm", "Tortenix Form")
			Return ret
		End Get
	End Property

	Public ReadOnly Property TortenixForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' This is true only for a loaded model whose form is absent, because design
					' mode and an unloaded model return a non-null Guid.
					If Not TortenixForm.HasValue Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionObservation As Guid? Implements ILKVisionWorkflowItemViewModel.VisionObservation
		Get
			' As with TortenixForm, design mode and an unloaded model return a non-null value, so
			' the Editable visibility check treats the observation as present.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKVisionWorkflowItemModel.VisionObservation.HasValue Then Return LKVisionWorkflowItemModel.VisionObservation
			Return Nothing
		End Get
	End Property

	Public ReadOnly Property VisionObservation_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("VisionObservation", ret) Then ret = Language.GetLanguageString("VisionObservation", "Vision Observation")
			Return ret
		End Get
	End Property

	Public ReadOnly Property VisionObservation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservation")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' The field is hidden only when a loaded model has no observation and the
					' setting is Editable.
					If Not VisionObservation.HasValue Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property TaskDescription As String Implements ILKVisionWorkflowItemViewModel.TaskDescription
		Get
			' Design mode shows a bracketed placeholder rather than an empty string, so
			' TaskDescription_Visible keeps the field shown there.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return "(TaskDescription Value)"
			Return LKVisionWorkflowItemModel.TaskDescription
		End Get
	End Property

	Public ReadOnly Property TaskDescription_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("TaskDescription", ret) Then ret = Language.GetLanguageString("TaskDescription", "Task Description")
			Return ret
		End Get
	End Property

	Public ReadOnly Property TaskDescription_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TaskDescription")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' A Nothing description also compares equal to "" in Visual Basic, so it hides
					' the field in the Editable case.
					If TaskDescription = "" Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property StartDateOffset As Integer Implements ILKVisionWorkflowItemViewModel.StartDateOffset
		Get
			' The design-mode sample of 1 is non-zero and keeps the field visible when Editable.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return 1
			Return LKVisionWorkflowItemModel.StartDateOffset
		End Get
	End Property

	Public ReadOnly Property StartDateOffset_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("StartDateOffset", ret) Then ret = Language.GetLanguageString("StartDateOffset", "Start Date Offset")
			Return ret
		End Get
	End Property

	Public ReadOnly Property StartDateOffset_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDateOffset")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' Only exactly 0 hides the field. A negative offset is non-zero, so it stays
					' visible.
					If StartDateOffset = 0 Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ResponsibilityOf As String Implements ILKVisionWorkflowItemViewModel.ResponsibilityOf
		Get
			' The design-mode sample M makes ResponsibilityOf_Formatted show Moderator.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return "M"
			Return LKVisionWorkflowItemModel.ResponsibilityOf
		End Get
	End Property

	Public ReadOnly Property ResponsibilityOf_Formatted As String
		Get
			Dim ret As String = ""
			If Not UserGetFormattedValue("ResponsibilityOf", ret) Then
				' Visual Basic string comparison treats Nothing as equal to "", so the Case
				' Nothing branch catches both a null and an empty code. M and T map to fixed
				' English words. Any other code gives an empty string.
				Select Case ResponsibilityOf
					Case Nothing
						ret = ""
					Case "M"
						ret = "Moderator"
					Case "T"
						ret = "Teacher"
					Case Else
						ret = ""
				End Select
			End If
			Return ret
		End Get
	End Property

	Public ReadOnly Property ResponsibilityOf_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("ResponsibilityOf", ret) Then ret = Language.GetLanguageString("ResponsibilityOf", "Responsibility Of")
			Return ret
		End Get
	End Property

	Public ReadOnly Property ResponsibilityOf_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResponsibilityOf")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' Because Nothing equals "" in this comparison, a missing responsibility code
					' hides the field when Editable.
					If ResponsibilityOf = "" Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Mandatory As Boolean Implements ILKVisionWorkflowItemViewModel.Mandatory
		Get
			' Design mode and an unloaded model report False. Mandatory_Visible does not look at
			' the value, so the field stays shown either way.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return False
			Return LKVisionWorkflowItemModel.Mandatory
		End Get
	End Property

	Public ReadOnly Property Mandatory_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("Mandatory", ret) Then ret = Language.GetLanguageString("Mandatory", "Mandatory")
			Return ret
		End Get
	End Property

	Public ReadOnly Property Mandatory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Mandatory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Duration As Integer Implements ILKVisionWorkflowItemViewModel.Duration
		Get
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return 1
			Return LKVisionWorkflowItemModel.Duration
		End Get
	End Property

	Public ReadOnly Property Duration_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("Duration", ret) Then ret = Language.GetLanguageString("Duration", "Duration")
			Return ret
		End Get
	End Property

	Public ReadOnly Property Duration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Duration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					If Duration = 0 Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Submitted As Date? Implements ILKVisionWorkflowItemViewModel.Submitted
		Get
			' Design mode and an unloaded model return a fixed placeholder date.
			' Submitted_Formatted then shows text, and Submitted_Visible treats the date as
			' present.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return CDate("01-Jan-2000")
			If LKVisionWorkflowItemModel.Submitted.HasValue Then Return LKVisionWorkflowItemModel.Submitted
			Return Nothing
		End Get
	End Property

	Public ReadOnly Property Submitted_Formatted As String
		Get
			Dim ret as String = ""
			If Not UserGetFormattedValue("Submitted", ret) Then
				' A Date? that has a value is boxed as its underlying Date, so the custom pattern
				' applies. It gives a two-digit day, the month abbreviation of the current UI
				' culture and a two-digit year. With no value, ret stays empty.
				If Submitted.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Submitted)
			End If
			Return ret
		End Get
	End Property

	Public ReadOnly Property Submitted_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("Submitted", ret) Then ret = Language.GetLanguageString("Submitted", "Submitted")
			Return ret
		End Get
	End Property

	Public ReadOnly Property Submitted_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Submitted")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' A loaded model with no submission date hides the field only in the Editable
					' case. Readonly still shows the empty field.
					If Not Submitted.HasValue Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Progress As Single Implements ILKVisionWorkflowItemViewModel.Progress
		Get
			' Progress is a Single, and the design-mode sample is 1.
			If Bootstrapper.isDesignMode OrElse LKVisionWorkflowItemModel Is Nothing Then Return 1
			Return LKVisionWorkflowItemModel.Progress
		End Get
	End Property

	Public ReadOnly Property Progress_Label As String
		Get
			Dim ret as String = ""
			If Not UserGetLabelDsc("Progress", ret) Then ret = Language.GetLanguageString("Progress", "Progress")
			Return ret
		End Get
	End Property

	Public ReadOnly Property Progress_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Progress")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Editable
					' The Single is compared exactly to 0, so any fractional progress, however
					' small, keeps an Editable field visible.
					If Progress = 0 Then Return False
					Return True
			End Select
			Return False
		End Get
	End Property


	'Tortenix:RegionEnd:ModelProperty:End
	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			' An abbreviation from GetAbbrv takes priority. Only an empty or Nothing result, both
			' of which equal "" here, falls back to abbreviating DisplayName.
			Dim ret As String = GetAbbrv()
			If ret = "" Then ret=CoreFunctions.GetAbbreviation(DisplayName)
			Return ret
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The display name comes entirely from GetDisplayName; no model field is read here.
			Dim ret As String = GetDisplayName()
			Return ret
		End Get
	End Property

	'Tortenix:RegionStart:FillViewModel:LKVisionWorkflowItem:Begin:c01dbf30-5d31-4e86-b81b-9423f8f6de8e
	Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
		' Each call creates a new proxy and awaits the lookup for the given ID, passing False as
		' the second argument.
		Dim proxy As New VisionWorkflowItemProxy
		Dim replyContext As ServerLKModelReplyContext(Of LKVisionWorkflowItemModel) = Await(proxy.VisionWorkflowItemLookupItemAsync(ID, False))
		' On failure the reply is converted and returned, and the current model is left untouched.
		' Any previously loaded item keeps showing.
		If Not replyContext.Success Then
			Return replyContext.ToServerReplyContext
		End If
		' Replacing the model changes every data property above at once, because they all read
		' through it. Assigning this auto-implemented property raises no change notification by
		' itself.
		Me.LKVisionWorkflowItemModel=replyContext.Model

		' A new ServerReplyContext is returned only after the model has been stored, so callers
		' receive it on the success path.
		Return New ServerReplyContext()
	End Function
	'Tortenix:RegionEnd:FillViewModel:End

End Class
