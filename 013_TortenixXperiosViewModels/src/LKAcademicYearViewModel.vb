' Wraps one academic year lookup record for display, exposing each record field with a localisable
' label, a visibility flag and, for dates, a formatted string. Every value getter reads through
' LKAcademicYearModel, which keeps the record in the base class's LKBaseModel, and returns fixed
' sample values in design mode or while no record is held. Label, visibility and formatting
' getters first ask base-class user hooks (UserGetLabelDsc, UserCodeCheckVisibility,
' UserGetFormattedValue) and only fall back to built-in defaults when those decline.
' EnsureItemLoadedAsync fills the record from the server when it is still empty, so callers must
' await it before relying on real values.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAcademicYearViewModel
	Inherits LKBaseViewModel
	Implements Tortenix.Xperios.ViewModels.ILKAcademicYearViewModel


#Region "Properties"
	''' <summary>
	''' Typed view of the base class's LKBaseModel; all field getters below read through it, so
	''' replacing it changes every value at once.
	''' </summary>
	Public Property LKAcademicYearModel As LKAcademicYearModel Implements ILKAcademicYearViewModel.LKAcademicYearModel
		Get
			' DirectCast throws InvalidCastException if the base model holds some other model
			' type, so only LKAcademicYearModel instances may be assigned to LKBaseModel.
			Return DirectCast(LKBaseModel, LKAcademicYearModel)
		End Get
		Set(ByVal value As LKAcademicYearModel)
			LKBaseModel = value
			RaisePropertyChanged("LKAcademicYearModel")
		End Set
	End Property
	Public Overrides ReadOnly Property ID As Guid
		Get
			' Design mode and the no-record case share one branch, so the designer and an unloaded
			' instance both get the same fixed ID instead of a null reference error.
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKAcademicYearModel.ID
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim result As String = ""
			' UserGetLabelDsc fills result through its second argument and returns True when it
			' supplies a label; only when it returns False is the language table consulted, with
			' "Academic Year" as the fallback text.
			If Not UserGetLabelDsc("AcademicYear", result) Then
				result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property AcademicYear_Visible As Boolean
		Get
			' Visibility rule shared by every *_Visible property: Hide gives False, Show gives
			' True, Notspecified gives True here, and any other enum value falls through to the
			' final False.
			Select Case UserCodeCheckVisibility("AcademicYear")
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
	Public ReadOnly Property AcademicYearDsc As String Implements ILKAcademicYearViewModel.AcademicYearDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return "(AcademicYearDsc Value)"
			End If

			Return LKAcademicYearModel.AcademicYearDsc
		End Get
	End Property
	Public ReadOnly Property AcademicYearDsc_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("AcademicYearDsc", result) Then
				result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property AcademicYearDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYearDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no explicit rule, an empty description hides the field, so a blank
					' value is not shown with just its label.
					If AcademicYearDsc = "" Then Return False
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property AcademicYearNo As Integer Implements ILKAcademicYearViewModel.AcademicYearNo
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				' Design-mode sample value; also returned when no record is loaded, which keeps
				' YearStart and YearEnd from receiving year 0.
				Return 1
			End If

			Return LKAcademicYearModel.AcademicYearNo
		End Get
	End Property
	Public ReadOnly Property AcademicYearNo_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("AcademicYearNo", result) Then
				result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property AcademicYearNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYearNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no explicit rule, a year number of 0 counts as unset and hides the
					' field.
					If AcademicYearNo = 0 Then Return False
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property DefaultFirstSession As DateTime Implements ILKAcademicYearViewModel.DefaultFirstSession
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				' Sample date for the designer and the no-record case; as a non-nullable DateTime
				' there is no empty value to return instead.
				Return CDate("01-Jan-2000")
			End If

			Return LKAcademicYearModel.DefaultFirstSession
		End Get
	End Property
	Public ReadOnly Property DefaultFirstSession_Formatted As String
		Get
			Dim result As String = ""
			' A user-supplied formatted string wins; otherwise the date is shown day-month-year in
			' the current UI culture, for example 5 September 2023 as "05-Sep-23" under an English
			' culture.
			If Not UserGetFormattedValue("DefaultFirstSession", result) Then
				result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DefaultFirstSession)
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property DefaultFirstSession_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("DefaultFirstSession", result) Then
				result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property DefaultFirstSession_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DefaultFirstSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Comparing a DateTime with Nothing tests against its default value (1 January
					' of year 1), which is treated as "no date" and hides the field.
					If DefaultFirstSession = Nothing Then Return False
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property DefaultSessions As Byte Implements ILKAcademicYearViewModel.DefaultSessions
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return 1
			End If

			Return LKAcademicYearModel.DefaultSessions
		End Get
	End Property
	Public ReadOnly Property DefaultSessions_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("DefaultSessions", result) Then
				result = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
			End If

			Return result
		End Get
	End Property
	''' <summary>
	''' Always visible unless hidden by a user rule, even when the session count is 0, unlike
	''' AcademicYearNo_Visible.
	''' </summary>
	Public ReadOnly Property DefaultSessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DefaultSessions")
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
	Public ReadOnly Property OpenSchedule As Boolean Implements ILKAcademicYearViewModel.OpenSchedule
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return False
			End If

			Return LKAcademicYearModel.OpenSchedule
		End Get
	End Property
	Public ReadOnly Property OpenSchedule_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("OpenSchedule", result) Then
				result = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
			End If

			Return result
		End Get
	End Property
	''' <summary>
	''' Boolean fields carry no "empty" state, so Notspecified shows them whether they are True or
	''' False.
	''' </summary>
	Public ReadOnly Property OpenSchedule_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenSchedule")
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
	Public ReadOnly Property OpenProgression As Boolean Implements ILKAcademicYearViewModel.OpenProgression
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return False
			End If

			Return LKAcademicYearModel.OpenProgression
		End Get
	End Property
	Public ReadOnly Property OpenProgression_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("OpenProgression", result) Then
				result = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property OpenProgression_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenProgression")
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
	''' Nullable date: in design mode or with no record it returns the sample date, otherwise the
	''' record's date, or Nothing when the record has none.
	''' </summary>
	Public ReadOnly Property OpenOrganisationInvoicing As Nullable(Of Date) Implements ILKAcademicYearViewModel.OpenOrganisationInvoicing
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return CDate("01-Jan-2000")
			End If

			If LKAcademicYearModel IsNot Nothing AndAlso LKAcademicYearModel.OpenOrganisationInvoicing.HasValue Then
				Return LKAcademicYearModel.OpenOrganisationInvoicing
			End If

			Return Nothing
		End Get
	End Property
	Public ReadOnly Property OpenOrganisationInvoicing_Formatted As String
		Get
			Dim result As String = ""
			If Not UserGetFormattedValue("OpenOrganisationInvoicing", result) Then
				' Only formats when a date is present; with no date and no user format the result
				' stays the empty string.
				If Me.OpenOrganisationInvoicing.HasValue Then
					result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OpenOrganisationInvoicing)
				End If
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property OpenOrganisationInvoicing_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("OpenOrganisationInvoicing", result) Then
				result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property OpenOrganisationInvoicing_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenOrganisationInvoicing")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no explicit rule, the field is hidden whenever the record carries no
					' invoicing date.
					If Me.OpenOrganisationInvoicing.HasValue = False Then Return False
					Return True
			End Select

			Return False
		End Get
	End Property
	''' <summary>
	''' Same three-way rule as OpenOrganisationInvoicing: sample date, the record's date, or
	''' Nothing.
	''' </summary>
	Public ReadOnly Property OpenIndividualInvoicing As Nullable(Of Date) Implements ILKAcademicYearViewModel.OpenIndividualInvoicing
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return CDate("01-Jan-2000")
			End If

			If LKAcademicYearModel IsNot Nothing AndAlso LKAcademicYearModel.OpenIndividualInvoicing.HasValue Then
				Return LKAcademicYearModel.OpenIndividualInvoicing
			End If

			Return Nothing
		End Get
	End Property
	Public ReadOnly Property OpenIndividualInvoicing_Formatted As String
		Get
			Dim result As String = ""
			If Not UserGetFormattedValue("OpenIndividualInvoicing", result) Then
				' Nullable dates are boxed as their underlying Date when they have a value, so the
				' "dd-MMM-yy" pattern still applies.
				If Me.OpenIndividualInvoicing.HasValue Then
					result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OpenIndividualInvoicing)
				End If
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property OpenIndividualInvoicing_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("OpenIndividualInvoicing", result) Then
				result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property OpenIndividualInvoicing_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenIndividualInvoicing")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An absent individual invoicing date hides the field unless a user rule says
					' Show.
					If Me.OpenIndividualInvoicing.HasValue = False Then Return False
					Return True
			End Select

			Return False
		End Get
	End Property
	''' <summary>
	''' Follows the same nullable pattern as the two invoicing dates above it.
	''' </summary>
	Public ReadOnly Property OpenOrganisationApplicationInvoicing As Nullable(Of Date) Implements ILKAcademicYearViewModel.OpenOrganisationApplicationInvoicing
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return CDate("01-Jan-2000")
			End If

			If LKAcademicYearModel IsNot Nothing AndAlso LKAcademicYearModel.OpenOrganisationApplicationInvoicing.HasValue Then
				Return LKAcademicYearModel.OpenOrganisationApplicationInvoicing
			End If

			Return Nothing
		End Get
	End Property
	Public ReadOnly Property OpenOrganisationApplicationInvoicing_Formatted As String
		Get
			Dim result As String = ""
			If Not UserGetFormattedValue("OpenOrganisationApplicationInvoicing", result) Then
				' Formatting is skipped for an absent date, leaving "" for the view.
				If Me.OpenOrganisationApplicationInvoicing.HasValue Then
					result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OpenOrganisationApplicationInvoicing)
				End If
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property OpenOrganisationApplicationInvoicing_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("OpenOrganisationApplicationInvoicing", result) Then
				result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property OpenOrganisationApplicationInvoicing_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenOrganisationApplicationInvoicing")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden by default when the record has no organisation application invoicing
					' date.
					If Me.OpenOrganisationApplicationInvoicing.HasValue = False Then Return False
					Return True
			End Select

			Return False
		End Get
	End Property
	''' <summary>
	''' Sample date in design mode or with no record; otherwise the record's value, possibly
	''' Nothing.
	''' </summary>
	Public ReadOnly Property OpenIndividualApplicationInvoicing As Nullable(Of Date) Implements ILKAcademicYearViewModel.OpenIndividualApplicationInvoicing
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return CDate("01-Jan-2000")
			End If

			If LKAcademicYearModel IsNot Nothing AndAlso LKAcademicYearModel.OpenIndividualApplicationInvoicing.HasValue Then
				Return LKAcademicYearModel.OpenIndividualApplicationInvoicing
			End If

			Return Nothing
		End Get
	End Property
	Public ReadOnly Property OpenIndividualApplicationInvoicing_Formatted As String
		Get
			Dim result As String = ""

			If Not UserGetFormattedValue("OpenIndividualApplicationInvoicing", result) Then
				' Empty string when no date is present and no user format is supplied.
				If Me.OpenIndividualApplicationInvoicing.HasValue Then
					result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OpenIndividualApplicationInvoicing)
				End If
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property OpenIndividualApplicationInvoicing_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("OpenIndividualApplicationInvoicing", result) Then
				result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
			End If

			Return result
		End Get
	End Property
	Public ReadOnly Property OpenIndividualApplicationInvoicing_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenIndividualApplicationInvoicing")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden by default when no individual application invoicing date is set.
					If Me.OpenIndividualApplicationInvoicing.HasValue = False Then Return False
					Return True
			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' Overrides the base Archive flag with the record's value; False when nothing is loaded, so an
	''' unloaded item never reads as archived.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Bootstrapper.IsDesignMode OrElse LKAcademicYearModel Is Nothing Then
				Return False
			Else
				Return LKAcademicYearModel.Archive
			End If
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Archive", result) Then
				result = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If

			Return result
		End Get
	End Property
	''' <summary>
	''' Shown for both archived and active records unless a user rule hides it.
	''' </summary>
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Archive")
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

	Public Overrides ReadOnly Property DisplayName As String
		Get

			' The base class's display name takes priority; only an empty result falls back to the
			' year description, which itself is the sample text in design mode.
			Dim dispName = GetDisplayName()
			If dispName = "" Then
				dispName = AcademicYearDsc
			End If
			Return dispName
		End Get
	End Property

	''' <summary>
	''' The year starts on the first day of the configured start month of AcademicYearNo; for
	''' example year 2023 with start month 9 gives 1 September 2023. AcademicYearNo must be a valid
	''' calendar year and the configured month must be 1 to 12, or the Date constructor throws.
	''' </summary>
	Public ReadOnly Property YearStart As Date
		Get
			Return New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
		End Get
	End Property

	Public ReadOnly Property YearEnd As Date
		Get
			' One day before the next year's start: year 2023 with start month 9 gives 1 September
			' 2024 minus one day, i.e. 31 August 2024; with start month 1 it gives 31 December
			' 2023.
			Return New Date(AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-1)
		End Get
	End Property

	Public Overrides Function GetAbbrv() As String
		' Takes the third and fourth characters of the description, so "2023/24" gives "23"; a
		' description shorter than four characters makes Substring throw
		' ArgumentOutOfRangeException.
		Return AcademicYearDsc.Substring(2, 2)
	End Function


#End Region

#Region "Methods"

	''' <summary>
	''' Loads the record only when none is held yet; if one is already present the ID argument is
	''' not used and no server call is made.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
		If Me.LKAcademicYearModel Is Nothing Then

			Dim bp As New DataProxy.AcademicYearProxy

			' The proxy's lookup-item call fetches the single academic year record matching ID.
			Dim lkModelReply = Await bp.AcademicYearLookupItemAsync(ID)

			' On failure the server's reply is converted and returned, and the model is left
			' unset, so getters keep returning their sample values.
			If lkModelReply.Success = False Then
				Return lkModelReply.ToServerReplyContext()
			End If

			' Setting the property stores the record in the base model and raises PropertyChanged
			' for LKAcademicYearModel.
			Me.LKAcademicYearModel = lkModelReply.Model

		End If

		' Both the already-loaded path and the successful load end here with a fresh reply
		' context.
		Return New ServerReplyContext
	End Function

#End Region

	''' <summary>
	''' The year's terms in term order, read through the academic year term lookup (a new
	''' activity's diarise starts from the first, ActivityPlanYearViewModel.DiariseNewActivityAsync);
	''' none where the lookup fails.
	''' </summary>
	Public ReadOnly Property LKAcademicYearTermViewModelList As List(Of LKAcademicYearTermViewModel)
		Get
			' Runs the asynchronous term lookup on a thread-pool thread and blocks the caller
			' until it completes; every read of this property makes a new lookup call, so callers
			' that need the list more than once should keep the result.
			Dim Reply = Task.Run(Function() New AcademicYearTermProxy().AcademicYearTermLookupAsync()).GetAwaiter().GetResult()
			If Not Reply.Success Then Return New List(Of LKAcademicYearTermViewModel)
			' The lookup returns terms for all years; only those whose AcademicYear equals this
			' item's ID are kept, sorted by TermNo and each wrapped in a new term view model.
			Return Reply.ModelList.Where(Function(x) x.AcademicYear = ID).OrderBy(Function(x) x.TermNo).Select(Function(x) New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = x}).ToList
		End Get
	End Property

End Class
