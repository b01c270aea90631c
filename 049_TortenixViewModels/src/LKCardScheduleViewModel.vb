' Wraps a single card schedule record for display. Each record field gets a value getter plus a
' label, a visibility flag and sometimes a formatted text. GetItem fetches the record through
' CardScheduleProxy and stores it in LKCardScheduleModel, which is the only state the getters
' share. Until a model is stored, or while running in design mode, value getters return fixed
' placeholders instead of reading the model. Labels and formatted text first ask the inherited
' user hooks and fall back to built-in defaults, while visibility combines the per-field setting
' with a value check.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


''' <summary>
''' Only the members marked Implements are reachable through ILKCardScheduleViewModel; the _Label,
''' _Visible and _Formatted companions exist only on this class for binding.
''' </summary>
Public Class LKCardScheduleViewModel
	Inherits Tortenix.Core.ViewModels.LKBaseViewModel
	Implements ILKCardScheduleViewModel

	''' <summary>
	''' Nothing is initialised here, so LKCardScheduleModel stays Nothing and every value getter
	''' returns its placeholder until GetItem succeeds or the model is assigned.
	''' </summary>
	Public Sub New()
	End Sub


	''' <summary>
	''' As an auto-property its setter raises no change notification, so bindings to the derived
	''' properties below do not refresh just because this is assigned.
	''' </summary>
	Public Property LKCardScheduleModel As LKCardScheduleModel Implements ILKCardScheduleViewModel.LKCardScheduleModel

	Public Overrides ReadOnly Property ID As Guid
		Get
			' Checking for design mode or a missing model first returns a placeholder Guid instead
			' of dereferencing Nothing; the same guard pattern opens every value getter below.
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKCardScheduleModel.ID
		End Get
	End Property

	'CardSchedule
	Public ReadOnly Property CardSchedule_Label As String
		Get
			' UserGetLabelDsc fills value ByRef and returns True when it supplies a label; only on
			' False is the language lookup used, with the field name as key and the English text
			' as the default.
			Dim value As String = ""
			If UserGetLabelDsc("CardSchedule", value) = False Then
				value = Language.GetLanguageString("CardSchedule", "Card Schedule")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property CardSchedule_Visible As Boolean
		Get
			' Maps the per-field visibility setting to a Boolean; any enum value not listed falls
			' to Case Else and hides the field.
			Select Case UserCodeCheckVisibility("CardSchedule")
				Case TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				' CardSchedule has no value property of its own, so the has-value mode cannot test
				' anything and simply shows the label.
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	'InvoiceTransID
	Public ReadOnly Property InvoiceTransID As Guid Implements ILKCardScheduleViewModel.InvoiceTransID
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKCardScheduleModel.InvoiceTransID
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("InvoiceTransID", value) = False Then
				value = Language.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InvoiceTransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				' Unlike the string fields, the has-value mode does not inspect the Guid, so an
				' unset ID is still shown.
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	'TotalDue
	Public ReadOnly Property TotalDue As Decimal Implements ILKCardScheduleViewModel.TotalDue
		Get
			' The design-time placeholder is 1 rather than 0, so the has-value rule in
			' TotalDue_Visible keeps the field visible in the designer.
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return 1
			Return LKCardScheduleModel.TotalDue
		End Get
	End Property
	Public ReadOnly Property TotalDue_Formatted As String
		Get
			Dim fmValue As String = ""
			' UserGetFormattedValue can supply the text; otherwise the "c" format uses the current
			' culture's currency pattern, e.g. 1234.5 under en-US becomes "$1,234.50".
			If UserGetFormattedValue("TotalDue", fmValue) = False Then
				fmValue = String.Format("{0:c}", TotalDue)
			End If
			Return fmValue
		End Get
	End Property
	Public ReadOnly Property TotalDue_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("TotalDue", value) = False Then
				value = Language.GetLanguageString("TotalDue", "Total Due")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property TotalDue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TotalDue")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					' Only exactly zero hides the amount; negative totals count as having a value
					' and stay visible.
					If TotalDue = 0 Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'DueBy
	Public ReadOnly Property DueBy As Date Implements ILKCardScheduleViewModel.DueBy
		Get
			' The string literal relies on Visual Basic's implicit String-to-Date conversion,
			' which only compiles with Option Strict off and parses using the current culture.
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "01-Jan-2000"
			Return LKCardScheduleModel.DueBy
		End Get
	End Property
	Public ReadOnly Property DueBy_Formatted As String
		Get
			Dim fmValue As String = ""
			If UserGetFormattedValue("DueBy", fmValue) = False Then
				' Uses CurrentUICulture rather than CurrentCulture, so the abbreviated month name
				' follows the UI language; the pattern gives a two-digit day, a short month name
				' and a two-digit year, separated by hyphens.
				fmValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueBy)
			End If
			Return fmValue
		End Get
	End Property
	Public ReadOnly Property DueBy_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("DueBy", value) = False Then
				value = Language.GetLanguageString("DueBy", "Due By")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property DueBy_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DueBy")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					' Comparing with Nothing tests against the default Date value, so a date the
					' model never set hides the field while any real date shows it.
					If DueBy = Nothing Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'Notes
	Public ReadOnly Property Notes As String Implements ILKCardScheduleViewModel.Notes
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "(Notes Value)"
			Return LKCardScheduleModel.Notes
		End Get
	End Property
	Public ReadOnly Property Notes_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Notes", value) = False Then
				value = Language.GetLanguageString("Notes", "Notes")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property Notes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Notes")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					' Visual Basic's string = treats Nothing as equal to "", so both a null and an
					' empty note hide the field; the other string fields below rely on the same
					' rule.
					If Notes = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'Debtor
	Public ReadOnly Property Debtor As Guid Implements ILKCardScheduleViewModel.Debtor
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKCardScheduleModel.Debtor
		End Get
	End Property
	Public ReadOnly Property Debtor_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Debtor", value) = False Then
				value = Language.GetLanguageString("Debtor", "Debtor")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					' As with InvoiceTransID, the Guid is not checked in has-value mode, so the
					' debtor is always shown unless the setting says otherwise.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	'Status
	Public ReadOnly Property Status As String Implements ILKCardScheduleViewModel.Status
		Get
			' The placeholder "A" is a code that Status_Formatted recognises, so the designer
			' shows "Active" rather than an empty string.
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "A"
			Return LKCardScheduleModel.Status
		End Get
	End Property
	Public ReadOnly Property Status_Formatted As String
		Get
			Dim fmValue As String = ""
			If UserGetFormattedValue("Status", fmValue) = False Then
				' A null status and an unrecognised code both end up as an empty string, so the
				' caller cannot tell them apart from the formatted text.
				If Me.Status Is Nothing Then
					fmValue = ""
				Else
					' Translates the single-letter status codes into display words; any code not
					' listed, such as "X", falls to Case Else and yields "".
					Select Case Me.Status
						Case "A"
							fmValue = "Active"
						Case "C"
							fmValue = "Cancelled"
						Case "E"
							fmValue = "End of SChedule"
						Case "H"
							fmValue = "Hold"
						Case "P"
							fmValue = "Processing"
						Case Else
							fmValue = ""
					End Select
				End If
			End If
			Return fmValue
		End Get
	End Property
	Public ReadOnly Property Status_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Status", value) = False Then
				value = Language.GetLanguageString("Status", "Status")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Status")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					' Visibility tests the raw code, not the formatted text, so an unrecognised
					' code is still visible even though Status_Formatted shows it as "".
					If Status = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'CustomerRef
	Public ReadOnly Property CustomerRef As String Implements ILKCardScheduleViewModel.CustomerRef
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "(CustomerRef Value)"
			Return LKCardScheduleModel.CustomerRef
		End Get
	End Property
	Public ReadOnly Property CustomerRef_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("CustomerRef", value) = False Then
				value = Language.GetLanguageString("CustomerRef", "Customer Ref")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property CustomerRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CustomerRef")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					If CustomerRef = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'CardTransRef
	Public ReadOnly Property CardTransRef As String Implements ILKCardScheduleViewModel.CardTransRef
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "(CardTransRef Value)"
			Return LKCardScheduleModel.CardTransRef
		End Get
	End Property
	Public ReadOnly Property CardTransRef_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("CardTransRef", value) = False Then
				value = Language.GetLanguageString("CardTransRef", "Card Trans Ref")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property CardTransRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CardTransRef")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					If CardTransRef = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'Last4Digits
	Public ReadOnly Property Last4Digits As String Implements ILKCardScheduleViewModel.Last4Digits
		Get
			' Although the field holds the last four digits, the design-time placeholder is longer
			' than four characters and only ever appears in the designer.
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "(Last4Digits Value)"
			Return LKCardScheduleModel.Last4Digits
		End Get
	End Property
	Public ReadOnly Property Last4Digits_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Last4Digits", value) = False Then
				value = Language.GetLanguageString("Last4Digits", "Last 4Digits")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property Last4Digits_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Last4Digits")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					If Last4Digits = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'CardType
	Public ReadOnly Property CardType As String Implements ILKCardScheduleViewModel.CardType
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "(CardType Value)"
			Return LKCardScheduleModel.CardType
		End Get
	End Property
	Public ReadOnly Property CardType_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("CardType", value) = False Then
				value = Language.GetLanguageString("CardType", "Card Type")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property CardType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CardType")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					If CardType = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	'Expires
	Public ReadOnly Property Expires As String Implements ILKCardScheduleViewModel.Expires
		Get
			' Expires is held as a String rather than a Date, so its has-value check is the
			' empty-string test and no date formatting is applied.
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKCardScheduleModel Is Nothing Then Return "(Expires Value)"
			Return LKCardScheduleModel.Expires
		End Get
	End Property
	Public ReadOnly Property Expires_Label As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Expires", value) = False Then
				value = Language.GetLanguageString("Expires", "Expires")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property Expires_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Expires")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visibleNever
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleAlways
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisibleHasValue
					If Expires = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property


	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			' GetAbbrv can supply the abbreviation; an empty result, and under the = rule a
			' Nothing result too, falls back to an abbreviation derived from DisplayName.
			Dim s As String = GetAbbrv()
			If s = "" Then
				s = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
			End If
			Return s
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' Passed straight through with no fallback, so whatever GetDisplayName returns,
			' including an empty string, is what AbbrvDsc abbreviates.
			Dim s As String = GetDisplayName()
			Return s
		End Get
	End Property


	''' <summary>
	''' Retrieves an item from the database.
	''' </summary>
	''' <param name="ID">ID of item to retrieve.</param>
	Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

		' A new proxy is created on each call; the lookup is awaited, so the model is only updated
		' once the server has replied.
		Dim ep As New CardScheduleProxy
		Dim result = Await ep.CardScheduleLookupItemAsync(ID, False)
		' On failure the proxy's reply is converted and returned, and LKCardScheduleModel is left
		' as it was, so any previously loaded record stays visible.
		If result.Success = False Then
			Return result.ToServerReplyContext
		Else
			' Replacing the model changes every value, label-independent flag and formatted
			' getter, but nothing here notifies bindings; the caller has to trigger the refresh.
			LKCardScheduleModel = result.Model
		End If

		' On success a new ServerReplyContext is returned instead of the proxy's result, so the
		' caller only gets the proxy's details when the lookup fails.
		Return New ServerReplyContext
	End Function

End Class
