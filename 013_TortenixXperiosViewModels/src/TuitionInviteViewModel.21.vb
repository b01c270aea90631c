' Exposes the columns of the linked applicant record to a view as read-only properties. Each field
' gets a label, most get a visibility flag, and the dates and the one-letter lesson code also get
' display text. Every value getter returns a fixed placeholder when Bootstrapper.IsDesignMode is
' True and otherwise reads TuitionApplicant_TuitionApplicantLK. The formatted and field-level
' visible getters call that value getter on each read, so nothing is stored. Labels and formatted
' text first ask UserGetLabelDsc or UserGetFormattedValue and fall back to XperiosLanguage or a
' built-in format only on False. Visibility asks UserCodeCheckVisibility and, when no setting
' exists, combines ViewMode with whether the value is empty.
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Common
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "LKTuitionApplicant"

#Region "LeaveRequestInfo"
    ''' <summary>
    ''' Every field in this class follows one pattern: a read-only value, a _Label, a _Visible and,
    ''' for dates and codes, a _Formatted property. Within a field, all override calls use the same
    ''' key, "TuitionApplicant_" plus the column name, so keep those keys in step when adding or
    ''' copying a field.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo As String
        Get
            ' In the designer each field returns a fixed placeholder instead of reading the
            ' applicant record. Every property below follows the same check.
            If Bootstrapper.IsDesignMode = True Then
                ' This placeholder is not "", so the View-mode empty test in
                ' TuitionApplicant_LeaveRequestInfo_Visible treats the field as filled. In the
                ' designer the field therefore stays visible unless a user setting hides it.
                Return "(LeaveRequestInfo Value)"
            End If

            ' The null-conditional access returns Nothing when TuitionApplicant_TuitionApplicantLK
            ' is Nothing. The visibility check then treats the field as empty.
            Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Neither design mode nor the applicant record is read here, so the label resolves the same
    ''' whether or not TuitionApplicant_TuitionApplicantLK is set.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Label As String
        Get
            ' The label starts as "" and is handed to UserGetLabelDsc. After a True result the
            ' getter returns whatever the variable then holds, without passing it through
            ' XperiosLanguage.
            Dim label As String = ""
            ' A user-defined label takes precedence. Only when UserGetLabelDsc returns False is
            ' the translated default used.
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestInfo", label) = False Then
                ' The language key is the bare column name, while the override key carries the
                ' TuitionApplicant_ prefix. The second argument is the English fallback text.
                label = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If

            ' Example: with no user label and no translation for "LeaveRequestInfo", this returns
            ' "Leave Request Info". With a user label set, that label is returned even when a
            ' translation exists.
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Nothing is cached. Each read calls UserCodeCheckVisibility again and, in View mode, the
    ''' value getter as well, so a changed setting, mode or record gives a new result on the next
    ''' read.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            ' The visibility rule has three parts. An explicit Hide or Show from the user setting
            ' wins in every view mode. With no setting, the field is hidden only in View mode and
            ' only when it has no value. Any other result hides the field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Only in this case do the value and ViewMode matter; the Hide and Show branches
                ' read neither.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked example with no user setting: ViewMode View and text "Sick leave"
                    ' gives True, and ViewMode View with Nothing gives False. Any other ViewMode
                    ' gives True for both.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, a String that is Nothing compares equal to "". So a
                        ' null column, or no applicant record at all, hides the field in View mode
                        ' just as an empty value does.
                        If Me.TuitionApplicant_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside View mode an empty field stays visible, even when its value is
                        ' missing.
                        Return True
                    End If

                ' Any result beyond Hide, Show and Notspecified hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LeaveReasonInfo"
    ''' <summary>
    ''' This region repeats the LeaveRequestInfo pattern with the override key
    ''' "TuitionApplicant_LeaveReasonInfo" and the language key "LeaveReasonInfo". A copied getter
    ''' that kept the old key would read the other field's user settings.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo As String
        Get
            ' Design mode is checked before the record is touched, so in the designer neither
            ' TuitionApplicant_TuitionApplicantLK nor the null-conditional path is reached.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonInfo Value)"
            End If

            ' With no record linked this gives Nothing rather than an exception, and the label and
            ' visibility getters keep working in that state.
            Return TuitionApplicant_TuitionApplicantLK?.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveReasonInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            ' The key here is the same text as in the label getter above, so one key name carries
            ' both the label override and the visibility override for this field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A value made only of spaces is not equal to "", so such text keeps the
                        ' field visible in View mode.
                        If Me.TuitionApplicant_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' The value getter is not called on this path, so outside View mode the
                        ' applicant record is not read to decide visibility.
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LeaveReason"
    ''' <summary>
    ''' Unlike the date and code fields, this Guid? field gets no formatted text in this file, so
    ''' its value reaches the view as the identifier itself.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TuitionApplicant_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' This design-time placeholder has a value, so the View-mode rule keeps the field
                ' visible in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when no record is linked; the HasValue test in the visible getter then
            ' treats the field as empty.
            Return TuitionApplicant_TuitionApplicantLK?.LeaveReason
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Label As String
        Get
            Dim label As String = ""
            ' The label does not depend on LeaveReason's value, so a field with no identifier set
            ' still gets its normal label.
            If UserGetLabelDsc("TuitionApplicant_LeaveReason", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For Guid and Date fields, empty means HasValue is False; there is no
                        ' empty-string test.
                        If Me.TuitionApplicant_LeaveReason.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any mode other than View the result is True even when no identifier
                        ' is set.
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Tags"
    ''' <summary>
    ''' MaxLength:=4000 is the widest limit among the text fields here. The getter neither enforces
    ''' it nor trims the stored value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TuitionApplicant_Tags As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Tags Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.Tags
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_Tags", label) = False Then
                ' The language key and the fallback are both "Tags", so an untranslated label
                ' reads exactly as the column name.
                label = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example in View mode with no user setting: "math, evening" gives True,
                        ' while Nothing, or a record whose tags are "", gives False.
                        If Me.TuitionApplicant_Tags = "" Then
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

#Region "OfferDate"
    ''' <summary>
    ''' Typed Date?, so an unset date is Nothing rather than a default date. The HasValue checks in
    ''' the formatted and visible getters depend on that.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TuitionApplicant_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time placeholder date gives the _Formatted and _Visible properties a
                ' value to work with in the designer.
                Return CDate("01-Jan-2000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.OfferDate
        End Get
    End Property

    ''' <summary>
    ''' The view gets this text, but the visibility rule tests the Date? itself. So with no
    ''' visibility setting, a hook that returns True with "" while a date is set leaves a visible
    ''' blank field in View mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_OfferDate_Formatted As String
        Get
            Dim value As String = ""
            ' A user-supplied formatted value replaces the built-in format entirely, even when it
            ' is empty. The built-in format runs only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("TuitionApplicant_OfferDate", value) = False Then

                ' With no date the result stays "", and the field shows blank rather than a
                ' default date.
                If Me.TuitionApplicant_OfferDate.HasValue = True Then
                ' The pattern gives a two-digit day, the month abbreviation and a two-digit year,
                ' so day 5 prints as "05". The year loses its century. The month name comes from
                ' CurrentUICulture, not CurrentCulture, so it follows the display language rather
                ' than the regional format settings.
                value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_OfferDate)
                 End If
            End If

            ' Example: a date on day 7 of July under an English UI culture returns "07-Jul-"
            ' followed by the last two digits of its year.
            Return value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_OfferDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_OfferDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This check ignores _Formatted and any hook text; only whether the Date?
                        ' has a value decides.
                        If Me.TuitionApplicant_OfferDate.HasValue = False Then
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

#Region "ActivityPlanType"
    ''' <summary>
    ''' MaxLength:=1 matches the one-letter codes the formatter maps. The value getter passes the
    ''' stored text through without checking it against those codes.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time placeholder is a mapped code, so the formatted text shows
                ' "Classroom Lesson" rather than a blank.
                Return "C"
            End If

            ' Returns the raw code, so text for display comes from
            ' TuitionApplicant_ActivityPlanType_Formatted, not from this property.
            Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanType
        End Get
    End Property

    ''' <summary>
    ''' Worked examples with no user hook: code "S" gives "Shared Lesson" and code "X" gives "". No
    ''' linked record gives "" from the Else branch below.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Formatted As String
        Get
            Dim value As String = ""
            ' If the hook returns True, its text is used even for codes the Select Case would not
            ' map.
            If UserGetFormattedValue("TuitionApplicant_ActivityPlanType", value) = False Then

                ' A missing code yields "" without reaching the Select Case.
                If Not Me.TuitionApplicant_ActivityPlanType Is Nothing Then
					' Only the five codes below map to text, and any other code gives "". The
					' field stays visible in that case, because visibility tests the raw code, not
					' this text.
					Select Case Me.TuitionApplicant_ActivityPlanType
						Case "C"
							' These display texts are fixed English strings. Unlike the labels,
							' they do not pass through XperiosLanguage.
							value = "Classroom Lesson"
						Case "G"
							value = "Group Lesson"
						Case "I"
							value = "Individual Lesson"
						Case "S"
							value = "Shared Lesson"
						' Code "U" maps to the non-empty text "Undefined", so this formatter
						' handles it like any other mapped code.
						Case "U"
							value = "Undefined"
						Case Else
							' The explicit "" here and in the outer Else makes an unmapped or
							' missing code end as "", whatever value held after the hook returned
							' False.
							value = ""
					End Select
                Else
                    value = ""
                End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityPlanType", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Visible As Boolean
        Get
            ' This field-level rule is separate from the five per-option flags below. Hiding the
            ' field does not change their results, and hiding every option does not hide the
            ' field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This tests the raw one-letter code, not the formatted text. So an
                        ' unmapped code keeps the field visible with a blank value.
                        If Me.TuitionApplicant_ActivityPlanType = "" Then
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
    ''' The per-option flags ignore ViewMode and the current value. With no user setting, every
    ''' lesson option is shown.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            ' The option key is the field key plus the option name, so each lesson choice can be
            ' hidden or shown on its own.
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_ClassroomLesson")
                ' Hide here affects only the ClassroomLesson choice.
                ' TuitionApplicant_ActivityPlanType_Visible and the stored code are computed
                ' without reference to this flag.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level rule, Notspecified here always shows, even in View
                    ' mode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix GroupLesson is the text the formatter gives for code "G" with its space
    ''' removed, and the other option keys follow the same rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pairs with code "I" in the formatter. Like every option flag, it reads only the user
    ''' setting, never the record or ViewMode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' With no user settings all five option flags return True. An option is hidden only by an
    ''' explicit Hide or by a result outside the three named ones.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ChangeRequestDate"
    ''' <summary>
    ''' Same shape as OfferDate: a Date? value, formatted text, a label and View-mode visibility,
    ''' each keyed by "TuitionApplicant_ChangeRequestDate".
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            ' A missing record gives Nothing here. The formatted getter turns that into "", and
            ' the visible getter treats it as empty in View mode.
            Return TuitionApplicant_TuitionApplicantLK?.ChangeRequestDate
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim value As String = ""
            ' The HasValue check below keeps String.Format from receiving a missing date; the
            ' result then stays "".
            If UserGetFormattedValue("TuitionApplicant_ChangeRequestDate", value) = False Then

                If Me.TuitionApplicant_ChangeRequestDate.HasValue = True Then
                ' This uses the same dd-MMM-yy pattern and culture as the other date fields on
                ' this screen, so all dates read alike.
                value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_ChangeRequestDate)
                 End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ChangeRequestDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The empty test reads the Date? directly, so the formatted text is not
                        ' built when visibility is checked.
                        If Me.TuitionApplicant_ChangeRequestDate.HasValue = False Then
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

#Region "ChangeRequestInfo"
    ''' <summary>
    ''' Declared with MaxLength:=1000 like the two leave info fields. An empty or missing value
    ''' hides it only in View mode and only with no user setting.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ChangeRequestInfo Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.ChangeRequestInfo
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ChangeRequestInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.TuitionApplicant_ChangeRequestInfo = "" Then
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

#Region "TransferedTo"
    ''' <summary>
    ''' The spelling "Transfered" is shared by the property name, both override keys and the
    ''' language key. If it is changed, change all of them together so the label and visibility
    ''' settings still match.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TuitionApplicant_TransferedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.TransferedTo
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedTo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_TransferedTo", label) = False Then
                label = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.TuitionApplicant_TransferedTo.HasValue = False Then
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

#Region "TransferedFrom"
    ''' <summary>
    ''' Mirrors the TransferedTo field getter for getter, reading TransferedFrom from the same
    ''' linked record under its own keys.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TuitionApplicant_TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.TransferedFrom
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedFrom_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_TransferedFrom", label) = False Then
                label = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.TuitionApplicant_TransferedFrom.HasValue = False Then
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

#Region "AcademicYear"
    ''' <summary>
    ''' Another Guid? column. Its View-mode visibility depends only on whether an identifier is
    ''' present, not on which one it is.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TuitionApplicant_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AcademicYear_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_AcademicYear", label) = False Then
                label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.TuitionApplicant_AcademicYear.HasValue = False Then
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

#Region "AcceptedDate"
    ''' <summary>
    ''' Follows the OfferDate pattern under its own keys, so a user format or label set for
    ''' OfferDate does not apply here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TuitionApplicant_AcceptedDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.AcceptedDate
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AcceptedDate_Formatted As String
        Get
            Dim value As String = ""
            ' A user-formatted value returned here is used as is, with no date check and no
            ' fallback to the built-in pattern.
            If UserGetFormattedValue("TuitionApplicant_AcceptedDate", value) = False Then

                If Me.TuitionApplicant_AcceptedDate.HasValue = True Then
                value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_AcceptedDate)
                 End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AcceptedDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_AcceptedDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.TuitionApplicant_AcceptedDate.HasValue = False Then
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

#Region "ProgressedTo"
    ''' <summary>
    ''' Like TransferedTo, a Guid? shown without formatted text; only its presence matters for
    ''' View-mode visibility.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TuitionApplicant_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.ProgressedTo
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedTo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedTo", label) = False Then
                label = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.TuitionApplicant_ProgressedTo.HasValue = False Then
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

#Region "ProgressedFrom"
    ''' <summary>
    ''' Mirrors ProgressedTo, reading ProgressedFrom from the same record under its own override
    ''' key.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.ProgressedFrom
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedFrom", label) = False Then
                label = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.TuitionApplicant_ProgressedFrom.HasValue = False Then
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

#Region "ProgressedNotification"
    ''' <summary>
    ''' A Date? column read from the same record. In the designer it gets the same placeholder date
    ''' as the other date fields, so its formatted text is not blank there.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            Return TuitionApplicant_TuitionApplicantLK?.ProgressedNotification
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Formatted As String
        Get
            Dim value As String = ""
            ' The hook is keyed "TuitionApplicant_ProgressedNotification", the same key the label
            ' getter below passes to UserGetLabelDsc.
            If UserGetFormattedValue("TuitionApplicant_ProgressedNotification", value) = False Then

                If Me.TuitionApplicant_ProgressedNotification.HasValue = True Then
                ' Without a date, this field's formatted text stays "". That blank is what the
                ' view shows.
                value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_ProgressedNotification)
                 End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedNotification", label) = False Then
                ' The language key is the bare column name, and the English text is the fallback
                ' when no translation exists.
                label = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If

            Return label
        End Get
    End Property
#End Region

#End Region

End Class
