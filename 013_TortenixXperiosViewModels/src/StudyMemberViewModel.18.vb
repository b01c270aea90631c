' Exposes the fields of the study-member record held by PreviousStudyMember_StudyMemberLK as flat,
' bindable properties of StudyMemberViewModel. Most fields come as a group: a value property, a
' _Label, usually a _Visible, and for dates and the VAT rate a _Formatted text. Reads go through
' the LKStudyMemberViewModel, but writes go to its LKStudyMemberModel. Per-field hooks
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) are keyed by the full property
' name and are asked first, so they override every default below. In design mode, unless
' IsLoadingFull is set, the value getters return fixed placeholders instead of touching the linked
' record.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Threading
Imports Zendevio.Models

Partial Public Class StudyMemberViewModel
	Implements ITaskPanelViewModel
	' Set while the full record is being loaded; the design-time placeholders below give way to it.
	Public Property IsLoadingFull As Boolean
	#Region "PreviousStudyMember_LeaveRequestDate"
	
	''' <summary>
	''' Display text for the leave request date. The UserGetFormattedValue hook is asked first under
	''' the full property name; if it returns True, strValue as it stands after the call is returned
	''' unchanged. Otherwise a date with a value is formatted, and no value gives "".
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Formatted As String
		Get
			Dim strValue As String = ""
			If Me.UserGetFormattedValue("PreviousStudyMember_LeaveRequestDate", strValue) = True Then
				Return strValue
			End If
			If Me.PreviousStudyMember_LeaveRequestDate.HasValue Then
				' The Nullable is boxed to its underlying Date, so the "dd-MMM-yy" pattern
				' applies. With an English UI culture, 5 March 2021 becomes "05-Mar-21".
				' CurrentUICulture is passed, so month abbreviations follow the UI language rather
				' than the formatting culture.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", PreviousStudyMember_LeaveRequestDate)
			End If
			Return ""
		End Get
	End Property
	
	''' <summary>
	''' Caption for the field. A label from the user hook wins. Otherwise the language lookup uses
	''' the bare column name without the PreviousStudyMember_ prefix, so this caption shares its
	''' entry with any other screen that shows the same column.
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_LeaveRequestDate", strValue) = True Then
				Return strValue
			End If
			' "Leave Request Date" is passed as the second argument, as the readable English form
			' of the key.
			Dim strDesc As String = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
			Return strDesc
		End Get
	End Property
	
	''' <summary>
	''' Decides whether the field is shown, in a fixed order: an explicit UserHide or UserShow from
	''' the hook settles it at once. Any other hook result falls through to the mode rule below.
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_LeaveRequestDate")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			' In read-only mode an empty date is hidden, so blank rows are not shown. In any other
			' view mode the field is always shown, so the user can fill it in.
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					If Me.PreviousStudyMember_LeaveRequestDate Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_LeaveRequestInfo"
	
	''' <summary>
	''' VSEditor binds this property to column LeaveRequestInfo of tblStudyMember with a
	''' 255-character limit. The getter reads from the linked record; the setter writes to its
	''' model.
	''' </summary>
	<VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)>
	_
	Public Property PreviousStudyMember_LeaveRequestInfo As String
		Get
			' The placeholder shows in the designer only while no full record is loading. Once
			' IsLoadingFull is True, the real path below runs even in design mode.
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Return "(LeaveRequestInfo Value)"
			End If
			' With no linked record the getter returns Nothing instead of failing. Bindings and
			' the _Visible check then see an empty value.
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.LeaveRequestInfo
		End Get
		Set(ByVal Value As String)
			' When there is no linked record, the assignment is silently dropped. Nothing in this
			' setter raises a change notification.
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			' The write goes to the model behind the linked view model, while the getter reads
			' through the view model itself.
			vm.LKStudyMemberModel.LeaveRequestInfo = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_LeaveRequestInfo", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
			Return strDesc
		End Get
	End Property
	
	''' <summary>
	''' Same decision order as the other _Visible properties: the hook first, then read-only mode
	''' hides an empty value.
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_LeaveRequestInfo")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' VB string equality treats Nothing as equal to "", so a missing linked record
					' and an empty text both hide the field in read-only mode.
					If Me.PreviousStudyMember_LeaveRequestInfo = "" Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_LeaveReason"
	
	''' <summary>
	''' A nullable Guid column of tblStudyMember, read from and written to the linked record like
	''' the text fields.
	''' </summary>
	<VSEditor("tblStudyMember", "LeaveReason")>
	_
	Public Property PreviousStudyMember_LeaveReason As Nullable(Of Guid)
		Get
			' The design-time placeholder is a fixed Guid, so the designer never needs a linked
			' record.
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim guidValue As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return guidValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.LeaveReason
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			' A Nothing value is written through as is, so this field can be cleared, unlike
			' VATCode below.
			vm.LKStudyMemberModel.LeaveReason = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_LeaveReason_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_LeaveReason", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_LeaveReason_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_LeaveReason")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' For a Nullable, Is Nothing is True when it has no value. That covers both an
					' unset reason and the Nothing returned when there is no linked record.
					If Me.PreviousStudyMember_LeaveReason Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_LeaveReasonInfo"
	
	''' <summary>
	''' Same text pattern as LeaveRequestInfo, mapped to the LeaveReasonInfo column with the same
	''' 255-character limit.
	''' </summary>
	<VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)>
	_
	Public Property PreviousStudyMember_LeaveReasonInfo As String
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Return "(LeaveReasonInfo Value)"
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.LeaveReasonInfo
		End Get
		Set(ByVal Value As String)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.LeaveReasonInfo = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_LeaveReasonInfo", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_LeaveReasonInfo")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' Nothing and "" both count as empty here, by VB string comparison, and hide
					' the field in read-only mode.
					If Me.PreviousStudyMember_LeaveReasonInfo = "" Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_FinishDate"
	
	''' <summary>
	''' A nullable date column. The getter returns Nothing both when the record has no finish date
	''' and when there is no linked record.
	''' </summary>
	<VSEditor("tblStudyMember", "FinishDate")>
	_
	Public Property PreviousStudyMember_FinishDate As Nullable(Of Date)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				' The fixed design-time date is built from a string by VB's CType conversion and
				' only appears in the designer.
				Dim dtValue As Date = CType("01-Jan-2000", Date)
				Return dtValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.FinishDate
		End Get
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.FinishDate = Value
		End Set
	End Property
	
	''' <summary>
	''' Uses the same hook-first, then "dd-MMM-yy" in CurrentUICulture rule as the other date
	''' fields. A finish date of 31 July 2019 reads "31-Jul-19" under an English UI culture, and no
	''' date gives "".
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_FinishDate_Formatted As String
		Get
			Dim strValue As String = ""
			If Me.UserGetFormattedValue("PreviousStudyMember_FinishDate", strValue) = True Then
				Return strValue
			End If
			If Me.PreviousStudyMember_FinishDate.HasValue Then
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", PreviousStudyMember_FinishDate)
			End If
			Return ""
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_FinishDate_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_FinishDate", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_FinishDate_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_FinishDate")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' A finish date with no value is hidden in read-only mode. In edit mode it
					' stays visible so it can be entered.
					If Me.PreviousStudyMember_FinishDate Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_InvoiceTransID"
	
	''' <summary>
	''' A nullable Guid column of tblStudyMember, mapped to InvoiceTransID. It has no _Formatted
	''' text, so the raw value is what binds.
	''' </summary>
	<VSEditor("tblStudyMember", "InvoiceTransID")>
	_
	Public Property PreviousStudyMember_InvoiceTransID As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim guidValue As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return guidValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.InvoiceTransID
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			' As with LeaveReason, Nothing is written through, so the link can be removed via this
			' property.
			vm.LKStudyMemberModel.InvoiceTransID = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_InvoiceTransID_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_InvoiceTransID", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_InvoiceTransID_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_InvoiceTransID")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' An unset InvoiceTransID is hidden in read-only mode.
					If Me.PreviousStudyMember_InvoiceTransID Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_VATCode"
	
	''' <summary>
	''' A nullable Guid exposed for the VATCode column. Its setter, unlike the other Guid fields,
	''' refuses Nothing.
	''' </summary>
	<VSEditor("tblStudyMember", "VATCode")>
	_
	Public Property PreviousStudyMember_VATCode As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim guidValue As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return guidValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.VATCode
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			' A Nothing value is ignored, not stored, so VATCode cannot be cleared through this
			' property; the previous value stays.
			If Value Is Nothing = True Then
				Exit Property
			End If
			' The Nullable is unwrapped to a plain Guid before assignment. This is safe only
			' because the Nothing case has already returned.
			vm.LKStudyMemberModel.VATCode = CType(Value, Guid)
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_VATCode_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_VATCode", strValue) = True Then
				Return strValue
			End If
			' The fallback caption is "VATCode" with no space, unlike the spaced captions of the
			' other fields.
			Dim strDesc As String = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_VATCode_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_VATCode")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					If Me.PreviousStudyMember_VATCode Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_VATRate"
	
	''' <summary>
	''' VATRate is a plain Single, not a Nullable, so "no value" cannot be told apart from a rate of
	''' zero.
	''' </summary>
	<VSEditor("tblStudyMember", "VATRate")>
	_
	Public Property PreviousStudyMember_VATRate As Single
		Get
			' The design-time placeholder rate is 1.
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim sngValue As Single = CType(1, Single)
				Return sngValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				' Returning Nothing from a Single property yields 0 in VB, so a missing linked
				' record reads as a rate of 0.
				Return Nothing
			End If
			Return vm.VATRate
		End Get
		Set(ByVal Value As Single)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			' The rate is written straight to the model; no range check is made on it here.
			vm.LKStudyMemberModel.VATRate = Value
		End Set
	End Property
	
	''' <summary>
	''' Display text for the rate. The user hook wins; otherwise the number is written with no
	''' format pattern.
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_VATRate_Formatted As String
		Get
			Dim strValue As String = ""
			If Me.UserGetFormattedValue("PreviousStudyMember_VATRate", strValue) = True Then
				Return strValue
			End If
			' No format provider is passed, so the current thread culture decides the decimal
			' separator: 17.5 shows as "17.5" under an English culture and "17,5" under one that
			' uses commas. A missing linked record shows "0".
			Return String.Format("{0}", PreviousStudyMember_VATRate)
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_VATRate_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_VATRate", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_VATRate_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_VATRate")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' Because the rate is a non-nullable Single, a genuine zero rate and a missing
					' linked record are both hidden in read-only mode.
					If Me.PreviousStudyMember_VATRate = 0 Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_OfferDate"
	
	''' <summary>
	''' A nullable date for the OfferDate column, following the same read-from-view-model,
	''' write-to-model split as the other dates.
	''' </summary>
	<VSEditor("tblStudyMember", "OfferDate")>
	_
	Public Property PreviousStudyMember_OfferDate As Nullable(Of Date)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim dtValue As Date = CType("01-Jan-2000", Date)
				Return dtValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.OfferDate
		End Get
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.OfferDate = Value
		End Set
	End Property
	
	''' <summary>
	''' Hook first, then "dd-MMM-yy" in the UI culture: an offer dated 1 December 2020 gives
	''' "01-Dec-20" in English. No date gives "".
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_OfferDate_Formatted As String
		Get
			Dim strValue As String = ""
			If Me.UserGetFormattedValue("PreviousStudyMember_OfferDate", strValue) = True Then
				Return strValue
			End If
			If Me.PreviousStudyMember_OfferDate.HasValue Then
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", PreviousStudyMember_OfferDate)
			End If
			Return ""
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_OfferDate_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_OfferDate", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_OfferDate_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_OfferDate")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' An offer date with no value is hidden in read-only mode only.
					If Me.PreviousStudyMember_OfferDate Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_InviteDate"
	
	''' <summary>
	''' A nullable date for the InviteDate column. It returns Nothing when there is no linked
	''' record.
	''' </summary>
	<VSEditor("tblStudyMember", "InviteDate")>
	_
	Public Property PreviousStudyMember_InviteDate As Nullable(Of Date)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim dtValue As Date = CType("01-Jan-2000", Date)
				Return dtValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.InviteDate
		End Get
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.InviteDate = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_InviteDate_Formatted As String
		Get
			Dim strValue As String = ""
			If Me.UserGetFormattedValue("PreviousStudyMember_InviteDate", strValue) = True Then
				Return strValue
			End If
			If Me.PreviousStudyMember_InviteDate.HasValue Then
				' Passing the Nullable boxes its Date, so the format pattern applies; this line
				' runs only after HasValue has been checked.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", PreviousStudyMember_InviteDate)
			End If
			Return ""
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_InviteDate_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_InviteDate", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_InviteDate_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_InviteDate")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' Read-only mode hides an unset invite date; edit mode always shows it.
					If Me.PreviousStudyMember_InviteDate Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_AcceptDate"
	
	''' <summary>
	''' A nullable date for the AcceptDate column, handled like the other date fields of the linked
	''' record.
	''' </summary>
	<VSEditor("tblStudyMember", "AcceptDate")>
	_
	Public Property PreviousStudyMember_AcceptDate As Nullable(Of Date)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim dtValue As Date = CType("01-Jan-2000", Date)
				Return dtValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.AcceptDate
		End Get
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.AcceptDate = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_AcceptDate_Formatted As String
		Get
			Dim strValue As String = ""
			If Me.UserGetFormattedValue("PreviousStudyMember_AcceptDate", strValue) = True Then
				Return strValue
			End If
			If Me.PreviousStudyMember_AcceptDate.HasValue Then
				' Formats the acceptance date as day, abbreviated month and two-digit year in the
				' UI culture, e.g. "09-Jun-22".
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", PreviousStudyMember_AcceptDate)
			End If
			Return ""
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_AcceptDate_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_AcceptDate", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("AcceptDate", "Accept Date")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_AcceptDate_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_AcceptDate")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' A missing acceptance date is hidden in read-only mode.
					If Me.PreviousStudyMember_AcceptDate Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_OfferInfo"
	
	''' <summary>
	''' A long text column: VSEditor caps OfferInfo at 10000 characters, far above the 255 of the
	''' leave texts.
	''' </summary>
	<VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
	_
	Public Property PreviousStudyMember_OfferInfo As String
		Get
			' The designer shows a readable placeholder so the field's layout can be judged
			' without data.
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Return "(OfferInfo Value)"
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.OfferInfo
		End Get
		Set(ByVal Value As String)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.OfferInfo = Value
		End Set
	End Property
	
	''' <summary>
	''' The caption falls back to "Offer Info" when neither the hook nor the language table supplies
	''' one.
	''' </summary>
	Public ReadOnly Property PreviousStudyMember_OfferInfo_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_OfferInfo", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("OfferInfo", "Offer Info")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_OfferInfo_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_OfferInfo")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' An empty or Nothing offer text hides the field in read-only mode.
					If Me.PreviousStudyMember_OfferInfo = "" Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_ChangeRequestDate"
	
	''' <summary>
	''' A nullable date for the ChangeRequestDate column, following the same pattern as the other
	''' dates.
	''' </summary>
	<VSEditor("tblStudyMember", "ChangeRequestDate")>
	_
	Public Property PreviousStudyMember_ChangeRequestDate As Nullable(Of Date)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim dtValue As Date = CType("01-Jan-2000", Date)
				Return dtValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.ChangeRequestDate
		End Get
		Set(ByVal Value As Nullable(Of Date))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.ChangeRequestDate = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Formatted As String
		Get
			Dim strValue As String = ""
			If Me.UserGetFormattedValue("PreviousStudyMember_ChangeRequestDate", strValue) = True Then
				Return strValue
			End If
			If Me.PreviousStudyMember_ChangeRequestDate.HasValue Then
				' Same rule as the other dates: 14 February 2023 shows as "14-Feb-23" under an
				' English UI culture.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", PreviousStudyMember_ChangeRequestDate)
			End If
			Return ""
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_ChangeRequestDate", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_ChangeRequestDate")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' An unset change-request date is hidden in read-only mode.
					If Me.PreviousStudyMember_ChangeRequestDate Is Nothing = True Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_ChangeRequestInfo"
	
	''' <summary>
	''' Text column ChangeRequestInfo, capped at 1000 characters by VSEditor.
	''' </summary>
	<VSEditor("tblStudyMember", "ChangeRequestInfo", MaxLength:=1000)>
	_
	Public Property PreviousStudyMember_ChangeRequestInfo As String
		Get
			' The placeholder applies only in design mode while no full record is loading.
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Return "(ChangeRequestInfo Value)"
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			Return vm.ChangeRequestInfo
		End Get
		Set(ByVal Value As String)
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			vm.LKStudyMemberModel.ChangeRequestInfo = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_ChangeRequestInfo", strValue) = True Then
				Return strValue
			End If
			Dim strDesc As String = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
			Return strDesc
		End Get
	End Property
	
	Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo_Visible As Boolean
		Get
			Dim chkVis As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PreviousStudyMember_ChangeRequestInfo")
			Select Case chkVis
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
					Return True
			End Select
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
				
					' Nothing and "" both hide the change-request text in read-only mode.
					If Me.PreviousStudyMember_ChangeRequestInfo = "" Then
						Return False
					Else
						Return True
					End If
			Else
				Return True
			End If
			Return False
		End Get
	End Property
	
	#End Region
	
	#Region "PreviousStudyMember_PreviousStudyMember"
	
	''' <summary>
	''' Exposes the linked record's own PreviousStudyMember key, a nullable Guid. It carries a label
	''' but no visibility or formatting properties.
	''' </summary>
	<VSEditor("tblStudyMember", "PreviousStudyMember")>
	_
	Public Property PreviousStudyMember_PreviousStudyMember As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode AndAlso Me.IsLoadingFull = False Then
				Dim guidValue As Guid = Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return guidValue
			End If
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Return Nothing
			End If
			' Returns the key stored on the linked record, or Nothing when
			' PreviousStudyMember_StudyMemberLK gives no record.
			Return vm.PreviousStudyMember
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			Dim vm As LKStudyMemberViewModel = Me.PreviousStudyMember_StudyMemberLK
			If vm Is Nothing = True Then
				Exit Property
			End If
			' Setting Nothing clears the linked record's reference; the write is dropped if there
			' is no linked record.
			vm.LKStudyMemberModel.PreviousStudyMember = Value
		End Set
	End Property
	
	Public ReadOnly Property PreviousStudyMember_PreviousStudyMember_Label As String
		Get
			Dim strValue As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember_PreviousStudyMember", strValue) = True Then
				Return strValue
			End If
			' The language key is the bare column name "PreviousStudyMember", with "Previous Study
			' Member" as the fallback caption.
			Dim strDesc As String = XperiosLanguage.GetLanguageString("PreviousStudyMember", "Previous Study Member")
			Return strDesc
		End Get
	End Property
	
	#End Region
End Class
