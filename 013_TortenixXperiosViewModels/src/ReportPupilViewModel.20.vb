' Exposes the fields of a tuition applicant record to the view as read-only properties, each with
' companion label, visibility and sometimes formatted-value properties. Every value getter reads
' through TuitionApplicant_TuitionApplicantLK with the null-conditional operator, so a missing
' record yields Nothing or a type default instead of an exception. While Bootstrapper.IsDesignMode
' is True, each value getter returns a fixed placeholder instead. Label and formatted getters
' first ask the UserGetLabelDsc and UserGetFormattedValue hooks and fall back to built-in text
' only when the hook returns False. Visibility getters ask UserCodeCheckVisibility first and, when
' it gives no answer, apply a per-field rule that can depend on ViewMode.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class ReportPupilViewModel

#Region "Item 0 - Computed Vars"


#End Region

#Region "Item 1 - TuitionApplicant Visibility Properties"
    ''' <summary>
    ''' Status visibility flags differ from the field flags further down: they never consult
    ''' ViewMode or any value, so the only inputs are the UserCodeCheckVisibility result and the
    ''' fixed mapping below.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferPlaced_Visible As Boolean
        Get
            ' The key passed here is the property name without its "_Visible" suffix, and every
            ' visibility property in this class follows that rule; renaming a property without
            ' changing its key string leaves the property reading the old key.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferPlaced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Notspecified means no rule answered for this key, and it is treated as visible,
                ' so a status stays shown by default until something returns Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                ' Any enum value other than the three named ones hides the status; a new
                ' CheckVisibilityEnum member therefore defaults to hidden here rather than shown.
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Hide/Show/Notspecified mapping as the OfferPlaced flag, for the QueuedToSchedule status
    ''' key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_QueuedToSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_QueuedToSchedule")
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
    ''' Same mapping again, for the RequestedCancellation key; a Notspecified answer leaves this
    ''' status visible.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_RequestedCancellation")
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
    ''' Same mapping, for the TeacherAccepted key; only an explicit Hide or an unknown enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_TeacherAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_TeacherAccepted")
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
    ''' Same mapping, for the ValidationRequired key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ValidationRequired")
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
    ''' Same mapping, for the Waiting key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Waiting")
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
    ''' Same mapping, for the Progressing key; this is the last of the status flags, and the field
    ''' properties follow.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Progressing")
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
    ''' Nullable Guid taken straight from the record's InterestSource; the result is Nothing both
    ''' when the record is absent and when the field itself is empty, and callers cannot tell these
    ''' apart.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TuitionApplicant_InterestSource As Guid?
        Get
            ' The design-mode check comes first so that no record access happens at all while
            ' IsDesignMode is True.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. operator short-circuits to Nothing when TuitionApplicant_TuitionApplicantLK
            ' is Nothing, which is why no separate null check is needed.
            Return TuitionApplicant_TuitionApplicantLK?.InterestSource
        End Get
    End Property
    ''' <summary>
    ''' Label getters return a text override only when UserGetLabelDsc returns True; in that case
    ''' whatever locString holds after the call is returned, even if it is empty.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_InterestSource", locString) = False Then
                ' Fallback lookup by key "InterestSource", with "Interest Source" as the text used
                ' when the language table has no entry for that key.
                Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Field visibility works in two stages: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the view-mode rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Grid mode an empty field is hidden so that empty cells are suppressed; in
                    ' any other view mode the field is always shown.
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            ' Reads the value property above, so in design mode the placeholder
                            ' Guid is non-Nothing and the field shows in Grid mode.
                            If Me.TuitionApplicant_InterestSource Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date from the record's StartDate, with Nothing when the record is absent or the
    ''' date is unset.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TuitionApplicant_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate converts the literal text using the current culture, so the placeholder
                ' date is produced by that conversion rather than by a fixed Date constructor.
                Return CDate("01-Jan-2000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.StartDate
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the start date: a UserGetFormattedValue override wins, otherwise the date
    ''' is rendered locally, and with no override and no date the result is an empty string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Formatted As String
        Get
            Dim locString = ""
            If Me.UserGetFormattedValue("TuitionApplicant_StartDate", locString) = False Then
                If Me.TuitionApplicant_StartDate IsNot Nothing Then
                    ' Formats with CurrentUICulture; for example 3 March 2021 under an English UI
                    ' culture becomes "03-Mar-21", with the month abbreviation taken from that
                    ' culture's names.
                    locString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_StartDate)
                End If
            End If
            ' locString starts as "", so a missing date with no override returns "" rather than
            ' Nothing, which callers can bind without a null check.
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, fallback key "StartDate" with default text "Start Date".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_StartDate", locString) = False Then
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule as InterestSource; in Grid mode a Nothing date hides the column cell.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_StartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' String taken from the record's Notes; the VSEditor attribute carries a MaxLength of 1000,
    ''' but this getter returns the stored text as it is without trimming or checking length.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_Notes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Notes Value)"
            End If
            ' Returns Nothing rather than "" when the record is absent, since ?. on a String
            ' member yields Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.Notes
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key and default text both "Notes".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Notes_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Notes", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule for the Notes field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            ' In Visual Basic, comparing a Nothing string with "" by = is True, so
                            ' both an absent record and empty notes hide the field in Grid mode.
                            If Me.TuitionApplicant_Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Boolean, so the record's value is coalesced to False; an absent record and an
    ''' explicit False both read as False.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TuitionApplicant_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode placeholder is False, the same as the missing-record default.
                Return False
            End If
            ' If(x, False) unwraps the nullable result of ?. and substitutes False only when it is
            ' Nothing.
            Return If(TuitionApplicant_TuitionApplicantLK?.HireRequired, False)
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "HireRequired" with default text "Hire Required".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_HireRequired", locString) = False Then
                Return XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so under Notspecified this field is visible in every
    ''' view mode, including Grid, whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's HireID, with Nothing when the record is absent or no hire is
    ''' linked.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TuitionApplicant_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.HireID
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "HireID" with default text "Hire ID".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireID_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_HireID", locString) = False Then
                Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; in Grid mode a Nothing HireID hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_HireID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' String from the record's CurrentLevel; the attribute's MaxLength is 500, and the getter
    ''' returns the stored text unchanged.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(CurrentLevel Value)"
            End If
            Return TuitionApplicant_TuitionApplicantLK?.CurrentLevel
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "CurrentLevel" with default text "Current Level".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_CurrentLevel", locString) = False Then
                Return XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule for CurrentLevel.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            ' As with Notes, Nothing and "" both compare equal to "" here, so
                            ' either hides the field in Grid mode.
                            If Me.TuitionApplicant_CurrentLevel = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike the other Guid fields this property is a non-nullable Guid, so callers always get a
    ''' value and never Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TuitionApplicant_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' When the record is absent the result is Guid.Empty, which callers cannot tell apart
            ' from a stored Guid.Empty.
            Return If(TuitionApplicant_TuitionApplicantLK?.Activity, Guid.Empty)
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key and default text both "Activity".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Activity_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Activity", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so under Notspecified Activity shows in Grid mode even
    ''' when it holds Guid.Empty from a missing record.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's TeacherID, with Nothing when the record is absent or no
    ''' teacher is set.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TuitionApplicant_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.TeacherID
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "TeacherID" with default text "Teacher ID".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherID_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_TeacherID", locString) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; in Grid mode a Nothing TeacherID hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_TeacherID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's Subject, with Nothing when the record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TuitionApplicant_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.Subject
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key and default text both "Subject".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subject_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Subject", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; in Grid mode a Nothing Subject hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_Subject Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's ActivityRate, with Nothing when the record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TuitionApplicant_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.ActivityRate
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "ActivityRate" with default text "Activity Rate".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityRate_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_ActivityRate", locString) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; in Grid mode a Nothing ActivityRate hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_ActivityRate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's Bursary1, paired with the Bursary1Amt amount below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TuitionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.Bursary1
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "Bursary1" with default text "Bursary 1".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Bursary1", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; the Bursary1 Guid and Bursary1Amt are tested independently, so in Grid
    ''' mode one can show while the other is hidden.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_Bursary1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Decimal; the design-mode placeholder is 1 rather than 0, so the Grid-mode rule
    ''' below shows it in design mode.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' Coalesces to 0D when the record is absent, so a missing record and a stored zero
            ' amount give the same result.
            Return If(TuitionApplicant_TuitionApplicantLK?.Bursary1Amt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Formatted amount: a UserGetFormattedValue override wins; otherwise the value is always
    ''' formatted, so a zero amount still yields currency text rather than "".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim locString = ""
            If Me.UserGetFormattedValue("TuitionApplicant_Bursary1Amt", locString) = False Then
                ' String.Format without a provider formats with the thread's current culture, not
                ' the UI culture used for StartDate; for example 12.5 under en-GB becomes
                ' "£12.50".
                locString = String.Format("{0:c}", Me.TuitionApplicant_Bursary1Amt)
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "Bursary1Amt" with default text "Bursary 1 Amt".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Bursary1Amt", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule, but for an amount the Grid-mode test is zero rather than Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            ' A zero amount hides the field in Grid mode, and since a missing
                            ' record also reads as 0 it is hidden then too; a negative amount is
                            ' non-zero and stays visible.
                            If Me.TuitionApplicant_Bursary1Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's Bursary2, the second bursary slot alongside Bursary2Amt.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TuitionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.Bursary2
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "Bursary2" with default text "Bursary 2".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Bursary2", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; in Grid mode a Nothing Bursary2 hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_Bursary2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Decimal built like Bursary1Amt: placeholder 1 in design mode, 0D when the
    ''' record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return If(TuitionApplicant_TuitionApplicantLK?.Bursary2Amt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Same formatting path as Bursary1Amt, using the current culture's currency format when no
    ''' override applies.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim locString = ""
            If Me.UserGetFormattedValue("TuitionApplicant_Bursary2Amt", locString) = False Then
                locString = String.Format("{0:c}", Me.TuitionApplicant_Bursary2Amt)
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key "Bursary2Amt" with default text "Bursary 2 Amt".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Bursary2Amt", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same zero-based Grid rule as Bursary1Amt.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            ' Zero hides the field in Grid mode, covering both a stored zero and a
                            ' missing record.
                            If Me.TuitionApplicant_Bursary2Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's Remission, with Nothing when the record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TuitionApplicant_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.Remission
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key and default text both "Remission".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Remission", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; in Grid mode a Nothing Remission hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_Remission Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the record's Subsidy, with Nothing when the record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TuitionApplicant_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TuitionApplicant_TuitionApplicantLK?.Subsidy
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern, key and default text both "Subsidy".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subsidy_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Subsidy", locString) = False Then
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return locString
        End Get
    End Property
    ''' <summary>
    ''' Same two-stage rule; in Grid mode a Nothing Subsidy hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.enumViewMode.Grid
                            If Me.TuitionApplicant_Subsidy Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' String from the record's DiscountDsc; the attribute's MaxLength is 255, and the getter
    ''' returns Nothing when the record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DiscountDsc Value)"
            End If
            Return TuitionApplicant_TuitionApplicantLK?.DiscountDsc
        End Get
    End Property
    ''' <summary>
    ''' Here the lookup key "DiscountDsc" differs from its default text "Discount", so a language
    ''' table entry must use the key, not the displayed text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Label As String
        Get
            Dim locString = ""
            If Me.UserGetLabelDsc("TuitionApplicant_DiscountDsc", locString) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return locString
        End Get
    End Property


#End Region

End Class
