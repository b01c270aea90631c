' Exposes fields of the record returned by LineManager_TeacherLK as read-only properties: dates, a
' flag integer, text and a Guid. Most fields also get companion properties for formatted text, a
' label and visibility. Each raw getter returns a fixed sample value in design mode and otherwise
' reads LineManager_TeacherLK through a null-conditional access. The companions call that raw
' property again, then give the hooks UserGetFormattedValue, UserGetLabelDsc and
' UserCodeCheckVisibility the first say before falling back to built-in rules. Nothing is cached
' here, so every getter reflects whatever LineManager_TeacherLK and ViewMode return at the moment
' it is read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Tables
Imports System.Threading

Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel
#Region "Class Methods"
#End Region
#Region "TabContainer + FieldGroups"
#Region "Fields"
    ''' <summary>
    ''' Raw date for this field. It is Nothing whenever LineManager_TeacherLK is Nothing, because
    ''' the ?. access stops there. The _Formatted and _Visible properties below both read this
    ''' getter, so they follow the same null rule.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")> _
    Public ReadOnly Property LineManager_EWCRegistrationExpires As Date?
        Get
            ' In design mode the getter returns before LineManager_TeacherLK is touched, so a
            ' value is produced even with no record loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return LineManager_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date. A user hook may supply it, otherwise the built-in date pattern is
    ''' used, and an empty string means there is nothing to show.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationExpires_Formatted As String
        Get

            Dim value As String = ""
            ' If UserGetFormattedValue returns True, the built-in formatting is skipped and
            ' whatever value holds after the call is returned. AndAlso keeps the date from being
            ' formatted when it is Nothing, so a missing date gives "".
            If UserGetFormattedValue( _
                 NameOf(LineManager_EWCRegistrationExpires), value) = False AndAlso _
                 LineManager_EWCRegistrationExpires.HasValue = True Then
                ' Gives a two-digit day, the month's abbreviated name in the current UI culture,
                ' and a two-digit year joined by hyphens. The culture decides the month text, so
                ' the same date can render differently per user.
                value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_EWCRegistrationExpires)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that hook returns True. Otherwise XperiosLanguage
    ''' is asked for the "EWCRegistrationExpires" key together with a default text.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationExpires_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_EWCRegistrationExpires), value) = False Then
                value = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows a fixed order. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins. With Notspecified, View mode shows the field only when the date has a value. Every
    ''' other mode shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_EWCRegistrationExpires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewModeEnum.View depends on data. Any other ViewMode value falls
                    ' through to the True below, not just edit.
                    If ViewMode = ViewModeEnum.View Then
                        Return LineManager_EWCRegistrationExpires.HasValue = True
                    End If
                    Return True ' In Edit, always Show
                ' Any CheckVisibilityEnum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag integer for the registration category. If folds a missing LineManager_TeacherLK into 0,
    ''' so callers never see Nothing and 0 means no flags set.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")> _
    Public ReadOnly Property LineManager_EWCRegistrationCategory As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            End If
            Return If(LineManager_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property
    ''' <summary>
    ''' Turns the set bits of the category into names joined by " And ". A user hook can replace the
    ''' whole result.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_Formatted As String
        Get
            Dim values As String = ""
            ' When the hook returns True, none of the bit tests run and the hook's result is
            ' returned as it stands.
            If UserGetFormattedValue(NameOf(LineManager_EWCRegistrationCategory), values) = False Then
                If (LineManager_EWCRegistrationCategory And 0) <> 0 Then
                    ' The separator is added only once values already holds a name, so a single
                    ' set bit yields just that name with no leading " And ".
                    If values <> "" Then values = values & " And "
                    values = values & "None"
                End If
                ' Names are appended in the order these tests appear, not in ascending bit order.
                ' For example, 9 (1+8) gives "SchoolTeacher And FE Teacher", and 130 (2+128) gives
                ' "Youth Worker And IndependantSchoolTeacher" because 128 is tested before 2. A
                ' value of 0, or a bit outside the tested set, adds nothing.
                If (LineManager_EWCRegistrationCategory And 1) = 1 Then
                    If values <> "" Then values = values & " And "
                    values = values & "SchoolTeacher"
                End If
                ' Each test masks a single bit and compares against the same bit, so bits are
                ' independent and any combination can appear together.
                If (LineManager_EWCRegistrationCategory And 1024) = 1024 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (LineManager_EWCRegistrationCategory And 128) = 128 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Youth Worker"
                End If
                If (LineManager_EWCRegistrationCategory And 16) = 16 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Principals and senior leaders in further education"
                End If
                If (LineManager_EWCRegistrationCategory And 2) = 2 Then
                    If values <> "" Then values = values & " And "
                    values = values & "IndependantSchoolTeacher"
                End If
                If (LineManager_EWCRegistrationCategory And 2048) = 2048 Then
                    If values <> "" Then values = values & " And "
                    values = values & "FE Learning Support Worker"
                End If
                If (LineManager_EWCRegistrationCategory And 256) = 256 Then
                    If values <> "" Then values = values & " And "
                    values = values & "School Learning Support Worker"
                End If
                If (LineManager_EWCRegistrationCategory And 32) = 32 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Adult learning practitioners"
                End If
                If (LineManager_EWCRegistrationCategory And 4) = 4 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Independent Special Post-16 Institution Teacher"
                End If
                If (LineManager_EWCRegistrationCategory And 4096) = 4096 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Youth Support Worker"
                End If
                If (LineManager_EWCRegistrationCategory And 512) = 512 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Independent School Learning Support Worker"
                End If
                If (LineManager_EWCRegistrationCategory And 64) = 64 Then
                    If values <> "" Then values = values & " And "
                    values = values & "Work Based Learning Practitioner"
                End If
                If (LineManager_EWCRegistrationCategory And 8) = 8 Then
                    If values <> "" Then values = values & " And "
                    values = values & "FE Teacher"
                End If
            End If
            ' An empty string comes back when the hook declines and no tested bit is set, which
            ' includes a missing record, since that maps to 0.
            Return values
        End Get
    End Property
    ''' <summary>
    ''' Label lookup with the same hook-then-language fallback, keyed "EWCRegistrationCategory".
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                   NameOf(LineManager_EWCRegistrationCategory), value) = False Then
                value = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' In View mode with no explicit Hide or Show, a category of 0 hides the field. A missing
    ''' record is hidden too, because it reads as 0.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_EWCRegistrationCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return (LineManager_EWCRegistrationCategory <> 0)
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for one named option of the category. The key is a literal string rather than
    ''' NameOf, so renaming this property leaves the key passed to UserCodeCheckVisibility
    ''' unchanged. Neither the category value nor ViewMode is consulted, so Notspecified always
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_None")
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
    ''' Same hook-only rule as the other option properties, using its own literal key. It shows
    ''' whether or not bit 1 is set in the category value.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_SchoolTeacher")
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
    ''' Hook-only visibility for this option key. Notspecified shows it regardless of the category
    ''' bits or ViewMode.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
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
    ''' Hook-only visibility for this option key, with the same Hide, Show and Notspecified handling
    ''' as its siblings.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_YouthWorker")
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
    ''' The key here is a shorter spelling than the text used by the formatter, so it must match
    ''' whatever the hook keys on, not the displayed name.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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
    ''' Hook-only visibility. The literal key must match the hook's key exactly, including its
    ''' spelling.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_IndependantSchoolTeacher")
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
    ''' Hook-only visibility for this option. An unrecognised enum value from the hook hides it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_FELearningSupportWorker")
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
    ''' Hook-only visibility for this option key. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_SchoolLearningSupportWorker")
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
    ''' Hook-only visibility for this option key. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_AdultLearningPractitioners")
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
    ''' Hook-only visibility for this option key. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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
    ''' Hook-only visibility for this option key. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_YouthSupportWorker")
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
    ''' Hook-only visibility for this option key. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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
    ''' Hook-only visibility for this option key. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
    ''' Hook-only visibility for this option key. Notspecified shows it, matching every sibling
    ''' above.
    ''' </summary>
    Public ReadOnly Property LineManager_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_EWCRegistrationCategory_FETeacher")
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
    ''' Another nullable date with the same design-mode and null-conditional handling, so it is
    ''' Nothing whenever LineManager_TeacherLK is Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")> _
    Public ReadOnly Property LineManager_SafeguardingTraining As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return LineManager_TeacherLK?.SafeguardingTraining
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the training date. The hook goes first, then the culture-aware
    ''' day-month-year pattern, and a missing date gives "".
    ''' </summary>
    Public ReadOnly Property LineManager_SafeguardingTraining_Formatted As String
        Get

            Dim value As String = ""
            If UserGetFormattedValue( _
                 NameOf(LineManager_SafeguardingTraining), value) = False AndAlso _
                 LineManager_SafeguardingTraining.HasValue = True Then
                ' Same pattern and culture as the other dates in this file, so all date columns
                ' render alike for one user.
                value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_SafeguardingTraining)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Label from UserGetLabelDsc if it handles the key, otherwise the language lookup for
    ''' "SafeguardingTraining".
    ''' </summary>
    Public ReadOnly Property LineManager_SafeguardingTraining_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_SafeguardingTraining), value) = False Then
                value = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from the hook win. With Notspecified, View mode hides the field while the date
    ''' is Nothing, and any other mode shows it.
    ''' </summary>
    Public ReadOnly Property LineManager_SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_SafeguardingTraining))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return LineManager_SafeguardingTraining.HasValue = True
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date read from LineManager_TeacherLK, with the design-mode sample returned before
    ''' any record access.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")> _
    Public ReadOnly Property LineManager_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return LineManager_TeacherLK?.LastObservation
        End Get
    End Property
    ''' <summary>
    ''' Hook-first formatting. The date is formatted only when the hook declines and the value
    ''' exists.
    ''' </summary>
    Public ReadOnly Property LineManager_LastObservation_Formatted As String
        Get

            Dim value As String = ""
            If UserGetFormattedValue( _
                 NameOf(LineManager_LastObservation), value) = False AndAlso _
                 LineManager_LastObservation.HasValue = True Then
                value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_LastObservation)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Label resolved through the hook, then the language lookup keyed "LastObservation".
    ''' </summary>
    Public ReadOnly Property LineManager_LastObservation_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_LastObservation), value) = False Then
                value = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Visibility uses the same precedence as the other date fields: explicit hook result, then
    ''' data presence in View mode, then shown.
    ''' </summary>
    Public ReadOnly Property LineManager_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_LastObservation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return LineManager_LastObservation.HasValue = True
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text read from LineManager_TeacherLK. It is Nothing when no record is present. MaxLength in
    ''' the attribute is metadata only; this getter does not enforce it.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)> _
    Public ReadOnly Property LineManager_NINumber As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(NINumber Value)"
            End If
            Return LineManager_TeacherLK?.NINumber
        End Get
    End Property
    ''' <summary>
    ''' Label from the hook, else the language lookup, whose key and default text are the same
    ''' string here.
    ''' </summary>
    Public ReadOnly Property LineManager_NINumber_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_NINumber), value) = False Then
                value = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Hook Hide or Show decides first. Otherwise View mode shows the field only for non-empty
    ''' text, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property LineManager_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_NINumber))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic a string compared with "" treats Nothing as empty, so
                        ' both a missing record and an empty value hide the field here.
                        Return LineManager_NINumber <> ""
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read from LineManager_TeacherLK. It is Nothing when there is no record. The
    ''' design-mode value has HasValue True, so the field counts as present in View mode at design
    ''' time.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")> _
    Public ReadOnly Property LineManager_JobRole As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LineManager_TeacherLK?.JobRole
        End Get
    End Property
    ''' <summary>
    ''' Label via the hook, else the language lookup for "JobRole".
    ''' </summary>
    Public ReadOnly Property LineManager_JobRole_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_JobRole), value) = False Then
                value = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' In View mode with Notspecified, presence is judged by HasValue alone, so any Guid value,
    ''' whatever it is, keeps the field visible.
    ''' </summary>
    Public ReadOnly Property LineManager_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_JobRole))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return LineManager_JobRole.HasValue = True
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second nullable observation date, read and defaulted exactly like
    ''' LineManager_LastObservation but from its own member.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")> _
    Public ReadOnly Property LineManager_LastObservation1 As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return LineManager_TeacherLK?.LastObservation1
        End Get
    End Property
    ''' <summary>
    ''' Hook-first formatting with the shared date pattern. It is empty when the hook declines and
    ''' the date is Nothing.
    ''' </summary>
    Public ReadOnly Property LineManager_LastObservation1_Formatted As String
        Get

            Dim value As String = ""
            If UserGetFormattedValue( _
                 NameOf(LineManager_LastObservation1), value) = False AndAlso _
                 LineManager_LastObservation1.HasValue = True Then
                value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_LastObservation1)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Label resolved through the hook, then the language lookup keyed "LastObservation1".
    ''' </summary>
    Public ReadOnly Property LineManager_LastObservation1_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_LastObservation1), value) = False Then
                value = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Visible when the hook says Show. With Notspecified, View mode needs a date and other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property LineManager_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_LastObservation1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return LineManager_LastObservation1.HasValue = True
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text read from LineManager_TeacherLK. MaxLength in the attribute describes the column and is
    ''' not applied by this getter.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)> _
    Public ReadOnly Property LineManager_SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SafeguardingNotes Value)"
            End If
            Return LineManager_TeacherLK?.SafeguardingNotes
        End Get
    End Property
    ''' <summary>
    ''' Label via the hook, else the language lookup for "SafeguardingNotes".
    ''' </summary>
    Public ReadOnly Property LineManager_SafeguardingNotes_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_SafeguardingNotes), value) = False Then
                value = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same text-field rule as LineManager_NINumber: in View mode, empty or Nothing text hides the
    ''' field unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property LineManager_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_SafeguardingNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' The comparison with "" also covers Nothing, so the field is hidden in
                        ' View mode when no record is loaded.
                        Return LineManager_SafeguardingNotes <> ""
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Longer free text from LineManager_TeacherLK. It is Nothing without a record, and the
    ''' design-mode sample is returned before any record access.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)> _
    Public ReadOnly Property LineManager_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ObservationNotes Value)"
            End If
            Return LineManager_TeacherLK?.ObservationNotes
        End Get
    End Property
    ''' <summary>
    ''' Label via the hook, else the language lookup keyed "ObservationNotes".
    ''' </summary>
    Public ReadOnly Property LineManager_ObservationNotes_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_ObservationNotes), value) = False Then
                value = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Explicit hook result first. Otherwise View mode requires non-empty notes, and other modes
    ''' show the field.
    ''' </summary>
    Public ReadOnly Property LineManager_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_ObservationNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return LineManager_ObservationNotes <> ""
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date from LineManager_TeacherLK, handled like the other dates in this file.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")> _
    Public ReadOnly Property LineManager_PLIExpires As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return LineManager_TeacherLK?.PLIExpires
        End Get
    End Property
    ''' <summary>
    ''' Hook-first formatting with the shared culture-aware date pattern. A missing date yields "".
    ''' </summary>
    Public ReadOnly Property LineManager_PLIExpires_Formatted As String
        Get

            Dim value As String = ""
            If UserGetFormattedValue( _
                 NameOf(LineManager_PLIExpires), value) = False AndAlso _
                 LineManager_PLIExpires.HasValue = True Then
                value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LineManager_PLIExpires)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Label via the hook, else the language lookup, whose key and default text are identical.
    ''' </summary>
    Public ReadOnly Property LineManager_PLIExpires_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc( _
                NameOf(LineManager_PLIExpires), value) = False Then
                value = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Hook Hide or Show first. With Notspecified, View mode hides the field until the date has a
    ''' value.
    ''' </summary>
    Public ReadOnly Property LineManager_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LineManager_PLIExpires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        Return LineManager_PLIExpires.HasValue = True
                    End If
                    Return True ' In Edit, always Show
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text read from LineManager_TeacherLK. It is Nothing when no record is present, and the
    ''' design-mode sample is returned before any record access.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)> _
    Public ReadOnly Property LineManager_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PLINotes Value)"
            End If
            Return LineManager_TeacherLK?.PLINotes
        End Get
    End Property
#End Region
#End Region
End Class
