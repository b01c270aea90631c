' Exposes read-only display members of the applicant view model for fields of another applicant
' record, reached through TransferedFrom_TuitionApplicantLK. Each field has a value getter that
' reads the linked record, returns fixed sample values in design mode and returns Nothing when
' there is no link. Its _Label, _Visible and, for dates and the plan type, _Formatted companions
' first call a user hook keyed by the companion's field-name string. Built-in behaviour runs only
' when the hook does not decide. Nothing is cached, so every read, including the value reads made
' inside the companions, goes back through the linked record.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports System.Threading

Partial Public Class TuitionApplicantViewModel

#Region "Public Properties - Database Fields - TransferedFrom_TuitionApplicantLK "

    ''' <summary>
    ''' Turns the single-letter plan type code of the linked record into display text. A user hook
    ''' can override the text, and unknown codes come out empty.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Formatted As String
        Get
            ' Starts empty so that every path that does not assign a text returns "" rather than
            ' Nothing.
            Dim value_result As String = ""
            ' The hook gets first say. If it returns True, whatever value_result holds after the
            ' call is returned unchanged and the code mapping below is skipped.
            If Not UserGetFormattedValue("TransferedFrom_ActivityPlanType", value_result) Then
                ' A missing linked record or a missing code both arrive here as Nothing, and both
                ' give "".
                If TransferedFrom_ActivityPlanType IsNot Nothing Then
                    ' The five texts are fixed English strings and are not passed through
                    ' XperiosLanguage, unlike the labels. For example, a stored code of "G" yields
                    ' "Group Lesson".
                    Select Case TransferedFrom_ActivityPlanType
                        Case "C"
                            value_result = "Classroom Lesson"
                        Case "G"
                            value_result = "Group Lesson"
                        Case "I"
                            value_result = "Individual Lesson"
                        Case "S"
                            value_result = "Shared Lesson"
                        Case "U"
                            value_result = "Undefined"
                        ' Any code outside C, G, I, S and U gives an empty string rather than the
                        ' raw code. Adding a new plan type code means adding a Case here too.
                        Case Else
                            value_result = ""
                    End Select
                Else
                    value_result = ""
                End If
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the plan type field. The hook's text wins, and otherwise the caption is looked
    ''' up by the language key that has no TransferedFrom_ prefix.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Label As String
        Get
            Dim value_result As String = ""
            ' value_result is returned only when the hook returns True. Otherwise the language
            ' lookup below is used, so an empty hook result counts only if the hook also reports
            ' True.
            If Not UserGetLabelDsc("TransferedFrom_ActivityPlanType", value_result) Then
                ' The key "ActivityPlanType" is shared with labels for the same column elsewhere.
                ' The English text is passed alongside it as the second argument.
                Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the plan type field is shown. An explicit Hide or Show from the hook is
    ''' final, and only Notspecified falls through to the built-in rule.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Visible As Boolean
        Get
            ' The string passed here must match the property's field name for per-field hook rules
            ' to apply to it.
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the Table view hides empty values. In any other view mode a
                    ' Notspecified field is always shown, even when empty.
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        ' With VB string comparison, Nothing = "" is True, so a missing link or a
                        ' missing code both hide the field in Table view.
                        If TransferedFrom_ActivityPlanType = "" Then Return False
                    End If

                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field, so new enum members default to hidden here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Classroom Lesson choice. Unlike the field itself, it does not check the
    ''' current value or the view mode, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The choice stays visible even when the plan type is empty or a different
                    ' code, because only the hook can hide it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Group Lesson choice. It follows the same rule as the Classroom Lesson
    ''' choice: Hide and unknown enum values hide it, while Show and Notspecified show it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_GroupLesson")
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
    ''' Visibility of the Individual Lesson choice, keyed by its own field-name string so the hook
    ''' can hide this option separately from the others.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_IndividualLesson")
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
    ''' Visibility of the Shared Lesson choice. Its value does not change with the view mode, unlike
    ''' the data-field visibility properties.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_SharedLesson")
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
    ''' Visibility of the Undefined choice. The code "U" maps to this option in the formatted
    ''' property above, so the hook can hide the choice while stored "U" values still format as
    ''' text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_Undefined")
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
    ''' The attribute tags the property with table tblTuitionApplicant and column ChangeRequestDate.
    ''' The getter reads that column from the linked record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate As Date?
        Get
            ' In design mode the getter returns a fixed date before touching the linked record.
            ' CDate parses the literal using the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' With no linked record the result is an empty Date?, and every companion treats that
            ' as a missing value.
            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.ChangeRequestDate
        End Get
    End Property

    ''' <summary>
    ''' Shows the change request date as a two-digit day, an abbreviated month name and a two-digit
    ''' year, separated by hyphens. The month name comes from the current UI culture, not the
    ''' current culture.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Formatted As String
        Get
            Dim value_result As String = ""
            If Not UserGetFormattedValue("TransferedFrom_ChangeRequestDate", value_result) Then
                ' The value property is read twice, once here and once in the format call, and
                ' each read goes through the design-mode check and the link again.
                If TransferedFrom_ChangeRequestDate IsNot Nothing Then
                    ' The boxed Date? carries its underlying Date, so the dd-MMM-yy pattern
                    ' applies. Day 7 prints as "07" and the year keeps only its last two digits.
                    value_result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ChangeRequestDate)
                End If
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the change request date, looked up under the shared key "ChangeRequestDate"
    ''' unless the hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ChangeRequestDate", value_result) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' In Table view an unset change request date hides the field when the hook does not decide. In
    ''' other views the field is shown either way.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nullable dates are tested with Is Nothing, whereas string fields compare
                    ' against "".
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_ChangeRequestDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 1000 is carried only as attribute data here, because the property has no
    ''' setter that could enforce it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo As String
        Get
            ' In design mode the getter returns a fixed literal text so the field has something to
            ' show. No linked record is needed for this.
            If Bootstrapper.IsDesignMode Then

                Return "(ChangeRequestInfo Value)"
            End If

            ' Returns Nothing, not "", when there is no link. Callers that concatenate or measure
            ' the text must handle Nothing.
            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.ChangeRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Caption for the change request info, looked up under the key "ChangeRequestInfo" unless the
    ''' hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ChangeRequestInfo", value_result) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' There is no _Formatted companion for this text field, so display uses the raw value and only
    ''' its visibility and caption are adjustable.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        ' Both Nothing and an empty string satisfy this comparison in VB, so
                        ' either one hides the field in Table view.
                        If TransferedFrom_ChangeRequestInfo = "" Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Guid? reference to another record, read straight from the linked applicant. No formatted
    ''' companion exists, so it is displayed as the raw GUID.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TransferedFrom_TransferedTo As Guid?
        Get
            ' In design mode the getter returns a fixed GUID parsed from a literal instead of
            ' reading the link.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' An absent link gives an empty Guid?, which the visibility rule treats as missing.
            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.TransferedTo
        End Get
    End Property

    ''' <summary>
    ''' Caption for the TransferedTo value. The lookup key drops the TransferedFrom_ prefix.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TransferedTo_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_TransferedTo", value_result) Then
                Return XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' In Table view an empty GUID hides the field unless the hook says Show. Any other enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TransferedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_TransferedTo Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The TransferedFrom column of the linked record, not this record's own link. The property
    ''' name carries the prefix twice because the prefix names the route through the link.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TransferedFrom_TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.TransferedFrom
        End Get
    End Property

    ''' <summary>
    ''' Caption for the linked record's TransferedFrom column, looked up under the key
    ''' "TransferedFrom".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TransferedFrom_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_TransferedFrom", value_result) Then
                Return XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Table view when the linked record has no TransferedFrom value, unless the hook
    ''' decides otherwise.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_TransferedFrom Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The academic year reference of the linked record. It follows the same GUID pattern as the
    ''' other reference columns.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TransferedFrom_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' Caption for the academic year, looked up under the key "AcademicYear" unless the hook
    ''' supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcademicYear_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_AcademicYear", value_result) Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' In Table view the academic year is hidden when the linked record lacks one. Otherwise the
    ''' field is visible when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_AcademicYear Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The accepted date of the linked record. In design mode it returns the same fixed date as the
    ''' other date getters.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TransferedFrom_AcceptedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.AcceptedDate
        End Get
    End Property

    ''' <summary>
    ''' Formats the accepted date with the dd-MMM-yy pattern under the UI culture. It stays "" when
    ''' the hook declines and the date is unset.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcceptedDate_Formatted As String
        Get
            Dim value_result As String = ""
            If Not UserGetFormattedValue("TransferedFrom_AcceptedDate", value_result) Then
                If TransferedFrom_AcceptedDate IsNot Nothing Then
                    ' The format provider is CurrentUICulture, so the month abbreviation follows
                    ' the user's interface language rather than the regional settings.
                    value_result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_AcceptedDate)
                End If
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the accepted date, looked up under the shared key "AcceptedDate" unless the hook
    ''' supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcceptedDate_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_AcceptedDate", value_result) Then
                Return XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the accepted date. Explicit hook answers win, and the empty-value check
    ''' applies only in Table view.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_AcceptedDate Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The ProgressedTo reference of the linked record. It is returned as read, without formatting.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TransferedFrom_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.ProgressedTo
        End Get
    End Property

    ''' <summary>
    ''' Caption for ProgressedTo, looked up under the key "ProgressedTo" unless the hook supplies
    ''' one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedTo_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ProgressedTo", value_result) Then
                Return XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Table view when ProgressedTo is unset, unless the hook decides.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_ProgressedTo Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The ProgressedFrom reference of the linked record. With no link it is Nothing, which makes
    ''' it hidden in Table view.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TransferedFrom_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.ProgressedFrom
        End Get
    End Property

    ''' <summary>
    ''' Caption for ProgressedFrom, looked up under the key "ProgressedFrom" unless the hook
    ''' supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedFrom_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ProgressedFrom", value_result) Then
                Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other GUID fields: Hide or an unknown enum value gives False,
    ''' and Notspecified checks for a value only in Table view.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_ProgressedFrom Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The progressed notification date of the linked record. Like the other dates, it is a
    ''' nullable Date.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TransferedFrom_ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.ProgressedNotification
        End Get
    End Property

    ''' <summary>
    ''' Formatted progressed notification date. The hook override runs first, and otherwise the same
    ''' dd-MMM-yy pattern is used as for the other dates.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Formatted As String
        Get
            Dim value_result As String = ""
            If Not UserGetFormattedValue("TransferedFrom_ProgressedNotification", value_result) Then
                If TransferedFrom_ProgressedNotification IsNot Nothing Then
                    ' The date is re-read inside the format call, so a link change between the two
                    ' reads could make the check and the formatted value disagree.
                    value_result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ProgressedNotification)
                End If
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the notification date, looked up under the key "ProgressedNotification" unless
    ''' the hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ProgressedNotification", value_result) Then
                Return XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' In Table view an unset notification date hides the field when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_ProgressedNotification Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The term 1 invoice line reference of the linked record. Terms 1 to 5 repeat this getter,
    ''' changing only the column read.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.Term1InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 1 invoice line, looked up under the key "Term1InvoiceLineID" unless the
    ''' hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term1InvoiceLineID", value_result) Then
                Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for term 1 uses its own hook key, so each term's field can be hidden
    ''' independently.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_Term1InvoiceLineID Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The term 2 invoice line reference. It returns Nothing when the linked record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.Term2InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 2 invoice line, looked up under the key "Term2InvoiceLineID" unless the
    ''' hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term2InvoiceLineID", value_result) Then
                Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Table view when the term 2 invoice line is unset, unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_Term2InvoiceLineID Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The term 3 invoice line reference of the linked record, returned as a nullable GUID.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.Term3InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 3 invoice line, looked up under the key "Term3InvoiceLineID" unless the
    ''' hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term3InvoiceLineID", value_result) Then
                Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other term fields: in Table view an empty term 3 invoice line hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_Term3InvoiceLineID Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The term 4 invoice line reference. It returns the fixed GUID in design mode.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.Term4InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 4 invoice line, looked up under the key "Term4InvoiceLineID" unless the
    ''' hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term4InvoiceLineID", value_result) Then
                Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for term 4. An unknown enum value falls to Case Else and hides the field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        If TransferedFrom_Term4InvoiceLineID Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The term 5 invoice line reference, the last of the per-term columns read from the linked
    ''' record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If TransferedFrom_TuitionApplicantLK Is Nothing Then Return Nothing

            Return TransferedFrom_TuitionApplicantLK.Term5InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 5 invoice line, looked up under the key "Term5InvoiceLineID" unless the
    ''' hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim value_result As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term5InvoiceLineID", value_result) Then
                Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If

            Return value_result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for term 5 follows the common rule: the hook decides first, then Table view hides
    ''' an empty value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VSEditorViewModeEnum.Table Then
                        ' Reads the value property again, so in design mode the fixed GUID is
                        ' never Nothing and the field stays visible.
                        If TransferedFrom_Term5InvoiceLineID Is Nothing Then Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
