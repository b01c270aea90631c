Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
''' <summary>
''' Contains the associated table link properties.
''' </summary>
Partial Public Class TeacherPayClaimViewModel
	Inherits ListModifyItemBaseViewModel

#Region " Properties "

#Region " Code2Way - Associated Table Links "

	''' <summary>
	''' DiaryID_EventDelegate_Label - This returns the label for column EventDelegate from table ViewModel = DiaryID_DiaryLK, Column = EventDelegate, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_EventDelegate_Label As String
		Get
			Dim CustomValue As String = ""
			' When UserGetLabelDsc returns True, its text replaces the translated label. The
			' override key carries the DiaryID_ prefix, while the language lookup uses the
			' bare column name, so renaming one does not rename the other.
			If Not Me.UserGetLabelDsc("DiaryID_EventDelegate", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_EventDelegate_Visible - This columns property in the code is used to determine the visibility for the EventDelegate Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_EventDelegate_Visible As Boolean
		Get
			' An explicit user Hide or Show always wins. With no user rule, the field is shown
			' in any mode other than read-only; in read-only mode it is shown only when it
			' holds a value.
			Select Case UserCodeCheckVisibility("DiaryID_EventDelegate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							Return If(Me.DiaryID_EventDelegate.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			' This is reached only when UserCodeCheckVisibility returns something other than
			' Hide, Show or Notspecified. Such a field stays hidden.
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "ConsultationEventSession")>
	Public ReadOnly Property DiaryID_ConsultationEventSession As System.Guid?
		Get
			' In design mode a fixed value is returned before DiaryID_DiaryLK is read, so the
			' designer needs no loaded diary entry.
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Returns Nothing when there is no linked diary entry. The read-only visibility
			' rule then treats the field as empty and hides it.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.ConsultationEventSession)
		End Get
	End Property

	''' <summary>
	''' DiaryID_ConsultationEventSession_Label - This returns the label for column ConsultationEventSession from table ViewModel = DiaryID_DiaryLK, Column = ConsultationEventSession, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_ConsultationEventSession_Label As String
		Get
			Dim CustomValue As String = ""
			' The override key is the prefixed property name, and the language key is the bare
			' column name.
			If Not Me.UserGetLabelDsc("DiaryID_ConsultationEventSession", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ConsultationEventSession_Visible - This columns property in the code is used to determine the visibility for the ConsultationEventSession Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_ConsultationEventSession_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_ConsultationEventSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							Return If(Me.DiaryID_ConsultationEventSession.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			' This is reached only for a visibility result other than Hide, Show or
			' Notspecified, which keeps the field hidden.
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "ConsultationEventBooking")>
	Public ReadOnly Property DiaryID_ConsultationEventBooking As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Returns Nothing when there is no linked diary entry, which hides the field in
			' read-only mode.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.ConsultationEventBooking)
		End Get
	End Property

	''' <summary>
	''' DiaryID_ConsultationEventBooking_Label - This returns the label for column ConsultationEventBooking from table ViewModel = DiaryID_DiaryLK, Column = ConsultationEventBooking, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_ConsultationEventBooking_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_ConsultationEventBooking", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ConsultationEventBooking_Visible - This columns property in the code is used to determine the visibility for the ConsultationEventBooking Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_ConsultationEventBooking_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_ConsultationEventBooking")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							Return If(Me.DiaryID_ConsultationEventBooking.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "MadeUp")>
	Public ReadOnly Property DiaryID_MadeUp As System.Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			' With no linked diary entry this reads as False, which cannot be told apart from
			' an entry whose flag is False.
			Return If(DiaryID_DiaryLK Is Nothing, False, DiaryID_DiaryLK.MadeUp)
		End Get
	End Property

	''' <summary>
	''' DiaryID_MadeUp_Label - This returns the label for column MadeUp from table ViewModel = DiaryID_DiaryLK, Column = MadeUp, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_MadeUp_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_MadeUp", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_MadeUp_Visible - This columns property in the code is used to determine the visibility for the MadeUp Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_MadeUp_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_MadeUp")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						' A Boolean always holds a value, so with no user rule this flag is
						' shown in every view mode, including read-only, even when it is
						' False.
						Case Else
							Return True
					End Select
			End Select
			' This is reached only for a visibility result other than Hide, Show or
			' Notspecified, which keeps the flag hidden.
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "MakeUp")>
	Public ReadOnly Property DiaryID_MakeUp As System.Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			' With no linked diary entry this reads as False, which cannot be told apart from
			' an entry whose flag is False.
			Return If(DiaryID_DiaryLK Is Nothing, False, DiaryID_DiaryLK.MakeUp)
		End Get
	End Property

	''' <summary>
	''' DiaryID_MakeUp_Label - This returns the label for column MakeUp from table ViewModel = DiaryID_DiaryLK, Column = MakeUp, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_MakeUp_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_MakeUp", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_MakeUp_Visible - This columns property in the code is used to determine the visibility for the MakeUp Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_MakeUp_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_MakeUp")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						' As with MadeUp, the flag always has a value, so with no user rule it
						' is shown in every view mode.
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "CustomerConfirmed")>
	Public ReadOnly Property DiaryID_CustomerConfirmed As System.DateTime?
		Get
			' In design mode the text is turned into a date by Visual Basic's implicit
			' conversion, so this line only compiles with Option Strict off. The early return
			' means DiaryID_DiaryLK is never read in design mode.
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			' Returns Nothing when there is no linked diary entry. Both the formatted text and
			' the read-only visibility then treat the date as empty.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.CustomerConfirmed)
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerConfirmed_Formatted - Once we have a value from the column CustomerConfirmed in table tblDiary (UseInFormatted = true), we can then format that value here for display in the View's business layer
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerConfirmed_Formatted As String
		Get
			Dim CustomValue As String = ""
			' When UserGetFormattedValue returns True, its text is used as is, even if empty.
			' Otherwise a date with no value yields "" rather than a formatted default.
			If Not Me.UserGetFormattedValue("DiaryID_CustomerConfirmed", CustomValue) Then
				'We just want to return an empty value if the KeyDataField has no value... instead of defaults.
				If Me.DiaryID_CustomerConfirmed.HasValue Then
					' The dd-MMM-yy pattern keeps only the day, the abbreviated month name and
					' a two-digit year. The time of day is dropped, and the years 1924 and
					' 2024 both render as "24". The month abbreviation comes from the UI
					' culture, so it changes with the user's language.
					CustomValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DiaryID_CustomerConfirmed)
				End If
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerConfirmed_Label - This returns the label for column CustomerConfirmed from table ViewModel = DiaryID_DiaryLK, Column = CustomerConfirmed, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerConfirmed_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_CustomerConfirmed", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("CustomerConfirmed", "Customer Confirmed")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerConfirmed_Visible - This columns property in the code is used to determine the visibility for the CustomerConfirmed Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerConfirmed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_CustomerConfirmed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' Dates use HasValue rather than a comparison, so any stored date
							' is shown in read-only mode and only a missing one is hidden.
							Return If(Me.DiaryID_CustomerConfirmed.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "CustomerDisputed")>
	Public ReadOnly Property DiaryID_CustomerDisputed As System.DateTime?
		Get
			' The string is converted implicitly to a date, as for CustomerConfirmed.
			' DiaryID_DiaryLK is not read in design mode.
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.CustomerDisputed)
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerDisputed_Formatted - Once we have a value from the column CustomerDisputed in table tblDiary (UseInFormatted = true), we can then format that value here for display in the View's business layer
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerDisputed_Formatted As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetFormattedValue("DiaryID_CustomerDisputed", CustomValue) Then
				'We just want to return an empty value if the KeyDataField has no value... instead of defaults.
				If Me.DiaryID_CustomerDisputed.HasValue Then
					' Same rules as CustomerConfirmed: an override wins, a missing date gives
					' "", and otherwise the date is shown as dd-MMM-yy in the UI culture.
					CustomValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DiaryID_CustomerDisputed)
				End If
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerDisputed_Label - This returns the label for column CustomerDisputed from table ViewModel = DiaryID_DiaryLK, Column = CustomerDisputed, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerDisputed_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_CustomerDisputed", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerDisputed_Visible - This columns property in the code is used to determine the visibility for the CustomerDisputed Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerDisputed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_CustomerDisputed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							Return If(Me.DiaryID_CustomerDisputed.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary (Length = 1000)
	''' </summary>
	<VSEditor("tblDiary", "CustomerDisputedReason", MaxLength:=1000)>
	Public ReadOnly Property DiaryID_CustomerDisputedReason As System.String
		Get
			' In design mode a labelled placeholder is returned and DiaryID_DiaryLK is not
			' read.
			If Bootstrapper.IsDesignMode Then Return "(CustomerDisputedReason Value)"

			' Returns Nothing when there is no linked diary entry, which the read-only rule
			' treats the same as an empty reason.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.CustomerDisputedReason)
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerDisputedReason_Label - This returns the label for column CustomerDisputedReason from table ViewModel = DiaryID_DiaryLK, Column = CustomerDisputedReason, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerDisputedReason_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_CustomerDisputedReason", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_CustomerDisputedReason_Visible - This columns property in the code is used to determine the visibility for the CustomerDisputedReason Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_CustomerDisputedReason_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_CustomerDisputedReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' In Visual Basic a Nothing string compares equal to "", so the
							' field is hidden in read-only mode when the reason is missing or
							' empty.
							Return If(Me.DiaryID_CustomerDisputedReason = "", False, True)
						Case Else
							Return True
					End Select
			End Select
			' This is reached only for a visibility result other than Hide, Show or
			' Notspecified, which keeps the reason hidden.
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "PayClaimProcessed")>
	Public ReadOnly Property DiaryID_PayClaimProcessed As System.DateTime?
		Get
			' The string is converted implicitly to a date, as for CustomerConfirmed.
			' DiaryID_DiaryLK is not read in design mode.
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.PayClaimProcessed)
		End Get
	End Property

	''' <summary>
	''' DiaryID_PayClaimProcessed_Formatted - Once we have a value from the column PayClaimProcessed in table tblDiary (UseInFormatted = true), we can then format that value here for display in the View's business layer
	''' </summary>
	Public ReadOnly Property DiaryID_PayClaimProcessed_Formatted As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetFormattedValue("DiaryID_PayClaimProcessed", CustomValue) Then
				'We just want to return an empty value if the KeyDataField has no value... instead of defaults.
				If Me.DiaryID_PayClaimProcessed.HasValue Then
					' Same rules as CustomerConfirmed: an override wins, a missing date gives
					' "", and otherwise the date is shown as dd-MMM-yy in the UI culture.
					CustomValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DiaryID_PayClaimProcessed)
				End If
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_PayClaimProcessed_Label - This returns the label for column PayClaimProcessed from table ViewModel = DiaryID_DiaryLK, Column = PayClaimProcessed, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_PayClaimProcessed_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_PayClaimProcessed", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_PayClaimProcessed_Visible - This columns property in the code is used to determine the visibility for the PayClaimProcessed Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_PayClaimProcessed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_PayClaimProcessed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							Return If(Me.DiaryID_PayClaimProcessed.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblDiary
	''' </summary>
	<VSEditor("tblDiary", "CreditProcessed")>
	Public ReadOnly Property DiaryID_CreditProcessed As System.DateTime?
		Get
			' The string is converted implicitly to a date, as for CustomerConfirmed.
			' DiaryID_DiaryLK is not read in design mode.
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.CreditProcessed)
		End Get
	End Property

	''' <summary>
	''' DiaryID_CreditProcessed_Formatted - Once we have a value from the column CreditProcessed in table tblDiary (UseInFormatted = true), we can then format that value here for display in the View's business layer
	''' </summary>
	Public ReadOnly Property DiaryID_CreditProcessed_Formatted As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetFormattedValue("DiaryID_CreditProcessed", CustomValue) Then
				'We just want to return an empty value if the KeyDataField has no value... instead of defaults.
				If Me.DiaryID_CreditProcessed.HasValue Then
					' Same rules as CustomerConfirmed: an override wins, a missing date gives
					' "", and otherwise the date is shown as dd-MMM-yy in the UI culture.
					CustomValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DiaryID_CreditProcessed)
				End If
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_CreditProcessed_Label - This returns the label for column CreditProcessed from table ViewModel = DiaryID_DiaryLK, Column = CreditProcessed, Table = tblDiary
	''' </summary>
	Public ReadOnly Property DiaryID_CreditProcessed_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_CreditProcessed", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("CreditProcessed", "Credit Processed")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_CreditProcessed_Visible - This columns property in the code is used to determine the visibility for the CreditProcessed Property for the tblDiary table
	''' </summary>
	Public ReadOnly Property DiaryID_CreditProcessed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_CreditProcessed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							Return If(Me.DiaryID_CreditProcessed.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblActivityPlanYear
	''' </summary>
	<VSEditor("tblActivityPlanYear", "ActivityPlan")>
	Public ReadOnly Property DiaryID_ActivityPlan As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Returns Nothing when there is no linked diary entry, which hides the field in
			' read-only mode.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.ActivityPlan)
		End Get
	End Property

	''' <summary>
	''' DiaryID_ActivityPlan_Label - This returns the label for column ActivityPlan from table ViewModel = DiaryID_DiaryLK, Column = ActivityPlan, Table = tblActivityPlanYear
	''' </summary>
	Public ReadOnly Property DiaryID_ActivityPlan_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_ActivityPlan", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ActivityPlan_Visible - This columns property in the code is used to determine the visibility for the ActivityPlan Property for the tblActivityPlanYear table
	''' </summary>
	Public ReadOnly Property DiaryID_ActivityPlan_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_ActivityPlan")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							Return If(Me.DiaryID_ActivityPlan.HasValue, True, False)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = 
	''' </summary>
	<VSEditor("", "FirstName", MaxLength:=30)>
	Public ReadOnly Property DiaryID_FirstName As System.String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

			' Returns Nothing when there is no linked diary entry, which hides the name in
			' read-only mode.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.FirstName)
		End Get
	End Property

	''' <summary>
	''' DiaryID_FirstName_Label - This returns the label for column FirstName from table ViewModel = DiaryID_DiaryLK, Column = FirstName, Table = 
	''' </summary>
	Public ReadOnly Property DiaryID_FirstName_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_FirstName", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_FirstName_Visible - This columns property in the code is used to determine the visibility for the FirstName Property for the  table
	''' </summary>
	Public ReadOnly Property DiaryID_FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' Nothing and "" both count as empty here, so a missing first name
							' and a blank one are both hidden in read-only mode.
							Return If(Me.DiaryID_FirstName = "", False, True)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = 
	''' </summary>
	<VSEditor("", "LastName", MaxLength:=30)>
	Public ReadOnly Property DiaryID_LastName As System.String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

			' Returns Nothing when there is no linked diary entry, which hides the name in
			' read-only mode.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.LastName)
		End Get
	End Property

	''' <summary>
	''' DiaryID_LastName_Label - This returns the label for column LastName from table ViewModel = DiaryID_DiaryLK, Column = LastName, Table = 
	''' </summary>
	Public ReadOnly Property DiaryID_LastName_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_LastName", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_LastName_Visible - This columns property in the code is used to determine the visibility for the LastName Property for the  table
	''' </summary>
	Public ReadOnly Property DiaryID_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' As with FirstName, a missing or empty last name is hidden in
							' read-only mode.
							Return If(Me.DiaryID_LastName = "", False, True)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblContact (Length = 100)
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property DiaryID_ContactName As System.String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"

			' Returns Nothing when there is no linked diary entry, which hides the contact
			' name in read-only mode.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.ContactName)
		End Get
	End Property

	''' <summary>
	''' DiaryID_ContactName_Label - This returns the label for column ContactName from table ViewModel = DiaryID_DiaryLK, Column = ContactName, Table = tblContact
	''' </summary>
	Public ReadOnly Property DiaryID_ContactName_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_ContactName", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ContactName_Visible - This columns property in the code is used to determine the visibility for the ContactName Property for the tblContact table
	''' </summary>
	Public ReadOnly Property DiaryID_ContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_ContactName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' A missing or empty contact name is hidden in read-only mode,
							' because Nothing equals "" in this comparison.
							Return If(Me.DiaryID_ContactName = "", False, True)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblActivityRate (Length = 500)
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
	Public ReadOnly Property DiaryID_ActivityRateDsc As System.String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"

			' Returns Nothing when there is no linked diary entry, which hides the description
			' in read-only mode.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.ActivityRateDsc)
		End Get
	End Property

	''' <summary>
	''' DiaryID_ActivityRateDsc_Label - This returns the label for column ActivityRateDsc from table ViewModel = DiaryID_DiaryLK, Column = ActivityRateDsc, Table = tblActivityRate
	''' </summary>
	Public ReadOnly Property DiaryID_ActivityRateDsc_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_ActivityRateDsc", CustomValue) Then
				' Unlike the other labels, the fallback text here is not the key split into
				' words: ActivityRateDsc is shown as "Activity Rate".
				CustomValue = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ActivityRateDsc_Visible - This columns property in the code is used to determine the visibility for the ActivityRateDsc Property for the tblActivityRate table
	''' </summary>
	Public ReadOnly Property DiaryID_ActivityRateDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_ActivityRateDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' A missing or empty rate description is hidden in read-only mode.
							Return If(Me.DiaryID_ActivityRateDsc = "", False, True)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblActivityRate (Length = 1)
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
	Public ReadOnly Property DiaryID_ActivityPlanType As System.String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ActivityPlanType Value)"

			' Returns Nothing when there is no linked diary entry, which hides the plan type
			' in read-only mode.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, DiaryID_DiaryLK.ActivityPlanType)
		End Get
	End Property

	''' <summary>
	''' DiaryID_ActivityPlanType_Label - This returns the label for column ActivityPlanType from table ViewModel = DiaryID_DiaryLK, Column = ActivityPlanType, Table = tblActivityRate
	''' </summary>
	Public ReadOnly Property DiaryID_ActivityPlanType_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_ActivityPlanType", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ActivityPlanType_Visible - This columns property in the code is used to determine the visibility for the ActivityPlanType Property for the tblActivityRate table
	''' </summary>
	Public ReadOnly Property DiaryID_ActivityPlanType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_ActivityPlanType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' A missing or empty plan type is hidden in read-only mode.
							Return If(Me.DiaryID_ActivityPlanType = "", False, True)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblActivityRate
	''' </summary>
	<VSEditor("tblActivityRate", "PupilDuration")>
	Public ReadOnly Property DiaryID_PupilDuration As System.Int32?
		Get
			' The design placeholder is non-zero, so the read-only visibility rule would count
			' it as present.
			If Bootstrapper.IsDesignMode Then Return 1

			' The cast to Integer? is needed: without it the If operator would take Integer as
			' its result type, and a missing diary entry would come back as 0 instead of
			' Nothing.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, CType(DiaryID_DiaryLK.PupilDuration, Integer?))
		End Get
	End Property

	''' <summary>
	''' DiaryID_PupilDuration_Label - This returns the label for column PupilDuration from table ViewModel = DiaryID_DiaryLK, Column = PupilDuration, Table = tblActivityRate
	''' </summary>
	Public ReadOnly Property DiaryID_PupilDuration_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_PupilDuration", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_PupilDuration_Visible - This columns property in the code is used to determine the visibility for the PupilDuration Property for the tblActivityRate table
	''' </summary>
	Public ReadOnly Property DiaryID_PupilDuration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_PupilDuration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' Only a duration of exactly 0 hides the field in read-only mode.
							' Any other whole number, including a negative one, keeps it
							' shown.
							Return If(Me.DiaryID_PupilDuration = 0, False, True)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblActivityRate
	''' </summary>
	<VSEditor("tblActivityRate", "ContactTimeEquiv")>
	Public ReadOnly Property DiaryID_ContactTimeEquiv As System.Single?
		Get
			' The design placeholder is non-zero, so the read-only visibility rule would count
			' it as present.
			If Bootstrapper.IsDesignMode Then Return 1

			' As with PupilDuration, casting to Single? keeps a missing diary entry as
			' Nothing. Without the cast, the If operator would settle on Single and return 0.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, CType(DiaryID_DiaryLK.ContactTimeEquiv, Single?))
		End Get
	End Property

	''' <summary>
	''' DiaryID_ContactTimeEquiv_Formatted - Once we have a value from the column ContactTimeEquiv in table tblActivityRate (UseInFormatted = true), we can then format that value here for display in the View's business layer
	''' </summary>
	Public ReadOnly Property DiaryID_ContactTimeEquiv_Formatted As String
		Get
			' When UserGetFormattedValue returns True, its text is used as is. Unlike the
			' dates, this property has no separate HasValue check; the empty result for a
			' missing value comes from String.Format itself.
			Dim CustomValue As String = ""
			If Not Me.UserGetFormattedValue("DiaryID_ContactTimeEquiv", CustomValue) Then
				' No format provider is passed, so the number follows the current culture, not
				' the UI culture used for the dates above. For example, 1.5 renders as "1.5"
				' or "1,5" depending on that culture. A missing value formats as an empty
				' string.
				CustomValue = String.Format("{0}", Me.DiaryID_ContactTimeEquiv)
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ContactTimeEquiv_Label - This returns the label for column ContactTimeEquiv from table ViewModel = DiaryID_DiaryLK, Column = ContactTimeEquiv, Table = tblActivityRate
	''' </summary>
	Public ReadOnly Property DiaryID_ContactTimeEquiv_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_ContactTimeEquiv", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
			End If
			Return CustomValue
		End Get
	End Property

	''' <summary>
	''' DiaryID_ContactTimeEquiv_Visible - This columns property in the code is used to determine the visibility for the ContactTimeEquiv Property for the tblActivityRate table
	''' </summary>
	Public ReadOnly Property DiaryID_ContactTimeEquiv_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID_ContactTimeEquiv")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.ReadOnly
							' The comparison is exact, so only 0.0 hides the field in
							' read-only mode. A small value such as 0.01 stays visible.
							Return If(Me.DiaryID_ContactTimeEquiv = 0.0F, False, True)
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From ViewModel = DiaryID_DiaryLK, Column = DiaryID, Table = tblActivityRate
	''' </summary>
	<VSEditor("tblActivityRate", "BandTimeEquivType")>
	Public ReadOnly Property DiaryID_BandTimeEquivType As System.Boolean?
		Get
			If Bootstrapper.IsDesignMode Then Return False

			' Casting to Boolean? keeps a missing diary entry as Nothing. Without it, the If
			' operator would settle on Boolean and return False, which is indistinguishable
			' from a real False.
			Return If(DiaryID_DiaryLK Is Nothing, Nothing, CType(DiaryID_DiaryLK.BandTimeEquivType, Boolean?))
		End Get
	End Property

	''' <summary>
	''' DiaryID_BandTimeEquivType_Label - This returns the label for column BandTimeEquivType from table ViewModel = DiaryID_DiaryLK, Column = BandTimeEquivType, Table = tblActivityRate
	''' </summary>
	Public ReadOnly Property DiaryID_BandTimeEquivType_Label As String
		Get
			Dim CustomValue As String = ""
			If Not Me.UserGetLabelDsc("DiaryID_BandTimeEquivType", CustomValue) Then
				CustomValue = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
			End If
			Return CustomValue
		End Get
	End Property

#End Region

#End Region


End Class
