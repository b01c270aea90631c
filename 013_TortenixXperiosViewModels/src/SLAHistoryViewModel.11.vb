' Exposes read-only display properties of an SLA history view model, pulling values from the
' related purchase record (PurchaseID_PurchaseLK) and SLA record (SLA_SLALK) each time a getter
' runs. Each value getter returns a fixed placeholder in design mode and an empty or default value
' when its lookup object is Nothing. Companion _Label properties first ask UserGetLabelDsc for an
' override and otherwise fall back to XperiosLanguage. Companion _Visible properties first ask
' UserCodeCheckVisibility and otherwise apply a ViewMode rule, and _Formatted properties follow
' the same override-first pattern. EnsureItemLoadedAsync and the GetItemAsync override load the
' item that these lookups are expected to read from.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class SLAHistoryViewModel

	Inherits ListModifyItemBaseViewModel

	<VSEditor("tblContact", "DebtorBlockAllCommunication")>
	Public ReadOnly Property PurchaseID_DebtorBlockAllCommunication As Boolean
		Get
			' In design mode no record is loaded, so a fixed False lets a designer bind to the
			' property without touching the lookup.
			If Bootstrapper.IsDesignMode Then Return False
			' Until the purchase lookup is populated the flag reads as False rather than throwing,
			' so bindings that evaluate early stay quiet.
			If PurchaseID_PurchaseLK Is Nothing Then Return False
			Return PurchaseID_PurchaseLK.DebtorBlockAllCommunication

		End Get
	End Property

	Public ReadOnly Property PurchaseID_DebtorBlockAllCommunication_Label As String
		Get

			Dim outString As String = ""
			' A True result from UserGetLabelDsc means a user-level label exists, and the text
			' left in outString is returned as is; otherwise the localized string below is used.
			If UserGetLabelDsc(NameOf(PurchaseID_DebtorBlockAllCommunication), outString) = True Then Return outString
			' The first argument is the language key and the second is the English text used when
			' no translation is found for that key.
			Return XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")

		End Get

	End Property

	Public ReadOnly Property PurchaseID_DebtorBlockAllCommunication_Visible As Boolean
		Get

			' The name passed is produced by NameOf, so renaming the value property also renames
			' the key that visibility overrides are matched against.
			Select Case Me.UserCodeCheckVisibility(NameOf(PurchaseID_DebtorBlockAllCommunication))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' When no override is set this field shows in every view mode, and it shows
					' even when the flag is False, because both branches return True.
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							Return True
						Case Else
							Return True
					End Select
			End Select

			' Reached only if UserCodeCheckVisibility returns a value other than Hide, Show or
			' Notspecified; such a value hides the field.
			Return False
		End Get
	End Property
	<VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
	Public ReadOnly Property PurchaseID_ResourceGroupDsc As String
		Get
			' The design-time text makes the bound control visible with sample content, while at
			' run time a missing lookup gives Nothing.
			If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
			If PurchaseID_PurchaseLK Is Nothing Then Return Nothing
			Return PurchaseID_PurchaseLK.ResourceGroupDsc

		End Get
	End Property

	Public ReadOnly Property PurchaseID_ResourceGroupDsc_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(PurchaseID_ResourceGroupDsc), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")

		End Get

	End Property

	Public ReadOnly Property PurchaseID_ResourceGroupDsc_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(PurchaseID_ResourceGroupDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' In VB, comparing a Nothing string to "" is True, so in Read mode the
							' field is hidden both when the lookup is missing and when the
							' description is empty; edit modes always show it.
							If PurchaseID_ResourceGroupDsc = "" Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
	Public ReadOnly Property PurchaseID_ServiceTypeDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
			If PurchaseID_PurchaseLK Is Nothing Then Return Nothing
			Return PurchaseID_PurchaseLK.ServiceTypeDsc

		End Get
	End Property

	Public ReadOnly Property PurchaseID_ServiceTypeDsc_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(PurchaseID_ServiceTypeDsc), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")

		End Get

	End Property

	Public ReadOnly Property PurchaseID_ServiceTypeDsc_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(PurchaseID_ServiceTypeDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' As with the resource group, a Nothing or empty service type
							' description hides the field in Read mode only.
							If PurchaseID_ServiceTypeDsc = "" Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblServiceType", "ServiceTypeCategory")>
	Public ReadOnly Property PurchaseID_ServiceTypeCategory As Byte
		Get
			' A Byte cannot be Nothing, so design mode shows 1 and a missing purchase lookup gives
			' 0; a real category of 0 looks the same as a missing record.
			If Bootstrapper.IsDesignMode Then Return 1
			If PurchaseID_PurchaseLK Is Nothing Then Return 0
			Return PurchaseID_PurchaseLK.ServiceTypeCategory

		End Get
	End Property

	Public ReadOnly Property PurchaseID_ServiceTypeCategory_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(PurchaseID_ServiceTypeCategory), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")

		End Get

	End Property

	Public ReadOnly Property PurchaseID_ServiceTypeCategory_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(PurchaseID_ServiceTypeCategory))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' Unlike the text fields, a category of 0 does not hide the field in
							' Read mode, because both ViewMode branches return True.
							Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "ContactID")>
	Public ReadOnly Property SLA_ContactID As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Returning Nothing from a Guid property yields Guid.Empty, so callers can't tell a
			' missing SLA record from an empty ContactID by value alone.
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.ContactID

		End Get
	End Property

	Public ReadOnly Property SLA_ContactID_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_ContactID), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")

		End Get

	End Property

	Public ReadOnly Property SLA_ContactID_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_ContactID))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "AcademicYear")>
	Public ReadOnly Property SLA_AcademicYear As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Although the property is named like a year, it is typed as Guid, and a missing SLA
			' record gives Guid.Empty.
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.AcademicYear

		End Get
	End Property

	Public ReadOnly Property SLA_AcademicYear_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_AcademicYear), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")

		End Get

	End Property

	Public ReadOnly Property SLA_AcademicYear_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_AcademicYear))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "AgreementDate")>
	Public ReadOnly Property SLA_AgreementDate As Date
		Get
			' The design-time string is converted to Date by VB's implicit conversion, which
			' depends on the current culture.
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			' Nothing for a non-nullable Date is the type's default value, which is what the
			' Read-mode check in SLA_AgreementDate_Visible tests for.
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.AgreementDate

		End Get
	End Property
	Public ReadOnly Property SLA_AgreementDate_Formatted As String
		Get

			Dim outString As String = ""
			' UserGetFormattedValue gets the first chance to supply display text, the same way
			' labels are overridden.
			If UserGetFormattedValue(NameOf(SLA_AgreementDate), outString) = True Then Return outString

			' The pattern gives a two-digit day, a month abbreviation taken from the UI culture
			' and a two-digit year. There is no Nothing check here, so a missing SLA record still
			' formats Date's default value.
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SLA_AgreementDate)

		End Get

	End Property

	Public ReadOnly Property SLA_AgreementDate_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_AgreementDate), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")

		End Get

	End Property

	Public ReadOnly Property SLA_AgreementDate_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_AgreementDate))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' Comparing with Nothing compares against Date's default value, so the
							' field hides in Read mode when no SLA record is loaded or the stored
							' date is that default.
							If SLA_AgreementDate = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "AgreementSigned")>
	Public ReadOnly Property SLA_AgreementSigned As Date?
		Get
			' The design-time string is converted to a Date and then wrapped in the nullable Date.
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.AgreementSigned

		End Get
	End Property
	Public ReadOnly Property SLA_AgreementSigned_Formatted As String
		Get

			Dim outString As String = ""
			If UserGetFormattedValue(NameOf(SLA_AgreementSigned), outString) = True Then Return outString
			' Being nullable, a missing signature date returns an empty string instead of going
			' through the date format.
			If SLA_AgreementSigned Is Nothing Then Return ""
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SLA_AgreementSigned)

		End Get

	End Property

	Public ReadOnly Property SLA_AgreementSigned_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_AgreementSigned), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("AgreementSigned", "Agreement Signed")

		End Get

	End Property

	Public ReadOnly Property SLA_AgreementSigned_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_AgreementSigned))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' In Read mode the field hides whenever no signature date is present,
							' either because the value is null or because the lookup is missing.
							If SLA_AgreementSigned Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "SignedBy")>
	Public ReadOnly Property SLA_SignedBy As Guid?
		Get
			' For the nullable Guid, a missing SLA record yields a null value rather than
			' Guid.Empty, which is what the Read-mode visibility check relies on.
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.SignedBy

		End Get
	End Property

	Public ReadOnly Property SLA_SignedBy_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_SignedBy), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("SignedBy", "Signed By")

		End Get

	End Property

	Public ReadOnly Property SLA_SignedBy_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_SignedBy))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' A null SignedBy hides the field in Read mode, but a non-null
							' Guid.Empty would still show.
							If SLA_SignedBy Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "PONumber", MaxLength:=100)>
	Public ReadOnly Property SLA_PONumber As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(PONumber Value)"
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.PONumber

		End Get
	End Property

	Public ReadOnly Property SLA_PONumber_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_PONumber), outString) = True Then Return outString
			' The fallback English text is the same as the key, with no space inserted.
			Return XperiosLanguage.GetLanguageString("PONumber", "PONumber")

		End Get

	End Property

	Public ReadOnly Property SLA_PONumber_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_PONumber))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' Null and empty PO numbers both compare equal to "", so either one
							' hides the field in Read mode.
							If SLA_PONumber = "" Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "Status", MaxLength:=1)>
	Public ReadOnly Property SLA_Status As String
		Get
			' The design-time status is "P", which SLA_Status_Formatted turns into "Pending".
			If Bootstrapper.IsDesignMode Then Return "P"
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.Status

		End Get
	End Property
	Public ReadOnly Property SLA_Status_Formatted As String
		Get

			Dim outString As String = ""
			If UserGetFormattedValue(NameOf(SLA_Status), outString) = True Then Return outString
			' This guard returns "" before the Select; without it a Nothing status would compare
			' equal to "" and fall into Case Else, which also gives "".
			If SLA_Status Is Nothing Then Return ""

			' Only the single-letter codes "P" and "R" are mapped to display text, and any other
			' code, such as a lower-case "p", shows as blank. These strings are returned directly
			' and are not passed through XperiosLanguage.
			Select Case SLA_Status

				Case "P"
					Return "Pending"
				Case "R"
					Return "Released"
				Case Else
					Return ""
			End Select

		End Get

	End Property

	Public ReadOnly Property SLA_Status_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_Status), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("Status", "Status")

		End Get

	End Property

	Public ReadOnly Property SLA_Status_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_Status))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' A Nothing status compares equal to "" here as well, so in Read mode
							' an SLA with no status hides the field.
							If SLA_Status = "" Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' Visibility of the individual status option is keyed by a literal name, and unlike the field
	''' rules above it ignores ViewMode, showing in every mode unless overridden.
	''' </summary>
	Public ReadOnly Property SLA_Status_Pending_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("SLA_Status_Pending")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	''' <summary>
	''' Same rule as the Pending option: shown unless the user-level check returns Hide, whatever
	''' ViewMode is.
	''' </summary>
	Public ReadOnly Property SLA_Status_Released_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("SLA_Status_Released")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblSLA", "LastEmailNotification")>
	Public ReadOnly Property SLA_LastEmailNotification As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.LastEmailNotification

		End Get
	End Property
	Public ReadOnly Property SLA_LastEmailNotification_Formatted As String
		Get

			Dim outString As String = ""
			' This follows the same override-then-format order as SLA_AgreementSigned_Formatted,
			' including the blank result for a null date.
			If UserGetFormattedValue(NameOf(SLA_LastEmailNotification), outString) = True Then Return outString
			If SLA_LastEmailNotification Is Nothing Then Return ""
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SLA_LastEmailNotification)

		End Get

	End Property

	Public ReadOnly Property SLA_LastEmailNotification_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_LastEmailNotification), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("LastEmailNotification", "Last Email Notification")

		End Get

	End Property

	Public ReadOnly Property SLA_LastEmailNotification_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_LastEmailNotification))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' A null last-notification date hides the field in Read mode, so an
							' SLA that was never emailed shows no empty date there.
							If SLA_LastEmailNotification Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property

	Public ReadOnly Property SLA_Archive_Label As String
		Get

			Dim outString As String = ""
			' The override key is the literal string "SLA_Archive", so label overrides must match
			' that exact text; NameOf is not used here.
			If UserGetLabelDsc("SLA_Archive", outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("Archive", "Archive")

		End Get

	End Property

	Public ReadOnly Property SLA_Archive_Visible As Boolean
		Get

			' Uses the same literal key as the label; without an override the archive element is
			' shown in every view mode.
			Select Case Me.UserCodeCheckVisibility("SLA_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property SLA_ContactName As String
		Get
			' This value comes from SLA_SLALK even though its editor attribute names tblContact,
			' so it is Nothing whenever the SLA lookup is missing.
			If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
			If SLA_SLALK Is Nothing Then Return Nothing
			Return SLA_SLALK.ContactName

		End Get
	End Property

	Public ReadOnly Property SLA_ContactName_Label As String
		Get

			Dim outString As String = ""
			If UserGetLabelDsc(NameOf(SLA_ContactName), outString) = True Then Return outString
			Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")

		End Get

	End Property

	Public ReadOnly Property SLA_ContactName_Visible As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility(NameOf(SLA_ContactName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ModifyItemModeEnum.Read
							' Null and empty contact names both hide the field in Read mode.
							If SLA_ContactName = "" Then Return False Else Return True
						Case Else
							Return True
					End Select
			End Select

			Return False
		End Get
	End Property

	Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

		' An already-loaded item short-circuits to a fresh ServerReplyContext with no server call,
		' so calling this repeatedly is cheap and does not refresh stale data.
		If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext
		' Only the first call, when ItemModel is still Nothing, reaches GetItemAsync, and it
		' passes a dependants mask of 0.
		Return Await GetItemAsync(0)

	End Function

	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' The mask is forwarded unchanged, and the SLAHistory member of this view model selects
		' which item the base overload fetches.
		Return Await GetItemAsync(Me.SLAHistory, IncludeDependantsMask)
	End Function
End Class
