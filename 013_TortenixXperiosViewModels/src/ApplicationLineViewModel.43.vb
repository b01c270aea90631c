' Exposes read-only display values for the applicant a line was transferred from. Each value is
' read from TransferedFrom_TuitionApplicantLK through a null-conditional access, so a missing
' applicant gives Nothing (or 0 for the category byte) instead of an exception. Most values come
' with companions: a _Label that asks the UserGetLabelDsc hook and otherwise falls back to
' XperiosLanguage; a _Visible that lets UserCodeCheckVisibility decide and otherwise applies a
' View-mode emptiness rule; and, for the date of birth and the subsidy value, a _Formatted string
' that asks UserGetFormattedValue first. No getter stores anything, so each read is recomputed
' from the applicant, ViewMode and the hooks. In design mode every value getter returns a fixed
' placeholder and never touches the applicant.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.BaseInterfaces
Imports Tortenix.Core.BaseModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Microsoft.Data
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices

Partial Public Class ApplicationLineViewModel

#Region " Base Fields "

    ''' <summary>
    ''' Date of birth of the transferred-from applicant, or Nothing when
    ''' TransferedFrom_TuitionApplicantLK is Nothing or holds no date. In design mode it returns a
    ''' fixed date, parsed by CDate under the current culture, so the designer has a non-empty value
    ''' and the View-mode visibility rule below shows the field.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public ReadOnly Property TransferedFrom_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The ?. operator stops at a Nothing applicant and yields Nothing for the whole
            ' expression, which fits the Date? return type directly.
            Return TransferedFrom_TuitionApplicantLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' The formatting hook gets first refusal. If UserGetFormattedValue returns True, whatever it
    ''' left in formatted is returned unchanged, even an empty string, and the built-in date format
    ''' is skipped.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DOB_Formatted As String
        Get
            ' Starting from "" means a missing date with no hook override comes back as blank text
            ' rather than Nothing, so bound text never receives a null.
            Dim formatted As String = ""
            If Not UserGetFormattedValue("TransferedFrom_DOB", formatted) Then
                ' The HasValue guard is the only null handling here; without it Nothing would
                ' reach String.Format.
                If TransferedFrom_DOB.HasValue Then
                    ' The format uses the UI culture for month abbreviations. For example, 5 March
                    ' 2001 becomes "05-Mar-01" under an English UI culture, and another culture
                    ' gives its own abbreviation. The two-digit year drops the century, so 1901
                    ' and 2001 render alike.
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_DOB)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label lookup is in two steps and is shared by every _Label property here. The hook is keyed
    ''' by the full prefixed property name, "TransferedFrom_DOB". When it returns False,
    ''' XperiosLanguage.GetLanguageString is called with the bare field key "DOB" and an English
    ''' text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DOB_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DOB", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            ' Whatever the hook supplied, even "", is returned as is once the hook reports True;
            ' the language lookup runs only when it reports False.
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is a three-way decision taken on every read. UserCodeCheckVisibility can force
    ''' the field Hidden or Visible. Only when it reports NotSet does the built-in rule apply, and
    ''' that rule depends on ViewMode and on whether a date is present.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DOB_Visible As Boolean
        Get
            ' The hook is keyed by the prefixed property name, the same key the label and
            ' formatting hooks use for this field.
            Select Case UserCodeCheckVisibility("TransferedFrom_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue makes Nothing the only empty case for a date. Any real date,
                        ' even Date.MinValue, keeps the field visible in View mode.
                        If Not TransferedFrom_DOB.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any ViewMode other than View, the field is shown whether or not the
                        ' applicant has a date.
                        Return True
                    End If
                ' Any CheckVisibilityEnum value beyond Hidden, Visible and NotSet lands here and
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Applicant first name, passed through as stored. The getter does not enforce the attribute's
    ''' MaxLength of 30, so a longer value from the applicant is returned untrimmed.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' A Nothing applicant yields Nothing here, not "", but the visibility test below
            ' treats both alike.
            Return TransferedFrom_TuitionApplicantLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_FirstName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_FirstName", labelDsc) Then
                ' The language key "FirstName" has no TransferedFrom_ prefix, while the hook above
                ' is asked with the prefixed name.
                labelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Hidden, Visible and NotSet decision as the date of birth, but here emptiness is a
    ''' string test rather than HasValue.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". So both a missing
                        ' applicant and a blank name hide the field in View mode. A name made only
                        ' of spaces is not equal to "" and stays visible.
                        If TransferedFrom_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Applicant last name. A missing applicant gives Nothing, and the getter does not cut values
    ''' to the attribute's MaxLength.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return TransferedFrom_TuitionApplicantLK?.LastName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LastName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_LastName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the first name, Nothing and "" both count as empty here, so
                        ' either hides the row in View mode.
                        If TransferedFrom_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy description taken straight from the applicant record, Nothing when no applicant is
    ''' linked.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property TransferedFrom_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            Return TransferedFrom_TuitionApplicantLK?.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SubsidyDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing description hides the field only in View mode; other
                        ' modes always show it.
                        If TransferedFrom_SubsidyDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy type code, passed through without a length check. The design-mode placeholder is a
    ''' longer string, which the getter returns as is.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyType Value)"
            Return TransferedFrom_TuitionApplicantLK?.SubsidyType
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SubsidyType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's Nothing-equals-"" rule makes a missing type and an empty type hide
                        ' identically in View mode.
                        If TransferedFrom_SubsidyType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount as Single?. The design-mode 1 widens to 1.0, and a missing applicant gives
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TransferedFrom_SubsidyValue As Single?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.SubsidyValue
        End Get
    End Property

    ''' <summary>
    ''' The hook is consulted first, as for the date. Otherwise the value is formatted with no
    ''' HasValue guard, relying on how String.Format treats a Nothing argument.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_SubsidyValue_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("TransferedFrom_SubsidyValue", formatted) Then
                ' String.Format renders a Nothing argument as "", so a missing subsidy shows
                ' blank. A value such as 12.5 is formatted under the current culture, not the UI
                ' culture used for the date, and gives "12.5" or "12,5" depending on the decimal
                ' separator.
                formatted = String.Format("{0}", TransferedFrom_SubsidyValue)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyValue_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SubsidyValue", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the subsidy value follows the hook and then the View-mode rule, with zero
    ''' standing in for empty.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Single? with 0 is a lifted comparison. A value of 0 gives
                        ' True and hides the field. Nothing gives Nothing, which If treats as
                        ' False, so a missing subsidy stays visible in View mode, unlike the
                        ' string fields, where Nothing hides.
                        If TransferedFrom_SubsidyValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Activity rate description from the applicant record. The getter does not enforce the
    ''' attribute's MaxLength of 500.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            Return TransferedFrom_TuitionApplicantLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ActivityRateDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide the field in View mode.
                        If TransferedFrom_ActivityRateDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil duration as Integer?. The design-mode 1 keeps the field visible in the designer under
    ''' the zero test below.
    ''' </summary>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TransferedFrom_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.PupilDuration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilDuration_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_PupilDuration", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same lifted comparison as the subsidy value: 0 hides the field in View
                        ' mode, while Nothing and any non-zero number, negatives included, show
                        ' it.
                        If TransferedFrom_PupilDuration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact time equivalent as Integer?, with a design-mode placeholder of 1 and Nothing when no
    ''' applicant is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.ContactTimeEquiv
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ContactTimeEquiv", labelDsc) Then
                ' The English text passed alongside the key reads "Contact Time Equiv" for key
                ' "ContactTimeEquiv".
                labelDsc = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' School year offset as Integer?, Nothing when no applicant is linked.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TransferedFrom_SchoolYearOffset As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return TransferedFrom_TuitionApplicantLK?.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SchoolYearOffset", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An offset of exactly 0 counts as empty, so in View mode a zero offset is
                        ' hidden just as an absent one would be if it compared equal. Nothing
                        ' compares as Nothing and so leaves the field visible.
                        If TransferedFrom_SchoolYearOffset = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name of the teacher on the transferred-from applicant, passed through untrimmed.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherFirstName Value)"
            Return TransferedFrom_TuitionApplicantLK?.TeacherFirstName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherFirstName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_TeacherFirstName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" compare equal in VB, so a missing teacher record and a
                        ' blank name both hide the field in View mode.
                        If TransferedFrom_TeacherFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Teacher last name, Nothing when no applicant is linked.
    ''' </summary>
    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherLastName Value)"
            Return TransferedFrom_TuitionApplicantLK?.TeacherLastName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherLastName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_TeacherLastName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same string emptiness test as the other name fields.
                        If TransferedFrom_TeacherLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Activity plan description from the applicant record. The design-mode placeholder keeps it
    ''' visible in the designer.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            Return TransferedFrom_TuitionApplicantLK?.ActivityPlanDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityPlanDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ActivityPlanDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or missing descriptions are hidden only when ViewMode is View.
                        If TransferedFrom_ActivityPlanDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Service type category as a plain Byte rather than a nullable. If(...) coalesces a missing
    ''' applicant, or a Nothing category, to 0, so callers see 0 in both cases and cannot tell them
    ''' apart from a real category 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The ?. on a value-type member produces a Byte?, which If unwraps with CByte(0) as
            ' the fallback.
            Return If(TransferedFrom_TuitionApplicantLK?.ServiceTypeCategory, CByte(0))
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ServiceTypeCategory", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' The hook can still force this field Hidden or Visible, but the built-in rule never hides it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Both ViewMode branches return True, so under NotSet the category is always
                    ' shown, even when it is 0 because no applicant is linked.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Visibility for the remission value follows the same Hidden, Visible and NotSet decision,
    ''' with a value equal to 0 counted as empty in View mode.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The built-in emptiness test for the remission value is a comparison with
                        ' 0 rather than a string or HasValue check.
                        If TransferedFrom_RemissionValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tri-state flag: True, False, or Nothing when no applicant is linked. The design-mode
    ''' placeholder is False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The ?. result is already Boolean?, so Nothing passes straight through to callers.
            Return TransferedFrom_TuitionApplicantLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_BlockAllCommunication", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Both branches return True, so under NotSet the flag is shown whether it is
                    ' True, False or Nothing; no value counts as empty for this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Venue contact name from the applicant record. A missing applicant gives Nothing, which the
    ''' visibility rule below treats the same as a blank name.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_VenueContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return TransferedFrom_TuitionApplicantLK?.VenueContactName
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VenueContactName_Label As String
        Get
            Dim labelDsc As String = ""
            ' The hook key carries the TransferedFrom_ prefix, while the language key
            ' "VenueContactName" does not.
            If Not UserGetLabelDsc("TransferedFrom_VenueContactName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide the contact name in View mode; in other modes,
                        ' or when the hook says Visible, it is shown even when empty.
                        If TransferedFrom_VenueContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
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
