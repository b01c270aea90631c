' Presents one audition evidence record to a view, and each field gets up to four properties: its
' value, a label, a visibility flag and, for the date, a formatted string. Every value getter
' reads the LKAuditionEvidenceModel property on each access. It returns a fixed placeholder in
' design mode or while no model is loaded, so GetItem (or a direct assignment) must fill the model
' before real data appears. Labels try a user-level override first and then a language string with
' an English default. Visibility maps the user's visibility setting for the field name to a
' Boolean; some fields also hide themselves when empty.
#Region "Option Statements"

Option Explicit On
Option Strict On
Option Infer Off

#End Region


#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

#End Region


''' <summary>
''' View model over a single LKAuditionEvidenceModel; identity, archive state and naming come from
''' the LKBaseViewModel overrides below.
''' </summary>
Public Class LKAuditionEvidenceViewModel
	Inherits LKBaseViewModel

	Implements ILKAuditionEvidenceViewModel


#Region "Constructor"

	''' <summary>
	''' Leaves the model as Nothing, so every value getter returns its placeholder until GetItem
	''' succeeds or a caller assigns the model.
	''' </summary>
	Public Sub New()
	End Sub

#End Region


#Region "Properties"

	''' <summary>
	''' Auto-property with no setter logic; the getters re-read it every time, so assigning a new
	''' model changes all later reads at once.
	''' </summary>
	Public Property LKAuditionEvidenceModel As LKAuditionEvidenceModel Implements ILKAuditionEvidenceViewModel.LKAuditionEvidenceModel

	Public Overrides ReadOnly Property ID As Guid
		Get
			' The design-mode test comes first, so a designer never touches the model even when
			' one is present.
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKAuditionEvidenceModel.ID
			End If
		End Get
	End Property

#Region "AuditionEvidence"

	Public ReadOnly Property AuditionEvidence_Label As String
		Get
			Dim labelDsc As String = ""

			' Field name "AuditionEvidence" is the key for both lookups; when UserGetLabelDsc
			' returns False, the language string for that key is used, with "Audition Evidence" as
			' its default text.
			If UserGetLabelDsc("AuditionEvidence", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("AuditionEvidence", "Audition Evidence")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property AuditionEvidence_Visible As Boolean
		Get
			' Only the three listed settings are mapped; any other value falls through to the
			' final Return False. Here HIDE_BY_DEFAULT still shows the field, because no value is
			' checked.
			Select Case UserCodeCheckVisibility("AuditionEvidence")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "AuditionApplicant"

	''' <summary>
	''' Returns the applicant Guid straight from the model, or a placeholder Guid when there is
	''' nothing to read.
	''' </summary>
	Public ReadOnly Property AuditionApplicant As Guid Implements ILKAuditionEvidenceViewModel.AuditionApplicant
		Get
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKAuditionEvidenceModel.AuditionApplicant
			End If
		End Get
	End Property

	Public ReadOnly Property AuditionApplicant_Label As String
		Get
			Dim labelDsc As String = ""

			If UserGetLabelDsc("AuditionApplicant", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("AuditionApplicant", "Audition Applicant")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property AuditionApplicant_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AuditionApplicant")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "AuditionEvidenceDsc"

	Public ReadOnly Property AuditionEvidenceDsc As String Implements ILKAuditionEvidenceViewModel.AuditionEvidenceDsc
		Get
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				' The placeholder text is non-empty, so in design mode the HIDE_BY_DEFAULT check
				' below keeps the field visible.
				Return "(AuditionEvidenceDsc Value)"
			Else
				Return LKAuditionEvidenceModel.AuditionEvidenceDsc
			End If
		End Get
	End Property

	Public ReadOnly Property AuditionEvidenceDsc_Label As String
		Get
			Dim labelDsc As String = ""

			If UserGetLabelDsc("AuditionEvidenceDsc", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("AuditionEvidenceDsc", "Audition Evidence")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property AuditionEvidenceDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AuditionEvidenceDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				' HIDE_BY_DEFAULT hides the field only when the description is empty. In VB,
				' Nothing = "" is True, so a null description hides it as well.
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : If AuditionEvidenceDsc = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "MediaType"

	Public ReadOnly Property MediaType As String Implements ILKAuditionEvidenceViewModel.MediaType
		Get
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				Return "(MediaType Value)"
			Else
				Return LKAuditionEvidenceModel.MediaType
			End If
		End Get
	End Property

	Public ReadOnly Property MediaType_Label As String
		Get
			Dim labelDsc As String = ""

			If UserGetLabelDsc("MediaType", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("MediaType", "Media Type")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property MediaType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MediaType")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				' Same empty-or-Nothing test as the description, applied to MediaType.
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : If MediaType = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "FileExtension"

	Public ReadOnly Property FileExtension As String Implements ILKAuditionEvidenceViewModel.FileExtension
		Get
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				Return "(FileExtension Value)"
			Else
				Return LKAuditionEvidenceModel.FileExtension
			End If
		End Get
	End Property

	Public ReadOnly Property FileExtension_Label As String
		Get
			Dim labelDsc As String = ""

			If UserGetLabelDsc("FileExtension", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("FileExtension", "File Extension")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property FileExtension_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FileExtension")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				' Same empty-or-Nothing test, applied to FileExtension.
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : If FileExtension = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "LinkURL"

	Public ReadOnly Property LinkURL As String Implements ILKAuditionEvidenceViewModel.LinkURL
		Get
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				Return "(LinkURL Value)"
			Else
				Return LKAuditionEvidenceModel.LinkURL
			End If
		End Get
	End Property

	Public ReadOnly Property LinkURL_Label As String
		Get
			Dim labelDsc As String = ""

			If UserGetLabelDsc("LinkURL", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("LinkURL", "Link URL")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property LinkURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LinkURL")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				' Same empty-or-Nothing test, applied to LinkURL.
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : If LinkURL = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "DateEvidenceProvided"

	Public ReadOnly Property DateEvidenceProvided As Date Implements ILKAuditionEvidenceViewModel.DateEvidenceProvided
		Get
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				' Placeholder date for design mode or a missing model; it is not Date's default,
				' so the HIDE_BY_DEFAULT test below still shows it.
				Return CDate("01-Jan-2000")
			Else
				Return LKAuditionEvidenceModel.DateEvidenceProvided
			End If
		End Get
	End Property

	Public ReadOnly Property DateEvidenceProvided_Formatted As String
		Get
			Dim formattedValue As String = ""

			' A user-level formatted value wins. Otherwise the date is formatted under the current
			' UI culture, so in an English UI culture the 5th of March becomes "05-Mar-" followed
			' by a two-digit year.
			If UserGetFormattedValue("DateEvidenceProvided", formattedValue) = False Then
				formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
			End If

			Return formattedValue

		End Get
	End Property

	Public ReadOnly Property DateEvidenceProvided_Label As String
		Get
			Dim labelDsc As String = ""

			If UserGetLabelDsc("DateEvidenceProvided", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DateEvidenceProvided")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				' Comparing a Date to Nothing tests for Date's default value (midnight, 1 January
				' of year 1), so an unset date hides the field under HIDE_BY_DEFAULT.
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : If DateEvidenceProvided = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "Archive"

	''' <summary>
	''' Overrides the base Archive flag and reports False in design mode or with no model loaded.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Bootstrapper.isDesignMode = True OrElse LKAuditionEvidenceModel Is Nothing Then
				Return False
			Else
				Return LKAuditionEvidenceModel.Archive
			End If
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim labelDsc As String = ""

			If UserGetLabelDsc("Archive", labelDsc) = False Then
				labelDsc = Language.GetLanguageString("Archive", "Archive")
			End If

			Return labelDsc

		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.NO_FALSE : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.YES_TRUE : Return True
				' Archive is shown under HIDE_BY_DEFAULT whatever its value, since a Boolean has
				' no empty state to test.
				Case TortenixCoreEnums.CheckVisibilityEnum.HIDE_BY_DEFAULT : Return True
			End Select
			Return False
		End Get
	End Property

#End Region

	''' <summary>
	''' Prefers GetAbbrv. When that returns an empty string (or Nothing, which VB treats as equal to
	''' ""), the abbreviation is derived from DisplayName through CoreFunctions.GetAbbreviation.
	''' </summary>
	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			Dim value As String
			value = GetAbbrv()
			If value = "" Then value = CoreFunctions.GetAbbreviation(DisplayName)
			Return value
		End Get
	End Property

	''' <summary>
	''' Delegates entirely to GetDisplayName; AbbrvDsc depends on this value when no stored
	''' abbreviation exists.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim value As String
			value = GetDisplayName()
			Return value
		End Get
	End Property

#End Region


#Region "View Model Functions"

	''' <summary>
	''' Loads one record by ID through a new AuditionEvidenceProxy created on each call. On success
	''' it replaces the model and returns a fresh ServerReplyContext in place of the proxy's reply.
	''' On failure it returns the lookup reply converted by ToServerReplyContext.
	''' </summary>
	Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

		Dim proxy As New AuditionEvidenceProxy
		Dim reply As ServerLKModelReplyContext(Of LKAuditionEvidenceModel)

		reply = Await proxy.AuditionEvidenceLookupItemAsync(ID, False)

		' The test comes before the assignment, so a failed lookup leaves any previously loaded
		' model in place and never stores a model from a failed reply.
		If reply.Success = False Then Return reply.ToServerReplyContext

		' From here on, every value and HIDE_BY_DEFAULT visibility getter reflects the loaded
		' record.
		LKAuditionEvidenceModel = reply.Model

		Return New ServerReplyContext

	End Function

#End Region

End Class
