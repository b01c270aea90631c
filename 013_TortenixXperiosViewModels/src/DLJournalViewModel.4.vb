' Exposes the journal view model's read-only, bindable values taken from an academic year term
' lookup and a debtor lookup. Each field has a raw value, and most also have _Formatted, _Label
' and _Visible companions. Raw getters read through AcademicYearTerm_AcademicYearTermLK or
' Debtor_DebtorLK. When that lookup is absent they fall back to Nothing, or to Date.MinValue for
' the one non-nullable date, and in design mode they return fixed sample values instead.
' Formatted, label and visibility getters first ask the user-code hooks UserGetFormattedValue,
' UserGetLabelDsc and UserCodeCheckVisibility, and apply the built-in formatting, language lookup
' or insert-mode rule only when the hook declines. EnsureDebtor_DebtorLKLoadedAsync lets a caller
' await the debtor lookup load before reading the Debtor_ values.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLJournalViewModel

	Inherits ContactLedgerViewModel

#Region "AcademicYearTerm"

#Region "AcademicYearTerm_BreakToDate - Break To Date - DBDate NullTrue"

	''' <summary>
	''' Evaluates to True when the user-code hook answers Show. When it answers Notspecified, the
	''' default applies: in Insert mode the field shows only if AcademicYearTerm_BreakToDate has a
	''' value, and in every other view mode it shows. Any other hook answer hides it. The string key
	''' must match the CheckVisibility attribute argument, so rename both together.
	''' </summary>
	<CheckVisibility("AcademicYearTerm_BreakToDate")>
	Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
		Get
			' OrElse short-circuits, so the hook is called a second time only when its first
			' answer was not Show; if the hook's answer could change between calls, the two
			' comparisons would see different values.
			Return UserCodeCheckVisibility("AcademicYearTerm_BreakToDate") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_BreakToDate") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_BreakToDate IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_DefaultFirstSession - Default First Session - DBDate NotNull"

	''' <summary>
	''' Bindable and Browsable expose the property to data binding and property grids. VSEditor ties
	''' it to the DefaultFirstSession column of tblAcademicYearTerm. The UserVisibleInfo and
	''' UserLabelDsc keys equal the property name, so user-code overrides are looked up under that
	''' name.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
	<UserVisibleInfo("AcademicYearTerm_DefaultFirstSession")>
	<UserLabelDsc("AcademicYearTerm_DefaultFirstSession")>
	Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As Date
		Get
			' Design mode returns a fixed sample date, implicitly converted from the string
			' literal, so a designer can render the field without a loaded lookup.
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			' Reads the lookup into a local once, so the null test and the member access below use
			' the same instance even if the property would return a different one on a later call.
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				' The property type is Date rather than Date?, so a missing lookup yields
				' Date.MinValue. The _Visible getter below depends on this, because Nothing
				' converted to Date is also Date.MinValue.
				Return Date.MinValue
			Else
				Return GetLKViewModel.DefaultFirstSession
			End If
		End Get
	End Property
	''' <summary>
	''' Prefers text supplied by the UserGetFormattedValue hook. Otherwise it formats as two-digit
	''' day, abbreviated month and two-digit year in the current UI culture. With no lookup the
	''' value is Date.MinValue, which is not blanked: in an English UI culture it reads 01-Jan-01.
	''' </summary>
	Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
		Get
			' Receives the hook's text and is returned unchanged only when the hook reports True;
			' the empty initial value is never shown on its own.
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", strTempValue) Then
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_DefaultFirstSession)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	''' <summary>
	''' Uses the label from UserGetLabelDsc when it supplies one. Otherwise it resolves the language
	''' key DefaultFirstSession with the English text as fallback. The user-code key carries the
	''' AcademicYearTerm_ prefix but the language key does not.
	''' </summary>
	Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_DefaultFirstSession")>
	Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
		Get
			' In Insert mode, comparing with Nothing here compares with Date.MinValue. Worked
			' through: lookup absent, getter returns Date.MinValue, the comparison is False, and
			' the field is hidden. Outside Insert mode it is shown whenever the hook answers
			' Notspecified.
			Return UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_DefaultFirstSession <> Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_DefaultSessions - Default Sessions - Byte NotNull Default(1)"

	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "DefaultSessions")>
	<UserVisibleInfo("AcademicYearTerm_DefaultSessions")>
	<UserLabelDsc("AcademicYearTerm_DefaultSessions")>
	Public ReadOnly Property AcademicYearTerm_DefaultSessions As Byte
		Get
			' Design mode returns 1, matching the Default(1) given in the region header.
			If Bootstrapper.IsDesignMode = True Then Return 1
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				' Nothing converts to 0 for a Byte, so a missing lookup reads as zero sessions and
				' cannot be told apart from a stored 0.
				Return Nothing
			Else
				Return GetLKViewModel.DefaultSessions
			End If
		End Get
	End Property
	''' <summary>
	''' This field has no _Formatted companion, so bound text shows the raw Byte; only the label and
	''' visibility are overridable.
	''' </summary>
	Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_DefaultSessions", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_DefaultSessions")>
	Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
		Get
			' Both branches of the inner If are True, so under Notspecified the field shows
			' regardless of view mode or value, including the zero read when the lookup is absent.
			' Only a hook answer other than Show or Notspecified hides it.
			Return UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, True, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_BreakFromDate1 - Break From Date 1 - DBDate NullTrue"

	''' <summary>
	''' Unlike DefaultFirstSession this is Date?, so a missing lookup and an unset column both yield
	''' Nothing rather than Date.MinValue.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
	<UserVisibleInfo("AcademicYearTerm_BreakFromDate1")>
	<UserLabelDsc("AcademicYearTerm_BreakFromDate1")>
	Public ReadOnly Property AcademicYearTerm_BreakFromDate1 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.BreakFromDate1
			End If
		End Get
	End Property
	''' <summary>
	''' Returns empty text for a missing date before formatting. String.Format receives the boxed
	''' nullable, and a nullable that has a value boxes as its underlying Date, so the dd-MMM-yy
	''' pattern applies to it.
	''' </summary>
	Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", strTempValue) Then
				If AcademicYearTerm_BreakFromDate1 Is Nothing Then Return ""

				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_BreakFromDate1")>
	Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
		Get
			' The Insert-mode rule uses IsNot Nothing on the nullable date, so an unset break date
			' is hidden while a record is being inserted and shown in other modes.
			Return UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_BreakFromDate1 IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_BreakToDate1 - Break To Date 1 - DBDate NullTrue"

	''' <summary>
	''' Reads BreakToDate1 from the same term lookup, with the same design-mode sample and Nothing
	''' fallback as AcademicYearTerm_BreakFromDate1.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "BreakToDate1")>
	<UserVisibleInfo("AcademicYearTerm_BreakToDate1")>
	<UserLabelDsc("AcademicYearTerm_BreakToDate1")>
	Public ReadOnly Property AcademicYearTerm_BreakToDate1 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.BreakToDate1
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted As String
		Get
			Dim strTempValue As String = ""
			' The user-code hook is consulted under the prefixed key before the null check, so a
			' hook can supply text even when the date is Nothing.
			If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate1", strTempValue) Then
				If AcademicYearTerm_BreakToDate1 Is Nothing Then Return ""

				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate1", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_BreakToDate1")>
	Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_BreakToDate1 IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_BreakFromDate2 - Break From Date 2 - DBDate NullTrue"

	''' <summary>
	''' Every nullable date getter returns the same sample in design mode, so the from and to dates
	''' of each break coincide in the designer.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
	<UserVisibleInfo("AcademicYearTerm_BreakFromDate2")>
	<UserLabelDsc("AcademicYearTerm_BreakFromDate2")>
	Public ReadOnly Property AcademicYearTerm_BreakFromDate2 As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.BreakFromDate2
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", strTempValue) Then
				If AcademicYearTerm_BreakFromDate2 Is Nothing Then Return ""

				' The month abbreviation comes from the thread's CurrentUICulture rather than its
				' CurrentCulture, so changing only regional settings does not alter this text.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_BreakFromDate2")>
	Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_BreakFromDate2 IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_BreakToDate2 - Break To Date 2 - DBDate NullTrue"

	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "BreakToDate2")>
	<UserVisibleInfo("AcademicYearTerm_BreakToDate2")>
	<UserLabelDsc("AcademicYearTerm_BreakToDate2")>
	Public ReadOnly Property AcademicYearTerm_BreakToDate2 As Date?
		Get
			' Design-mode branch precedes the lookup read, so in design mode the lookup property
			' is never touched.
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.BreakToDate2
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate2", strTempValue) Then
				If AcademicYearTerm_BreakToDate2 Is Nothing Then Return ""

				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate2", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_BreakToDate2")>
	Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
		Get
			' As with the other nullable term dates, the user-code key here must stay identical to
			' the CheckVisibility argument above it.
			Return UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_BreakToDate2 IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_OpenOrganisationInvoicing - Open Organisation Invoicing - DBDate NullTrue"

	''' <summary>
	''' VSEditor binds this to the OpenOrganisationInvoicing column of tblAcademicYearTerm. The
	''' value is a date rather than a flag, and it is Nothing when the column is unset or the lookup
	''' is absent.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")>
	<UserVisibleInfo("AcademicYearTerm_OpenOrganisationInvoicing")>
	<UserLabelDsc("AcademicYearTerm_OpenOrganisationInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.OpenOrganisationInvoicing
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_OpenOrganisationInvoicing", strTempValue) Then
				If AcademicYearTerm_OpenOrganisationInvoicing Is Nothing Then Return ""

				' Formats with the same pattern and culture as the break dates, so all term dates
				' display alike unless a user-code hook overrides one.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationInvoicing)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_OpenOrganisationInvoicing", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_OpenOrganisationInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationInvoicing") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationInvoicing") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_OpenOrganisationInvoicing IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_OpenIndividualInvoicing - Open Individual Invoicing - DBDate NullTrue"

	''' <summary>
	''' Individual-invoicing counterpart of the organisation date above, read from the same lookup
	''' instance.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")>
	<UserVisibleInfo("AcademicYearTerm_OpenIndividualInvoicing")>
	<UserLabelDsc("AcademicYearTerm_OpenIndividualInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.OpenIndividualInvoicing
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_OpenIndividualInvoicing", strTempValue) Then
				If AcademicYearTerm_OpenIndividualInvoicing Is Nothing Then Return ""

				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualInvoicing)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_OpenIndividualInvoicing", strTempValue) Then
				' Language key OpenIndividualInvoicing is unprefixed, unlike the user-code key
				' AcademicYearTerm_OpenIndividualInvoicing checked just above.
				Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_OpenIndividualInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualInvoicing") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualInvoicing") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_OpenIndividualInvoicing IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_OpenOrganisationApplicationInvoicing - Open Organisation Application Invoicing - DBDate NullTrue"

	''' <summary>
	''' Reads OpenOrganisationApplicationInvoicing from the term lookup, and follows the same
	''' nullable pattern for value, formatting, label and visibility.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")>
	<UserVisibleInfo("AcademicYearTerm_OpenOrganisationApplicationInvoicing")>
	<UserLabelDsc("AcademicYearTerm_OpenOrganisationApplicationInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.OpenOrganisationApplicationInvoicing
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_OpenOrganisationApplicationInvoicing", strTempValue) Then
				If AcademicYearTerm_OpenOrganisationApplicationInvoicing Is Nothing Then Return ""

				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationApplicationInvoicing)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_OpenOrganisationApplicationInvoicing", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_OpenOrganisationApplicationInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationApplicationInvoicing") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationApplicationInvoicing") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_OpenOrganisationApplicationInvoicing IsNot Nothing, True))
		End Get
	End Property

#End Region

#Region "AcademicYearTerm_OpenIndividualApplicationInvoicing - Open Individual Application Invoicing - DBDate NullTrue"

	''' <summary>
	''' Last term date in this group; like the others it is read-only here and changes only when the
	''' term lookup's value changes.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")>
	<UserVisibleInfo("AcademicYearTerm_OpenIndividualApplicationInvoicing")>
	<UserLabelDsc("AcademicYearTerm_OpenIndividualApplicationInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.OpenIndividualApplicationInvoicing
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("AcademicYearTerm_OpenIndividualApplicationInvoicing", strTempValue) Then
				If AcademicYearTerm_OpenIndividualApplicationInvoicing Is Nothing Then Return ""

				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualApplicationInvoicing)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("AcademicYearTerm_OpenIndividualApplicationInvoicing", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("AcademicYearTerm_OpenIndividualApplicationInvoicing")>
	Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualApplicationInvoicing") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualApplicationInvoicing") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, AcademicYearTerm_OpenIndividualApplicationInvoicing IsNot Nothing, True))
		End Get
	End Property

#End Region

#End Region

#Region "Debtor"

#Region "Debtor_AccountNo - AccountNo - String NotNull"

	''' <summary>
	''' MaxLength:=30 on VSEditor carries the column width to editors; this getter itself neither
	''' trims nor checks length.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
	<UserVisibleInfo("Debtor_AccountNo")>
	<UserLabelDsc("Debtor_AccountNo")>
	Public ReadOnly Property Debtor_AccountNo As String
		Get
			' Design mode returns a literal placeholder string instead of reading Debtor_DebtorLK.
			If Bootstrapper.IsDesignMode = True Then Return "(AccountNo Value)"
			Dim GetLKViewModel As LKDebtorViewModel = Debtor_DebtorLK

			If GetLKViewModel Is Nothing Then
				' Returns Nothing, not an empty string, when the debtor lookup is absent; callers
				' that concatenate or measure it must allow for that.
				Return Nothing
			Else
				Return GetLKViewModel.AccountNo
			End If
		End Get
	End Property
	Public ReadOnly Property Debtor_AccountNo_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("Debtor_AccountNo", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("Debtor_AccountNo")>
	Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
		Get
			' VB string equality treats Nothing as equal to "", so in Insert mode both a missing
			' lookup and an empty account number make this comparison False and hide the field.
			Return UserCodeCheckVisibility("Debtor_AccountNo") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("Debtor_AccountNo") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, Debtor_AccountNo <> "", True))
		End Get
	End Property

#End Region

#Region "Debtor_DebtorStatus - Debtor Status - String NotNull Default('N')"

	''' <summary>
	''' MaxLength:=1 limits the column to a single-character status code, which the _Formatted
	''' getter below maps to display text.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
	<UserVisibleInfo("Debtor_DebtorStatus")>
	<UserLabelDsc("Debtor_DebtorStatus")>
	Public ReadOnly Property Debtor_DebtorStatus As String
		Get
			' The design-mode sample C renders as Closed through the _Formatted mapping.
			If Bootstrapper.IsDesignMode = True Then Return "C"
			Dim GetLKViewModel As LKDebtorViewModel = Debtor_DebtorLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.DebtorStatus
			End If
		End Get
	End Property
	''' <summary>
	''' Unless a user-code hook supplies text, maps the stored code to fixed English text: C gives
	''' Closed, H gives Held, N gives Normal. These strings do not pass through XperiosLanguage,
	''' unlike the label.
	''' </summary>
	Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("Debtor_DebtorStatus", strTempValue) Then
				' A missing lookup yields Nothing, which is reported as empty text before the
				' Select Case runs.
				If Debtor_DebtorStatus Is Nothing Then Return ""

				Select Case Debtor_DebtorStatus
					Case "C"
						Return "Closed"
					Case "H"
						Return "Held"
					Case "N"
						Return "Normal"
					' An unrecognised code displays as empty text rather than as the raw code, so
					' a new status value needs a new Case here to be visible.
					Case Else
						Return ""
				End Select
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_DebtorStatus_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("Debtor_DebtorStatus", strTempValue) Then
				Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
			Else
				Return strTempValue
			End If
		End Get
	End Property


	<CheckVisibility("Debtor_DebtorStatus")>
	Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
		Get
			' Uses the same Nothing-equals-empty string comparison as Debtor_AccountNo, so in
			' Insert mode the field is hidden until a status code is present.
			Return UserCodeCheckVisibility("Debtor_DebtorStatus") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("Debtor_DebtorStatus") = CheckVisibilityEnum.Notspecified AndAlso
				If(ViewMode = EditModeEnum.Insert, Debtor_DebtorStatus <> "", True))
		End Get
	End Property


	''' <summary>
	''' Visibility for each status option uses its own key, built from the field key plus the option
	''' name. Under Notspecified the trailing True shows the option, so only a hook answer other
	''' than Show or Notspecified hides it.
	''' </summary>
	<CheckVisibility("Debtor_DebtorStatus_Closed")>
	Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("Debtor_DebtorStatus_Closed") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("Debtor_DebtorStatus_Closed") = CheckVisibilityEnum.Notspecified AndAlso
				True)
		End Get
	End Property


	''' <summary>
	''' Held option visibility, governed only by the hook under its own key, independent of the
	''' current status value.
	''' </summary>
	<CheckVisibility("Debtor_DebtorStatus_Held")>
	Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("Debtor_DebtorStatus_Held") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("Debtor_DebtorStatus_Held") = CheckVisibilityEnum.Notspecified AndAlso
				True)
		End Get
	End Property


	''' <summary>
	''' Normal option visibility; like the other two options it ignores ViewMode entirely.
	''' </summary>
	<CheckVisibility("Debtor_DebtorStatus_Normal")>
	Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
		Get
			Return UserCodeCheckVisibility("Debtor_DebtorStatus_Normal") = CheckVisibilityEnum.Show OrElse (UserCodeCheckVisibility("Debtor_DebtorStatus_Normal") = CheckVisibilityEnum.Notspecified AndAlso
				True)
		End Get
	End Property

#End Region

#Region "Debtor_DebtAllowanceDate - Debt Allowance Date - DBDate NullTrue"

	''' <summary>
	''' Reads DebtAllowanceDate from the debtor lookup as Date?, with the shared design-mode sample
	''' date and a Nothing fallback.
	''' </summary>
	<Bindable(True), Browsable(True), DesignOnly(False)>
	<VSEditor("tblDebtor", "DebtAllowanceDate")>
	<UserVisibleInfo("Debtor_DebtAllowanceDate")>
	<UserLabelDsc("Debtor_DebtAllowanceDate")>
	Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim GetLKViewModel As LKDebtorViewModel = Debtor_DebtorLK

			If GetLKViewModel Is Nothing Then
				Return Nothing
			Else
				Return GetLKViewModel.DebtAllowanceDate
			End If
		End Get
	End Property
	Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", strTempValue) Then
				' An unset allowance date or a missing debtor lookup both format as empty text.
				If Debtor_DebtAllowanceDate Is Nothing Then Return ""

				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
			Else
				Return strTempValue
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
		Get
			Dim strTempValue As String = ""
			If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", strTempValue) Then
				' Falls back to the language key DebtAllowanceDate with English default text when
				' no user-code label is supplied.
				Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
			Else
				Return strTempValue
			End If
		End Get
	End Property

#End Region

#End Region

End Class

#Region "  Additional Properties"

Partial Public Class DLJournalViewModel

	''' <summary>
	''' Awaits the debtor lookup load so a caller can wait for it before reading the Debtor_
	''' getters, which return Nothing while Debtor_DebtorLK is Nothing. Any exception thrown by
	''' LoadDebtor_DebtorLKAsync surfaces through the Await to the caller.
	''' </summary>
	Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
		' Holding the task in a local and awaiting it on the next line behaves the same as
		' awaiting the call directly; nothing runs in between.
		Dim lktask As Task = LoadDebtor_DebtorLKAsync()
		Await lktask
	End Function

End Class

#End Region
