' Exposes an exam-session applicant's fields as bindable properties, each with label and tooltip
' text: invoice and leave data, discounts, narrative, notes, prerequisite date and result, and the
' pupil link. Every getter resolves its value in a fixed order: a fixed design-mode value, then
' the ItemModel record, then a by-name lookup on LKExamSessionApplicantViewModel, then Nothing or
' the type's default. Every setter writes only into ItemModel and raises change notifications, for
' some properties also on dependent display properties. It then flags the record, this view model
' and, when attached, the parent collection as modified, and reports the previous value through
' PropertyModified. Labels and tooltips prefer user-defined text and fall back to localized
' strings with English defaults.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

	''' <summary>
	''' In design mode the getter returns a fixed Guid without touching any model. When neither
	''' ItemModel nor the lookup view model exists, the result is Nothing, so callers must allow for
	''' a missing id.
	''' </summary>
	Public Overrides Property InvoiceTransID As Guid?
		Get
			Dim retVal As Guid?
			If Bootstrapper.IsDesignMode Then
				retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				If ItemModel.InvoiceTransID.HasValue Then
					retVal = ItemModel.InvoiceTransID
				Else
					retVal = Nothing
				End If
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				' The lookup is keyed by the literal string "InvoiceTransID", so this key has to
				' be kept in step if the property is renamed; the compiler will not catch a
				' mismatch.
				retVal = LKExamSessionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As Guid?)
			' Writes go only to ItemModel. When ItemModel is Nothing the assignment is dropped, so
			' a value that was read through the lookup view model cannot be written back through
			' this setter.
			If ItemModel IsNot Nothing Then
				' The previous value is captured before ChangePropertyValue runs, so
				' PropertyModified receives what was there before the assignment.
				Dim oldValue As Guid? = ItemModel.InvoiceTransID
				' Notifications are raised only when ChangePropertyValue returns True. The
				' _Visible and _InvoiceTransIDLK names are raised alongside the property so that
				' bindings on those dependent members also re-read.
				If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
					RaisePropertyChanged("InvoiceTransID")
					RaisePropertyChanged("InvoiceTransID_Visible")
					RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
				End If
				' These steps run whether or not ChangePropertyValue reported a change, so
				' assigning the current value again still marks the record and the view model as
				' modified.
				ItemModel.MarkAsModified()
				If Attached Then
					' When Attached is True, DirectCast requires ParentCollection to be a
					' ListBaseViewModelCollection(Of IPupilActivityViewModel). Any other type
					' throws InvalidCastException, and a Nothing parent yields Nothing and then
					' fails when Modified is set.
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				' The name string passed here must match the property name, because it identifies
				' which field changed alongside the captured old value.
				PropertyModified("InvoiceTransID", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property InvoiceTransID_Label As String
		Get
			Dim labelText As String = ""
			' If UserGetLabelDsc reports False, the label comes from XperiosLanguage under the key
			' "InvoiceTransID", with "Invoice Trans ID" as the default text.
			If Not UserGetLabelDsc("InvoiceTransID", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("InvoiceTransID")
			' VB string equality treats Nothing as equal to "", so both an empty and a missing
			' user tooltip fall back to the localized text.
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
			End If
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Uses the same resolution order as InvoiceTransID. A missing ItemModel value comes back as
	''' Nothing rather than as a Guid.
	''' </summary>
	Public Overrides Property LeaveReason As Guid?
		Get
			Dim retVal As Guid?
			If Bootstrapper.IsDesignMode Then
				retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				If ItemModel.LeaveReason.HasValue Then
					retVal = ItemModel.LeaveReason
				Else
					retVal = Nothing
				End If
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid? = ItemModel.LeaveReason
				' A change also notifies LeaveReason_Visible and LeaveReason_LeaveReasonLK, so any
				' visibility rule or lookup display tied to this id refreshes.
				If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") Then
					RaisePropertyChanged("LeaveReason")
					RaisePropertyChanged("LeaveReason_Visible")
					RaisePropertyChanged("LeaveReason_LeaveReasonLK")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("LeaveReason", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveReason_Label As String
		Get
			Dim labelText As String = ""
			' The label key is the bare property name, while the tooltip below uses the name plus
			' "_ToolTip". The two are separate entries in the language table.
			If Not UserGetLabelDsc("LeaveReason", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property LeaveReason_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("LeaveReason")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
			End If
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' String properties have no HasValue check. ItemModel's value, which may be Nothing, is
	''' returned as it stands.
	''' </summary>
	Public Overrides Property LeaveReasonInfo As String
		Get
			Dim retVal As String
			If Bootstrapper.IsDesignMode Then
				retVal = "(LeaveReasonInfo Value)"
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.LeaveReasonInfo
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As String)
			' A Nothing value is ignored entirely: no notification and no modified flag. To clear
			' the text, assign an empty string instead.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.LeaveReasonInfo
				If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
					RaisePropertyChanged("LeaveReasonInfo")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("LeaveReasonInfo", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("LeaveReasonInfo", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("LeaveReasonInfo")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
			End If
			Return toolTipText
		End Get
	End Property

	Public Overrides Property LeaveRequestDate As Date?
		Get
			Dim retVal As Date?
			If Bootstrapper.IsDesignMode Then
				' Design mode returns a fixed date literal, so designers always see a populated
				' value.
				retVal = CDate("01-Jan-2000")
			ElseIf ItemModel IsNot Nothing Then
				If ItemModel.LeaveRequestDate.HasValue Then
					retVal = ItemModel.LeaveRequestDate
				Else
					retVal = Nothing
				End If
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of Date?)("LeaveRequestDate")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As Date?)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Date? = ItemModel.LeaveRequestDate
				' A change also notifies LeaveRequestDate_Formatted and LeaveRequestDate_Visible,
				' so the formatted text and the visibility re-evaluate against the new date.
				If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
					RaisePropertyChanged("LeaveRequestDate")
					RaisePropertyChanged("LeaveRequestDate_Formatted")
					RaisePropertyChanged("LeaveRequestDate_Visible")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("LeaveRequestDate", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveRequestDate_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("LeaveRequestDate", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("LeaveRequestDate")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
			End If
			Return toolTipText
		End Get
	End Property

	Public Overrides Property LeaveRequestInfo As String
		Get
			Dim retVal As String
			If Bootstrapper.IsDesignMode Then
				retVal = "(LeaveRequestInfo Value)"
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.LeaveRequestInfo
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As String)
			' As with the other string setters, Nothing is rejected before anything is captured or
			' flagged, so PropertyModified never records a change to Nothing.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.LeaveRequestInfo
				If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
					RaisePropertyChanged("LeaveRequestInfo")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("LeaveRequestInfo", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("LeaveRequestInfo", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("LeaveRequestInfo")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
			End If
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Design mode returns 1D, and the fallback branch assigns Nothing to a Decimal.
	''' </summary>
	Public Overrides Property MultiDiscount As Decimal
		Get
			Dim retVal As Decimal
			If Bootstrapper.IsDesignMode Then
				retVal = 1D
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.MultiDiscount
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of Decimal)("MultiDiscount")
			Else
				' Assigning Nothing to a Decimal gives 0D, so with no model and no lookup the
				' getter returns zero, not a missing value.
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As Decimal)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Decimal = ItemModel.MultiDiscount
				' Only MultiDiscount and MultiDiscount_Formatted are notified, so nothing else
				' bound to this discount refreshes from this setter.
				If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") Then
					RaisePropertyChanged("MultiDiscount")
					RaisePropertyChanged("MultiDiscount_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("MultiDiscount", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property MultiDiscount_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("MultiDiscount", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("MultiDiscount")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
			End If
			Return toolTipText
		End Get
	End Property

	Public Overrides Property MultiDiscountType As String
		Get
			Dim retVal As String
			If Bootstrapper.IsDesignMode Then
				retVal = "(MultiDiscountType Value)"
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.MultiDiscountType
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of String)("MultiDiscountType")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As String)
			' The discount type is a free string. Nothing is refused here, and any other text,
			' including an empty string, is passed to ChangePropertyValue unchecked.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.MultiDiscountType
				If ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
					RaisePropertyChanged("MultiDiscountType")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("MultiDiscountType", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property MultiDiscountType_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("MultiDiscountType", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("MultiDiscountType")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("MultiDiscountType_ToolTip", "Enter Multi Discount Type")
			End If
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' A Single value with design value 1.0F and fallback 0.0F. As with MultiDiscount, a missing
	''' source reads as zero.
	''' </summary>
	Public Overrides Property MultiDiscountValue As Single
		Get
			Dim retVal As Single
			If Bootstrapper.IsDesignMode Then
				retVal = 1.0F
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.MultiDiscountValue
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of Single)("MultiDiscountValue")
			Else
				retVal = 0.0F
			End If
			Return retVal
		End Get
		Set(value As Single)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Single = ItemModel.MultiDiscountValue
				' The _Formatted companion is notified together with the value, so displayed text
				' tracks the stored Single after each effective change.
				If ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
					RaisePropertyChanged("MultiDiscountValue")
					RaisePropertyChanged("MultiDiscountValue_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("MultiDiscountValue", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property MultiDiscountValue_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("MultiDiscountValue", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("MultiDiscountValue")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("MultiDiscountValue_ToolTip", "Enter Multi Discount Value")
			End If
			Return toolTipText
		End Get
	End Property

	Public Overrides Property Narrative As String
		Get
			Dim retVal As String
			If Bootstrapper.IsDesignMode Then
				retVal = "(Narrative Value)"
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.Narrative
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of String)("Narrative")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As String)
			' Narrative follows the string rule: Nothing is ignored. Any non-Nothing text,
			' including an empty string, is stored and flagged as modified.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.Narrative
				If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
					RaisePropertyChanged("Narrative")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("Narrative", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Narrative_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("Narrative", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property Narrative_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("Narrative")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
			End If
			Return toolTipText
		End Get
	End Property

	Public Overrides Property Notes As String
		Get
			Dim retVal As String
			If Bootstrapper.IsDesignMode Then
				retVal = "(Notes Value)"
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.Notes
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of String)("Notes")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As String)
			' Notes behaves the same way as Narrative. Only a non-Nothing value with a present
			' ItemModel reaches ChangePropertyValue and the modified flags.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.Notes
				If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
					RaisePropertyChanged("Notes")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("Notes", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Notes_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("Notes", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("Notes", "Notes")
			End If
			Return labelText
		End Get
	End Property

	Public Overrides ReadOnly Property Notes_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("Notes")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
			End If
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' Unlike the earlier properties, this one is declared here rather than overridden. Its
	''' attribute names the table tblExamSessionApplicant, the column PrerequisiteDate and a
	''' MaxLength of 4.
	''' </summary>
	<VSEditor("tblExamSessionApplicant", "PrerequisiteDate", MaxLength:=4)>
	Public Property PrerequisiteDate As String
		Get
			Dim retVal As String
			If Bootstrapper.IsDesignMode Then
				retVal = "(PrerequisiteDate Value)"
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.PrerequisiteDate
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				' The fallback reads "PrerequisiteDate" by name from the lookup view model, like
				' the overridden properties.
				retVal = LKExamSessionApplicantViewModel.GetValue(Of String)("PrerequisiteDate")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As String)
			' The MaxLength from the attribute is not checked in this setter. Any non-Nothing
			' string is passed on to ChangePropertyValue.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.PrerequisiteDate
				If ChangePropertyValue(ItemModel.PrerequisiteDate, value, "PrerequisiteDate") Then
					RaisePropertyChanged("PrerequisiteDate")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("PrerequisiteDate", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PrerequisiteDate_Label As String
		Get
			Dim labelText As String = ""
			' This label and the tooltip below use the same user-first, localized-fallback scheme
			' as the overridden properties, but are declared on this class only.
			If Not UserGetLabelDsc("PrerequisiteDate", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
			End If
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PrerequisiteDate_Visible As Boolean
		Get
			Dim retVal As Boolean
			' A user rule returning Hide or Show decides visibility outright. Only Notspecified
			' falls through to the built-in rule, and any other enum value hides the field.
			Select Case UserCodeCheckVisibility("PrerequisiteDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					retVal = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					retVal = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified with ViewMode 0, the field shows only when it holds text.
					' For example, Nothing or "" compares equal to "" and hides it, while "2023"
					' shows it. Any other ViewMode shows the field even when it is empty.
					If ViewMode = 0 Then
						If PrerequisiteDate = "" Then
							retVal = False
						Else
							retVal = True
						End If
					Else
						retVal = True
					End If
				Case Else
					' Any CheckVisibilityEnum value other than the three listed lands here and
					' hides the field.
					retVal = False
			End Select
			Return retVal
		End Get
	End Property

	Public ReadOnly Property PrerequisiteDate_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("PrerequisiteDate")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("PrerequisiteDate_ToolTip", "Enter Prerequisite Date")
			End If
			Return toolTipText
		End Get
	End Property

	<VSEditor("tblExamSessionApplicant", "PrerequisiteResult")>
	Public Property PrerequisiteResult As Boolean
		Get
			' Both design mode and the no-source fallback give False, so an applicant with no data
			' reads as an unmet prerequisite.
			Dim retVal As Boolean
			If Bootstrapper.IsDesignMode Then
				retVal = False
			ElseIf ItemModel IsNot Nothing Then
				retVal = ItemModel.PrerequisiteResult
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of Boolean)("PrerequisiteResult")
			Else
				retVal = False
			End If
			Return retVal
		End Get
		Set(value As Boolean)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Boolean = ItemModel.PrerequisiteResult
				' Only PrerequisiteResult itself is notified. The visibility property below does
				' not depend on this value, so it needs no refresh.
				If ChangePropertyValue(ItemModel.PrerequisiteResult, value, "PrerequisiteResult") Then
					RaisePropertyChanged("PrerequisiteResult")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("PrerequisiteResult", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PrerequisiteResult_Label As String
		Get
			Dim labelText As String = ""
			If Not UserGetLabelDsc("PrerequisiteResult", labelText) Then
				labelText = XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
			End If
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PrerequisiteResult_Visible As Boolean
		Get
			Dim retVal As Boolean
			Select Case UserCodeCheckVisibility("PrerequisiteResult")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					retVal = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					retVal = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified the result is True in either ViewMode. Only an explicit
					' Hide or an unlisted enum value hides this field.
					If ViewMode = 0 Then
						retVal = True
					Else
						retVal = True
					End If
				Case Else
					retVal = False
			End Select
			Return retVal
		End Get
	End Property

	Public ReadOnly Property PrerequisiteResult_ToolTip As String
		Get
			Dim toolTipText As String = UserDefinedToolTip("PrerequisiteResult")
			If toolTipText = "" Then
				toolTipText = XperiosLanguage.GetLanguageString("PrerequisiteResult_ToolTip", "Enter Prerequisite Result")
			End If
			Return toolTipText
		End Get
	End Property

	''' <summary>
	''' PupilID links the applicant to a pupil and follows the same Guid? pattern as InvoiceTransID.
	''' </summary>
	Public Overrides Property PupilID As Guid?
		Get
			Dim retVal As Guid?
			If Bootstrapper.IsDesignMode Then
				retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				If ItemModel.PupilID.HasValue Then
					retVal = ItemModel.PupilID
				Else
					retVal = Nothing
				End If
			ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
				retVal = LKExamSessionApplicantViewModel.GetValue(Of Guid?)("PupilID")
			Else
				retVal = Nothing
			End If
			Return retVal
		End Get
		Set(value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid? = ItemModel.PupilID
				' A change also notifies PupilID_Visible and PupilID_PupilIDLK, so any visibility
				' rule or lookup display tied to this id refreshes.
				If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
					RaisePropertyChanged("PupilID")
					RaisePropertyChanged("PupilID_Visible")
					RaisePropertyChanged("PupilID_PupilIDLK")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
				End If
				Modified = True
				PropertyModified("PupilID", oldValue, True)
			End If
		End Set
	End Property

End Class

''' <summary>
''' This interface adds no members. It gives the exam-session-applicant model its own type name
''' while inheriting the IPupilActivityModel contract.
''' </summary>
Public Interface IExamSessionApplicantModel
	Inherits IPupilActivityModel
End Interface

''' <summary>
''' This interface also adds no members and inherits IPupilActivityViewModel. That matches the
''' parent collection type cast to in the setters above.
''' </summary>
Public Interface IExamSessionApplicantViewModel
	Inherits IPupilActivityViewModel
End Interface
