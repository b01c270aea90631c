' Exposes the fields of the record in LineManager_TeacherLK to the view as read-only properties.
' Each field has a raw value plus companion _Label and _Visible properties, and date fields also
' have _Formatted. Every raw getter checks Bootstrapper.IsDesignMode first and returns a fixed
' placeholder; otherwise it reads through a null-conditional access, so a missing link gives
' Nothing, an empty nullable or False. Companion properties ask the per-field hooks
' UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility first, keyed by the full
' property name. They fall back to built-in formatting, language strings or emptiness rules only
' when the hook declines. Nothing is cached, so each getter recomputes from the linked record on
' every read.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Partial Public Class TeacherViewModel
	Implements IContactTypeViewModel, IActivityClientViewModel

#Region "Line Manager/Linked subfields"

''' <summary>
''' Builds the display text for the finish date. A user formatting hook wins; otherwise the date is
''' rendered as dd-MMM-yy, meaning a two-digit day, the UI culture's abbreviated month name and a
''' two-digit year. An absent date gives an empty string, never Nothing, so bindings always receive
''' a string.
''' </summary>
Public ReadOnly Property LineManager_DateFinished_Formatted As String
	Get
		Dim result As String = ""
		' The hook key is the full property name including the LineManager_ prefix. When the hook
		' returns True, result already holds its text and the built-in formatting below is skipped
		' entirely, even for an empty date.
		If Not UserGetFormattedValue("LineManager_DateFinished", result) Then
			If LineManager_DateFinished.HasValue Then
				' CurrentUICulture, not CurrentCulture, chooses the month abbreviation. Because
				' HasValue was checked, the boxed nullable carries a real Date into the format
				' item.
				result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DateFinished)
			End If
		End If
		Return result
	End Get
End Property

''' <summary>
''' Label lookup in two stages. A user override keyed by the prefixed property name wins. Otherwise
''' the language table is searched under the bare field name "DateFinished", with the English text
''' as the default.
''' </summary>
Public ReadOnly Property LineManager_DateFinished_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DateFinished", result) Then
			result = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
		End If
		Return result
	End Get
End Property

''' <summary>
''' Visibility is decided in order. An explicit Hide or Show from the user hook wins outright. With
''' nothing specified, ViewMode 0 shows the field only when a date is present, and every other
''' ViewMode shows it even when empty.
''' </summary>
Public ReadOnly Property LineManager_DateFinished_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DateFinished")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				' Example: with no user rule and no finish date, the field is hidden when ViewMode
				' is 0 but shown as an empty field when ViewMode is 1.
				If ViewMode = 0 Then
					Return LineManager_DateFinished.HasValue
				Else
					Return True
				End If
			' Any other result from the hook hides the field, so an enum member not handled here
			' counts as Hide.
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' The attribute ties the property to tblTeacher column PayReference with MaxLength 20. The getter
''' itself neither checks nor trims length, and in design mode it returns the literal placeholder
''' before LineManager_TeacherLK is read.
''' </summary>
<VSEditor("tblTeacher", "PayReference",MaxLength:=20)> _
Public ReadOnly Property LineManager_PayReference As String
	Get
		If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
		' The ?. access yields Nothing when LineManager_TeacherLK is Nothing, so this property can
		' return Nothing as well as an empty string.
		Return LineManager_TeacherLK?.PayReference
	End Get
End Property

Public ReadOnly Property LineManager_PayReference_Label As String
	Get
		Dim result As String = ""
		' The override key is "LineManager_PayReference", but the language key is just
		' "PayReference", with the spaced English text as its fallback.
		If Not UserGetLabelDsc("LineManager_PayReference", result) Then
			result = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_PayReference_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_PayReference")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' VB string comparison treats Nothing as equal to "", so a missing link and a
					' blank reference both hide the field in ViewMode 0.
					Return LineManager_PayReference <> ""
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' Same design-mode guard as the string fields. The placeholder date has a value, so in design mode
''' the _Formatted and _Visible fallbacks both take their populated branch unless a user hook
''' intervenes.
''' </summary>
<VSEditor("tblTeacher", "DOB")> _
Public ReadOnly Property LineManager_DOB As Date?
	Get
		If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
		' When the link is Nothing, the ?. chain gives an empty Date?, and HasValue is False for
		' the formatting and visibility rules below.
		Return LineManager_TeacherLK?.DOB
	End Get
End Property

Public ReadOnly Property LineManager_DOB_Formatted As String
	Get
		Dim result As String = ""
		' Same override-then-format sequence as the finish date, keyed by "LineManager_DOB".
		If Not UserGetFormattedValue("LineManager_DOB", result) Then
			If LineManager_DOB.HasValue Then
				result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DOB)
			End If
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DOB_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DOB", result) Then
			result = XperiosLanguage.GetLanguageString("DOB", "DOB")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DOB_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DOB")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' In ViewMode 0 with no user rule, the field appears only when a date of birth
					' is stored.
					Return LineManager_DOB.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' A Boolean field: ?. produces a Boolean? that If(...,False) collapses. A missing link therefore
''' reads as False, indistinguishable from a stored False.
''' </summary>
<VSEditor("tblTeacher", "QualifiedTeacher")> _
Public ReadOnly Property LineManager_QualifiedTeacher As Boolean
	Get
		If Bootstrapper.IsDesignMode Then Return False
		Return If(LineManager_TeacherLK?.QualifiedTeacher,False)
	End Get
End Property

Public ReadOnly Property LineManager_QualifiedTeacher_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_QualifiedTeacher", result) Then
			result = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
		End If
		Return result
	End Get
End Property

''' <summary>
''' The Notspecified branch returns True for both ViewMode outcomes. With no user rule this checkbox
''' always shows, even when no record is linked and the value is only the False default.
''' </summary>
Public ReadOnly Property LineManager_QualifiedTeacher_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_QualifiedTeacher")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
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
''' MaxLength in the attribute is 12 here. The getter returns the stored text as it is, or Nothing
''' when the link is absent.
''' </summary>
<VSEditor("tblTeacher", "DfEENo",MaxLength:=12)> _
Public ReadOnly Property LineManager_DfEENo As String
	Get
		If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
		Return LineManager_TeacherLK?.DfEENo
	End Get
End Property

Public ReadOnly Property LineManager_DfEENo_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DfEENo", result) Then
			' The fallback English label is the spaced text given here; the language key stays
			' "DfEENo".
			result = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DfEENo_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DfEENo")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Nothing and "" both count as empty, so an unlinked record hides this field
					' in ViewMode 0.
					Return LineManager_DfEENo <> ""
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' Text field with MaxLength 30 in the attribute, read from the linked record like PayReference.
''' </summary>
<VSEditor("tblTeacher", "TravelBase",MaxLength:=30)> _
Public ReadOnly Property LineManager_TravelBase As String
	Get
		If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
		Return LineManager_TeacherLK?.TravelBase
	End Get
End Property

Public ReadOnly Property LineManager_TravelBase_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_TravelBase", result) Then
			result = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_TravelBase_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_TravelBase")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Hidden in ViewMode 0 when blank or unlinked; shown in all other modes when
					' no user rule applies.
					Return LineManager_TravelBase <> ""
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' An identifier field. Design mode returns a fixed parsed Guid, which as a Guid? with a value
''' counts as present for the Notspecified rule.
''' </summary>
<VSEditor("tblTeacher", "Area")> _
Public ReadOnly Property LineManager_Area As Guid?
	Get
		If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		' Only the identifier is returned; this getter does not resolve it to any display text.
		Return LineManager_TeacherLK?.Area
	End Get
End Property

Public ReadOnly Property LineManager_Area_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_Area", result) Then
			result = XperiosLanguage.GetLanguageString("Area", "Area")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_Area_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_Area")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' For identifiers, emptiness means no value at all. Any stored Guid, whatever
					' its content, makes the field visible in ViewMode 0.
					Return LineManager_Area.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' Same identifier pattern as Area: a placeholder Guid in design mode, otherwise the linked
''' record's value or an empty Guid?.
''' </summary>
<VSEditor("tblTeacher", "Faculty")> _
Public ReadOnly Property LineManager_Faculty As Guid?
	Get
		If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Return LineManager_TeacherLK?.Faculty
	End Get
End Property

Public ReadOnly Property LineManager_Faculty_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_Faculty", result) Then
			result = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_Faculty_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_Faculty")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Faculty follows the Area rule: present when HasValue is True.
					Return LineManager_Faculty.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' The name joins the region prefix to the linked record's own LineManager column. It is read
''' through the same LineManager_TeacherLK link as every other field here.
''' </summary>
<VSEditor("tblTeacher", "LineManager")> _
Public ReadOnly Property LineManager_LineManager As Guid?
	Get
		If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Return LineManager_TeacherLK?.LineManager
	End Get
End Property

Public ReadOnly Property LineManager_LineManager_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_LineManager", result) Then
			result = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_LineManager_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_LineManager")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' No user rule and ViewMode 0: shown only when the linked record holds a
					' line-manager identifier.
					Return LineManager_LineManager.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' MaxLength 1000 in the attribute. The text is returned as stored, with no truncation or trimming.
''' </summary>
<VSEditor("tblTeacher", "TeacherQualification",MaxLength:=1000)> _
Public ReadOnly Property LineManager_TeacherQualification As String
	Get
		If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"
		Return LineManager_TeacherLK?.TeacherQualification
	End Get
End Property

Public ReadOnly Property LineManager_TeacherQualification_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_TeacherQualification", result) Then
			result = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_TeacherQualification_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_TeacherQualification")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Blank or Nothing text hides the field in ViewMode 0; other modes show it
					' regardless.
					Return LineManager_TeacherQualification <> ""
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' The largest text field here, with MaxLength 10000. Like the others, it is passed through
''' unchanged.
''' </summary>
<VSEditor("tblTeacher", "BioText",MaxLength:=10000)> _
Public ReadOnly Property LineManager_BioText As String
	Get
		If Bootstrapper.IsDesignMode Then Return "(BioText Value)"
		Return LineManager_TeacherLK?.BioText
	End Get
End Property

Public ReadOnly Property LineManager_BioText_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_BioText", result) Then
			result = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_BioText_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_BioText")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Same emptiness rule as the other text fields, so an empty biography hides
					' the field only in ViewMode 0.
					Return LineManager_BioText <> ""
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' Boolean field collapsed with If(...,False), so Nothing from a missing link reads as False.
''' </summary>
<VSEditor("tblTeacher", "VisionModerator")> _
Public ReadOnly Property LineManager_VisionModerator As Boolean
	Get
		If Bootstrapper.IsDesignMode Then Return False
		Return If(LineManager_TeacherLK?.VisionModerator,False)
	End Get
End Property

Public ReadOnly Property LineManager_VisionModerator_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_VisionModerator", result) Then
			result = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_VisionModerator_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_VisionModerator")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				' As with QualifiedTeacher, Notspecified yields True whatever ViewMode is; no
				' emptiness test applies to Boolean fields.
				If ViewMode = 0 Then
					Return True
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

<VSEditor("tblTeacher", "VisionAdministrator")> _
Public ReadOnly Property LineManager_VisionAdministrator As Boolean
	Get
		If Bootstrapper.IsDesignMode Then Return False
		' A missing link and a stored False give the same result here.
		Return If(LineManager_TeacherLK?.VisionAdministrator,False)
	End Get
End Property

Public ReadOnly Property LineManager_VisionAdministrator_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_VisionAdministrator", result) Then
			result = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_VisionAdministrator_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_VisionAdministrator")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Both branches return True, so only an explicit Hide or an unrecognised hook
					' result can hide this field.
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
''' A date field with the usual trio of _Formatted, _Label and _Visible. Design mode returns the
''' placeholder date, so the field looks populated.
''' </summary>
<VSEditor("tblTeacher", "DBSCheck")> _
Public ReadOnly Property LineManager_DBSCheck As Date?
	Get
		If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
		Return LineManager_TeacherLK?.DBSCheck
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheck_Formatted As String
	Get
		Dim result As String = ""
		If Not UserGetFormattedValue("LineManager_DBSCheck", result) Then
			If LineManager_DBSCheck.HasValue Then
				' Rendered in the same dd-MMM-yy pattern with the UI culture. An unset date leaves
				' result as "".
				result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DBSCheck)
			End If
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheck_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DBSCheck", result) Then
			' The default English label is the unspaced "DBSCheck", which is used whenever the
			' language table has no entry.
			result = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheck_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DBSCheck")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' In ViewMode 0 with no rule, hidden until a check date is recorded.
					Return LineManager_DBSCheck.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' A second DBS date read from the linked record. It is independent of DBSCheck, so either can be
''' set without the other.
''' </summary>
<VSEditor("tblTeacher", "DBSCheckSubmit")> _
Public ReadOnly Property LineManager_DBSCheckSubmit As Date?
	Get
		If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
		Return LineManager_TeacherLK?.DBSCheckSubmit
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheckSubmit_Formatted As String
	Get
		Dim result As String = ""
		If Not UserGetFormattedValue("LineManager_DBSCheckSubmit", result) Then
			If LineManager_DBSCheckSubmit.HasValue Then
				' Formatting and the empty-string fallback are identical to the other date fields.
				result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DBSCheckSubmit)
			End If
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheckSubmit_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DBSCheckSubmit", result) Then
			result = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheckSubmit_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DBSCheckSubmit")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Shown in ViewMode 0 only when a submit date exists.
					Return LineManager_DBSCheckSubmit.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' Reference text with MaxLength 30 in the attribute, returned unchanged or as Nothing when
''' unlinked.
''' </summary>
<VSEditor("tblTeacher", "DBSCheckRef",MaxLength:=30)> _
Public ReadOnly Property LineManager_DBSCheckRef As String
	Get
		If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
		Return LineManager_TeacherLK?.DBSCheckRef
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheckRef_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DBSCheckRef", result) Then
			result = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheckRef_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DBSCheckRef")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Nothing and "" both count as blank for this check.
					Return LineManager_DBSCheckRef <> ""
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' The date the form was sent. Design mode gives the placeholder date; otherwise the value is read
''' through the link.
''' </summary>
<VSEditor("tblTeacher", "DBSFormSentToContactDate")> _
Public ReadOnly Property LineManager_DBSFormSentToContactDate As Date?
	Get
		If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
		Return LineManager_TeacherLK?.DBSFormSentToContactDate
	End Get
End Property

Public ReadOnly Property LineManager_DBSFormSentToContactDate_Formatted As String
	Get
		Dim result As String = ""
		If Not UserGetFormattedValue("LineManager_DBSFormSentToContactDate", result) Then
			If LineManager_DBSFormSentToContactDate.HasValue Then
				' UI-culture dd-MMM-yy text, or "" when no date is stored and no user hook
				' supplied text.
				result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DBSFormSentToContactDate)
			End If
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSFormSentToContactDate_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DBSFormSentToContactDate", result) Then
			result = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSFormSentToContactDate_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DBSFormSentToContactDate")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' ViewMode 0 hides the field until the sent date is set.
					Return LineManager_DBSFormSentToContactDate.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' The return date mirrors the sent date's handling. The two are read separately, and nothing here
''' checks their order.
''' </summary>
<VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")> _
Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate As Date?
	Get
		If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
		Return LineManager_TeacherLK?.DBSFormReturnedFromContactDate
	End Get
End Property

Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate_Formatted As String
	Get
		Dim result As String = ""
		If Not UserGetFormattedValue("LineManager_DBSFormReturnedFromContactDate", result) Then
			If LineManager_DBSFormReturnedFromContactDate.HasValue Then
				' Same formatting path; the hook key is the full prefixed property name.
				result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_DBSFormReturnedFromContactDate)
			End If
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DBSFormReturnedFromContactDate", result) Then
			result = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSFormReturnedFromContactDate_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DBSFormReturnedFromContactDate")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' Visible in ViewMode 0 only once a return date exists.
					Return LineManager_DBSFormReturnedFromContactDate.HasValue
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

''' <summary>
''' Notes text with MaxLength 255 in the attribute, passed through unchanged.
''' </summary>
<VSEditor("tblTeacher", "DBSCheckNotes",MaxLength:=255)> _
Public ReadOnly Property LineManager_DBSCheckNotes As String
	Get
		If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
		Return LineManager_TeacherLK?.DBSCheckNotes
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheckNotes_Label As String
	Get
		Dim result As String = ""
		If Not UserGetLabelDsc("LineManager_DBSCheckNotes", result) Then
			' The language key "DBSCheckNotes" falls back to the spaced English text when the
			' table has no entry.
			result = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
		End If
		Return result
	End Get
End Property

Public ReadOnly Property LineManager_DBSCheckNotes_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("LineManager_DBSCheckNotes")
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				Return False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				Return True
			Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
				If ViewMode = 0 Then
					' The last field in the region, and it follows the text-field rule: blank or
					' unlinked notes are hidden in ViewMode 0.
					Return LineManager_DBSCheckNotes <> ""
				Else
					Return True
				End If
			Case Else
				Return False
		End Select
	End Get
End Property

#End Region
End Class
