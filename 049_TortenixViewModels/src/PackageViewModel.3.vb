' Exposes fields of the debtor and pupil lookup records as read-only properties of the package
' view model, most of them paired with a _Label and a _Visible property for binding. Values are
' read through the nullable lookups Debtor_DebtorLK and PupilID_PupilLK, so a missing lookup
' yields Nothing, False or 0 instead of an error, and design mode returns fixed placeholders.
' Labels and visibility first consult per-field user hooks keyed by the property name string, then
' fall back to text lookup or to a ViewMode rule that hides empty values only when viewing.
' Setting PupilID_PupilLK is the only member here that changes state: it copies the lookup's ID
' into PupilID and flags the record modified.
#Region " Imports "

Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#End Region

Partial Public Class PackageViewModel
	Inherits ListModifyItemBaseViewModel

#Region "Debtor_Debtor Properties"

	''' <summary>
	''' Visibility is resolved in two stages: the UserCodeCheckVisibility hook, keyed by the
	''' property name, can force the field hidden or shown, and only UseDefault falls through to the
	''' built-in rule. Under that rule the field shows in every mode except View, where it is hidden
	''' when the number is empty.
	''' </summary>
	Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' VB's = on strings treats Nothing as equal to "", so a Nothing value is
						' hidden here just like an empty one.
						If Me.Debtor_Mobile1 = "" Then Return False Else Return True
					Else
						Return True
					End If
				' Any enum value other than the three handled above hides the field.
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The editor metadata ties this property to column LandLine1 of tblContact with a 20-character
	''' limit. The value itself is read-only here and comes straight from the debtor lookup.
	''' </summary>
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property Debtor_LandLine1 As String
		Get
			' No lookup is loaded in the designer, so a bracketed placeholder is returned to give
			' the bound control visible sample text.
			If Bootstrapper.isDesignMode Then
				Return "(LandLine1 Value)"
			Else
				' The null-conditional read returns Nothing when no debtor lookup is attached, and
				' the matching _Visible property treats that as empty in View mode.
				Return Me.Debtor_DebtorLK?.LandLine1
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_LandLine1_Label As String
		Get
			Dim labelText As String = ""
			' The hook key carries the Debtor_ prefix but the text key does not, so a per-field
			' override and the shared text entry are looked up under different names.
			If Not Me.UserGetLabelDsc("Debtor_LandLine1", labelText) Then labelText = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
			Return labelText
		End Get
	End Property

	''' <summary>
	''' This property follows the same two-stage rule as Debtor_Mobile1_Visible, tested against
	''' Debtor_LandLine1.
	''' </summary>
	Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_LandLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A debtor with no land line, or no debtor lookup at all, hides this field
						' in View mode, because Nothing compares equal to "".
						If Me.Debtor_LandLine1 = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This is a nullable Guid column of tblContact with no MaxLength, since length limits appear
	''' only on the string columns.
	''' </summary>
	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property Debtor_ZendevioContactID As Guid?
		Get
			' The designer gets a fixed parsed Guid, so HasValue is True there and the View-mode
			' rule below does not hide it.
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' The result is Nothing both when the lookup is absent and when the lookup holds
				' no value for this column; callers cannot tell these two cases apart.
				Return Me.Debtor_DebtorLK?.ZendevioContactID
			End If
		End Get
	End Property

	''' <summary>
	''' The hook key is "Debtor_ZendevioContactID" and the fallback text key is "ZendevioContactID",
	''' with "Zendevio Contact ID" as the default text.
	''' </summary>
	Public ReadOnly Property Debtor_ZendevioContactID_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("Debtor_ZendevioContactID", labelText) Then labelText = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A nullable Guid is tested with HasValue rather than compared to "", so
						' in View mode the field is hidden only when no contact ID exists.
						If Not Me.Debtor_ZendevioContactID.HasValue Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This is a Boolean column of tblContact, read from the debtor lookup.
	''' </summary>
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				' Reading through ?. turns the Boolean into a Boolean?, and If(..., False)
				' collapses a missing lookup to False. An absent debtor therefore reads the same
				' as an unblocked one.
				Return If(Me.Debtor_DebtorLK?.BlockAllCommunication, False)
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("Debtor_BlockAllCommunication", labelText) Then labelText = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
			Return labelText
		End Get
	End Property

	''' <summary>
	''' For Boolean fields no emptiness test applies, because False is a real value.
	''' </summary>
	Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					' Both branches return True, so under UseDefault this field is always shown
					' and only the hook can hide it.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The Archive column of tblDebtor is read through the same debtor lookup as the tblContact
	''' fields above.
	''' </summary>
	<VSEditor("tblDebtor", "Archive")>
	Public ReadOnly Property Debtor_Archive As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				' A missing debtor lookup reads as not archived.
				Return If(Me.Debtor_DebtorLK?.Archive, False)
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_Archive_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("Debtor_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
			Return labelText
		End Get
	End Property

	''' <summary>
	''' Like the other Boolean fields, Archive is hidden only by the hook returning AlwaysHidden or
	''' an unhandled value.
	''' </summary>
	Public ReadOnly Property Debtor_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This property holds the selected pupil lookup and keeps the PupilID key in step with it.
	''' Every PupilID_* property below reads through this reference.
	''' </summary>
	Public Property PupilID_PupilLK As LKPupilViewModel
		Get
			Return m_PupilID_PupilLK
		End Get
		Set(value As LKPupilViewModel)
			' The reference is stored first, even when it is Nothing. Clearing it therefore leaves
			' PupilID untouched while every pupil-derived value falls back to Nothing, False or 0.
			m_PupilID_PupilLK = value
			' PupilID is rewritten and the modified flag raised only when the new lookup's ID
			' differs from the current PupilID. Assigning a lookup for the pupil already
			' referenced replaces the reference without marking anything modified.
			If m_PupilID_PupilLK IsNot Nothing AndAlso PupilID <> m_PupilID_PupilLK.ID Then
				PupilID = m_PupilID_PupilLK.ID
				' An attached item records the change on ParentCollection.Modified instead of its
				' own flag; a detached item marks itself.
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' The display name is a plain pass-through of the lookup's DisplayName. It returns a
	''' placeholder in the designer and Nothing when no pupil is selected.
	''' </summary>
	Public ReadOnly Property PupilID_DisplayName As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DisplayName)"
			Else
				Return Me.PupilID_PupilLK?.DisplayName
			End If
		End Get
	End Property

	''' <summary>
	''' This is an Integer column of tblPupil, so it carries no MaxLength.
	''' </summary>
	<VSEditor("tblPupil", "PupilNo")>
	Public ReadOnly Property PupilID_PupilNo As Integer
		Get
			If Bootstrapper.isDesignMode Then
				' Design mode returns 1 rather than 0, so the designer sample is not treated as
				' empty by PupilID_PupilNo_Visible.
				Return 1
			Else
				' A missing lookup collapses to 0 via If(..., 0).
				Return If(Me.PupilID_PupilLK?.PupilNo, 0)
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilNo_Label As String
		Get
			Dim labelText As String = ""
			' The hook key is "PupilID_PupilNo" and the fallback text key is "PupilNo".
			If Not Me.UserGetLabelDsc("PupilID_PupilNo", labelText) Then labelText = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PupilNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Here 0 serves as the empty marker. For example, with PupilID_PupilLK
						' Nothing, PupilNo reads 0 and this returns False in View mode; a real
						' pupil number of 0 would be hidden the same way.
						If Me.PupilID_PupilNo = 0 Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The editor metadata points at tblContact.LastName with a 30-character limit, while the value
	''' is read from the pupil lookup.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property PupilID_LastName As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(LastName Value)"
			Else
				' The result is Nothing with no pupil selected, which hides the field in View mode
				' through the "" comparison below.
				Return Me.PupilID_PupilLK?.LastName
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_LastName", labelText) Then labelText = EnsembleViewModel.GetTextString("LastName", "Last Name")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.PupilID_LastName = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This free-text column of tblPupil is capped at 10000 characters by its editor metadata.
	''' </summary>
	<VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DietaryNeeds As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DietaryNeeds Value)"
			Else
				Return Me.PupilID_PupilLK?.DietaryNeeds
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_DietaryNeeds", labelText) Then labelText = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Empty or Nothing dietary needs are hidden only while viewing; in other
						' modes the field stays shown so it can be filled in.
						If Me.PupilID_DietaryNeeds = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Medical notes follow the same pattern as DietaryNeeds: a 10000-character column read from
	''' the pupil lookup, with a bracketed placeholder in the designer.
	''' </summary>
	<VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalNotes As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(MedicalNotes Value)"
			Else
				Return Me.PupilID_PupilLK?.MedicalNotes
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_MedicalNotes", labelText) Then labelText = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode the notes are hidden when they are Nothing or "".
						If Me.PupilID_MedicalNotes = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This is the raw stored XML text, with a 10000-character editor limit.
	''' PupilID_MedicalInformationXML_Formatted builds the display form from it.
	''' </summary>
	<VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalInformationXML As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(MedicalInformationXML Value)"
			Else
				Return Me.PupilID_PupilLK?.MedicalInformationXML
			End If
		End Get
	End Property

	''' <summary>
	''' The UserGetFormattedValue hook may supply the display text; if it reports False,
	''' CoreFunctions.FormatXMLContent formats the raw value. In the designer that raw value is the
	''' bracketed placeholder, and with no pupil selected it is Nothing.
	''' </summary>
	Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
		Get
			Dim formattedText As String = ""
			' The raw value is read through its own property, so the design-mode and
			' missing-lookup cases are handled there before formatting.
			If Not Me.UserGetFormattedValue("PupilID_MedicalInformationXML", formattedText) Then formattedText = CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
			Return formattedText
		End Get
	End Property

	''' <summary>
	''' The hook key is "PupilID_MedicalInformationXML" and the fallback text is "Medical
	''' Information XML".
	''' </summary>
	Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_MedicalInformationXML", labelText) Then labelText = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Visibility tests the raw XML, not the formatted text. A hook-supplied
						' formatted value therefore does not keep the field visible in View mode
						' when the stored XML is empty.
						If Me.PupilID_MedicalInformationXML = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This string column of tblPupil is limited to 50 characters by its editor metadata.
	''' </summary>
	<VSEditor("tblPupil", "UPID", MaxLength:=50)>
	Public ReadOnly Property PupilID_UPID As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(UPID Value)"
			Else
				Return Me.PupilID_PupilLK?.UPID
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Label As String
		Get
			Dim labelText As String = ""
			' The label key and the fallback text are both "UPID", so without a text entry or hook
			' the label shows the column name as is.
			If Not Me.UserGetLabelDsc("PupilID_UPID", labelText) Then labelText = EnsembleViewModel.GetTextString("UPID", "UPID")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_UPID")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode the field is hidden when the UPID is Nothing or "".
						If Me.PupilID_UPID = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Free school meals is a Boolean column; a missing pupil lookup reads as False through If(...,
	''' False).
	''' </summary>
	<VSEditor("tblPupil", "FreeSchoolMeals")>
	Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				Return If(Me.PupilID_PupilLK?.FreeSchoolMeals, False)
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_FreeSchoolMeals", labelText) Then labelText = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
			Return labelText
		End Get
	End Property

	''' <summary>
	''' Boolean pupil fields are always shown under UseDefault, because both ViewMode branches
	''' return True.
	''' </summary>
	Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' SEN is a string column limited to 4 characters by its editor metadata.
	''' </summary>
	<VSEditor("tblPupil", "SEN", MaxLength:=4)>
	Public ReadOnly Property PupilID_SEN As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(SEN Value)"
			Else
				Return Me.PupilID_PupilLK?.SEN
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_SEN", labelText) Then labelText = EnsembleViewModel.GetTextString("SEN", "SEN")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_SEN")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode an empty or Nothing SEN value hides the field.
						If Me.PupilID_SEN = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This is a Boolean column that defaults to False in the designer and when no pupil is
	''' selected.
	''' </summary>
	<VSEditor("tblPupil", "LookedAfterChild")>
	Public ReadOnly Property PupilID_LookedAfterChild As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				Return If(Me.PupilID_PupilLK?.LookedAfterChild, False)
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_LookedAfterChild", labelText) Then labelText = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
			Return labelText
		End Get
	End Property

	''' <summary>
	''' Only the hook can hide this field; under UseDefault it is shown in every mode.
	''' </summary>
	Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Adult is a Boolean column read the same way: False in the designer and False with no pupil
	''' lookup.
	''' </summary>
	<VSEditor("tblPupil", "Adult")>
	Public ReadOnly Property PupilID_Adult As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				Return If(Me.PupilID_PupilLK?.Adult, False)
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_Adult", labelText) Then labelText = EnsembleViewModel.GetTextString("Adult", "Adult")
			Return labelText
		End Get
	End Property

	''' <summary>
	''' As with the other Boolean fields, the result depends only on the hook, because UseDefault
	''' returns True in both modes.
	''' </summary>
	Public ReadOnly Property PupilID_Adult_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Adult")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' This is a free-text disability note, capped at 10000 characters by its editor metadata.
	''' </summary>
	<VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DisabilityNote As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DisabilityNote Value)"
			Else
				Return Me.PupilID_PupilLK?.DisabilityNote
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_DisabilityNote", labelText) Then labelText = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode the note is hidden when it is Nothing or "".
						If Me.PupilID_DisabilityNote = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Disability1 to Disability5 are nullable Guid columns of tblPupil read through the pupil
	''' lookup. Each returns a fixed parsed Guid in the designer and Nothing when no pupil is
	''' selected.
	''' </summary>
	<VSEditor("tblPupil", "Disability1")>
	Public ReadOnly Property PupilID_Disability1 As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.PupilID_PupilLK?.Disability1
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_Disability1", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability1")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A slot with no Guid is hidden in View mode, so only the filled
						' disability slots appear on a read-only form.
						If Not Me.PupilID_Disability1.HasValue Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability2")>
	Public ReadOnly Property PupilID_Disability2 As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' The result is Nothing when the lookup is absent or its second slot is empty.
				Return Me.PupilID_PupilLK?.Disability2
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_Disability2", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability2")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode Disability2 is hidden when HasValue is False.
						If Not Me.PupilID_Disability2.HasValue Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability3")>
	Public ReadOnly Property PupilID_Disability3 As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Disability3 is read like the other slots; Nothing means no pupil or no value.
				Return Me.PupilID_PupilLK?.Disability3
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_Disability3", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability3")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode Disability3 is hidden when HasValue is False.
						If Not Me.PupilID_Disability3.HasValue Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability4")>
	Public ReadOnly Property PupilID_Disability4 As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Disability4 is read like the other slots and is Nothing without a pupil lookup.
				Return Me.PupilID_PupilLK?.Disability4
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_Disability4", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
			Return labelText
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability4")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShown : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode Disability4 is hidden when HasValue is False.
						If Not Me.PupilID_Disability4.HasValue Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability5")>
	Public ReadOnly Property PupilID_Disability5 As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Disability5 is read like the other slots; the designer returns a Guid so that
				' HasValue is True there.
				Return Me.PupilID_PupilLK?.Disability5
			End If
		End Get
	End Property

	''' <summary>
	''' When the hook reports False, the fallback text key is "Disability5" and the default text is
	''' "Disability 5".
	''' </summary>
	Public ReadOnly Property PupilID_Disability5_Label As String
		Get
			Dim labelText As String = ""
			If Not Me.UserGetLabelDsc("PupilID_Disability5", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
			Return labelText
		End Get
	End Property

#End Region


End Class
