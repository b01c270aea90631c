' Exposes the linked tuition applicant record on ExamRecordViewModel as read-only, display-ready
' fields. Every data getter returns a fixed value in design mode and otherwise reads one column
' from TuitionApplicant_TuitionApplicantLK, tolerating a missing record through null propagation.
' Each field also has a label, a visibility flag and sometimes a formatted string. These first ask
' a per-field user hook keyed by the property name string and only fall back to built-in behaviour
' when the hook declines. The built-in visibility depends on ViewMode: list views hide blank
' values, while other views show the field.
#Region " Imports "

Imports System.ComponentModel
Imports System.Net.Http
Imports Azure.Storage.Blobs
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK
Imports VelneNor.SDKcore


#End Region

Partial Public Class ExamRecordViewModel

#Region " TuitionApplicant Table Properties "

#Region " TuitionApplicant_Status Property "

    'TuitionApplicant_Status Visibility
    Public ReadOnly Property TuitionApplicant_Status_Visible As Boolean
        Get
            ' The hook keyed by "TuitionApplicant_Status" can force the column hidden or shown.
            ' Only Notspecified lets the built-in rule run, and that rule hides the column in list
            ' view when the status is blank.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' VB string comparison treats Nothing and "" alike. A row with no linked
                        ' record therefore also hides the status column in list view.
                        Return TuitionApplicant_Status <> ""
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns an enum member that none of the three cases
            ' match, so an unrecognised answer hides the field rather than showing it.
            Return False
        End Get
    End Property

    'TuitionApplicant_Status_Active Visibility
    Public ReadOnly Property TuitionApplicant_Status_Active_Visible As Boolean
        Get
            ' Each status-option flag looks up its own hook key and never consults the status
            ' column's result. Hiding "TuitionApplicant_Status" through the hook therefore leaves
            ' the options' own flags True. With no hook answer an option is shown in every view
            ' mode, because options have no value of their own to test for blankness.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' As with the other visibility getters, an unmatched hook result hides the option.
            Return False
        End Get
    End Property

    'TuitionApplicant_Status_Cancelled Visibility
    Public ReadOnly Property TuitionApplicant_Status_Cancelled_Visible As Boolean
        Get
            ' The hook key must match this exact string. Renaming the property without changing
            ' the literal makes the hook stop finding the option, and the option falls back to
            ' shown.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Cancelled")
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

    'TuitionApplicant_Status_OfferDeclined Visibility
    Public ReadOnly Property TuitionApplicant_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferDeclined")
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

    'TuitionApplicant_Status_Evaluating Visibility
    Public ReadOnly Property TuitionApplicant_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Evaluating")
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

    'TuitionApplicant_Status_Considering Visibility
    Public ReadOnly Property TuitionApplicant_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Considering")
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

    'TuitionApplicant_Status_ModificationRequested Visibility
    Public ReadOnly Property TuitionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            ' The ModificationRequested option follows the same three-way rule, so only the hook
            ' can remove it from the list of choices.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ModificationRequested")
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

    'TuitionApplicant_Status_OfferPlaced Visibility
    Public ReadOnly Property TuitionApplicant_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferPlaced")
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

    'TuitionApplicant_Status_QueuedToSchedule Visibility
    Public ReadOnly Property TuitionApplicant_Status_QueuedToSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_QueuedToSchedule")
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

    'TuitionApplicant_Status_RequestedCancellation Visibility
    Public ReadOnly Property TuitionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            ' RequestedCancellation is independent of Cancelled. Hiding one through the hook has
            ' no effect on the other, because each key is checked separately.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_RequestedCancellation")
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

    'TuitionApplicant_Status_TeacherAccepted Visibility
    Public ReadOnly Property TuitionApplicant_Status_TeacherAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_TeacherAccepted")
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

    'TuitionApplicant_Status_ValidationRequired Visibility
    Public ReadOnly Property TuitionApplicant_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ValidationRequired")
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

    'TuitionApplicant_Status_Waiting Visibility
    Public ReadOnly Property TuitionApplicant_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Waiting")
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

    'TuitionApplicant_Status_Progressing Visibility
    Public ReadOnly Property TuitionApplicant_Status_Progressing_Visible As Boolean
        Get
            ' This is the last of the status options in the group. Adding a new status option
            ' means adding another property with its own key string in the same shape.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Progressing")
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

#End Region

#Region " TuitionApplicant_InterestSource Property "

    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TuitionApplicant_InterestSource As Guid?
        Get
            ' Design mode never touches the linked record and returns a fixed Guid. Design-time
            ' bindings therefore work even when TuitionApplicant_TuitionApplicantLK is not
            ' populated.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional read yields Nothing both when there is no linked record and
                ' when the column itself is null. Callers cannot tell those two cases apart.
                Return TuitionApplicant_TuitionApplicantLK?.InterestSource
            End If
        End Get
    End Property

    'TuitionApplicant_InterestSource Label
    Public ReadOnly Property TuitionApplicant_InterestSource_Label As String
        Get
            Dim strResultDsc As String = ""
            ' The label hook gets the first chance to supply text. When it returns True its answer
            ' stands and the language lookup is skipped. When it returns False, the language table
            ' is queried by a short key with an English default.
            If UserGetLabelDsc("TuitionApplicant_InterestSource", strResultDsc) = False Then
                ' The language key is the bare column name, not the "TuitionApplicant_" hook key.
                ' Any other field that uses the same column name therefore shares this
                ' translation.
                strResultDsc = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_InterestSource Visibility
    Public ReadOnly Property TuitionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' For a nullable Guid, blankness means HasValue is False. The column is
                        ' hidden in list view when the record or its InterestSource is missing.
                        Return TuitionApplicant_InterestSource.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_StartDate Property "

    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TuitionApplicant_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed date is returned in design mode so date formatting and visibility can be
                ' exercised without data.
                Return CDate("01-Jan-2000")
            Else
                ' Date? stays Nothing when the record is missing, which the formatted and visible
                ' getters below both test for.
                Return TuitionApplicant_TuitionApplicantLK?.StartDate
            End If
        End Get
    End Property

    'TuitionApplicant_StartDate_Formatted Property
    Public ReadOnly Property TuitionApplicant_StartDate_Formatted As String
        Get
            Dim strResult As String = ""
            ' The format hook is asked first. When it handles the value, the built-in date pattern
            ' is not applied at all.
            If UserGetFormattedValue("TuitionApplicant_StartDate", strResult) = False Then

                ' With no start date the result stays an empty string instead of a formatted
                ' default date.
                If TuitionApplicant_StartDate.HasValue Then
                    ' The pattern gives a two-digit day, the month abbreviation and a two-digit
                    ' year. Month names come from the current UI culture rather than the
                    ' formatting culture, so a French UI shows French month abbreviations.
                    strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_StartDate)
                End If

            End If
            Return strResult
        End Get
    End Property

    'TuitionApplicant_StartDate Label
    Public ReadOnly Property TuitionApplicant_StartDate_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_StartDate", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_StartDate Visibility
    Public ReadOnly Property TuitionApplicant_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' In list view the start-date column appears only for rows whose linked
                        ' record has a date.
                        Return TuitionApplicant_StartDate.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_Notes Property "

    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' Notes may come back as Nothing when no record is linked. Callers that
                ' concatenate or measure it should allow for that.
                Return TuitionApplicant_TuitionApplicantLK?.Notes
            End If
        End Get
    End Property


    'TuitionApplicant_Notes Label
    Public ReadOnly Property TuitionApplicant_Notes_Label As String
        Get
            Dim strResultDsc As String = ""
            ' The Notes label uses the same key and default text, so a translation change affects
            ' every label that looks up "Notes".
            If UserGetLabelDsc("TuitionApplicant_Notes", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_Notes Visibility
    Public ReadOnly Property TuitionApplicant_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' Nothing compares equal to "" here, so both a missing record and empty
                        ' notes hide the notes column in list view.
                        Return TuitionApplicant_Notes <> ""
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " TuitionApplicant_HireRequired Property "

    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TuitionApplicant_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If() with two arguments turns a missing record into False. A Boolean has no
                ' empty state, so the getter never returns Nothing.
                Return If(TuitionApplicant_TuitionApplicantLK?.HireRequired, False)
            End If
        End Get
    End Property

    'TuitionApplicant_HireRequired Label
    Public ReadOnly Property TuitionApplicant_HireRequired_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_HireRequired", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_HireRequired Visibility
    Public ReadOnly Property TuitionApplicant_HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When the hook says Notspecified this getter returns True in every view mode.
                    ' A hire-required flag is shown in list view even when the record is missing
                    ' and the value defaulted to False.
                    Select Case ViewMode
                        Case ViewModeEnumeration.List

                        Case ViewModeEnumeration.record
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_HireID Property "

    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TuitionApplicant_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' HireID is nullable, so a missing record and a record without a hire both surface
                ' as Nothing.
                Return TuitionApplicant_TuitionApplicantLK?.HireID
            End If
        End Get
    End Property

    'TuitionApplicant_HireID Label
    Public ReadOnly Property TuitionApplicant_HireID_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_HireID", strResultDsc) = False Then
                ' The default label text spaces out the key, so a missing translation still shows
                ' readable text.
                strResultDsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_HireID Visibility
    Public ReadOnly Property TuitionApplicant_HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' In list view the HireID column is shown only when the row carries a hire
                        ' reference.
                        Return TuitionApplicant_HireID.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_CurrentLevel Property "

    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CurrentLevel Value)"
            Else
                ' CurrentLevel may be Nothing when no record is linked. Its declared maximum
                ' length of 500 is carried in the attribute, not enforced by this getter.
                Return TuitionApplicant_TuitionApplicantLK?.CurrentLevel
            End If
        End Get
    End Property


    'TuitionApplicant_CurrentLevel Label
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_CurrentLevel", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_CurrentLevel Visibility
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' A blank or missing level hides the column in list view, using the same
                        ' Nothing-equals-empty comparison as the other string fields.
                        Return TuitionApplicant_CurrentLevel <> ""
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_Activity Property "

    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TuitionApplicant_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Unlike the other Guid fields, Activity is not nullable. A missing record becomes
                ' Guid.Empty instead of Nothing.
                Return If(TuitionApplicant_TuitionApplicantLK?.Activity, Guid.Empty)
            End If
        End Get
    End Property

    'TuitionApplicant_Activity_Label
    Public ReadOnly Property TuitionApplicant_Activity_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Activity", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_Activity Visibility
    Public ReadOnly Property TuitionApplicant_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Activity visibility ignores the value entirely and returns True in every
                    ' view mode unless the hook overrides it. Because the getter above never
                    ' returns Nothing, there would be no HasValue to test.
                    Select Case ViewMode
                        Case ViewModeEnumeration.List

                        Case ViewModeEnumeration.record
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_TeacherID Property "

    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TuitionApplicant_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' TeacherID is read straight from the linked record and stays Nothing when either
                ' the record or the column is absent.
                Return TuitionApplicant_TuitionApplicantLK?.TeacherID
            End If
        End Get
    End Property

    'TuitionApplicant_TeacherID Label
    Public ReadOnly Property TuitionApplicant_TeacherID_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_TeacherID", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_TeacherID Visibility
    Public ReadOnly Property TuitionApplicant_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' List view hides the teacher column for rows with no assigned TeacherID.
                        Return TuitionApplicant_TeacherID.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_Subject Property "

    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TuitionApplicant_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Subject follows the same nullable pattern, so a row without a linked record
                ' reports no subject.
                Return TuitionApplicant_TuitionApplicantLK?.Subject
            End If
        End Get
    End Property

    'TuitionApplicant_Subject Label
    Public ReadOnly Property TuitionApplicant_Subject_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Subject", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_Subject Visibility
    Public ReadOnly Property TuitionApplicant_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' Rows whose Subject has no value drop out of the list-view column; record
                        ' view still shows the field.
                        Return TuitionApplicant_Subject.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_ActivityRate Property "

    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TuitionApplicant_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ActivityRate is nullable even though Activity is not, so the two can disagree on
                ' whether a value is present.
                Return TuitionApplicant_TuitionApplicantLK?.ActivityRate
            End If
        End Get
    End Property

    'TuitionApplicant_ActivityRate Label
    Public ReadOnly Property TuitionApplicant_ActivityRate_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityRate", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_ActivityRate Visibility
    Public ReadOnly Property TuitionApplicant_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' In list view the rate column depends only on ActivityRate.HasValue, not
                        ' on Activity.
                        Return TuitionApplicant_ActivityRate.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_Bursary1 Property "

    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TuitionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Bursary1 holds a Guid reference, while the amount lives in the separate
                ' Bursary1Amt field below. Neither getter checks the other.
                Return TuitionApplicant_TuitionApplicantLK?.Bursary1
            End If
        End Get
    End Property

    'TuitionApplicant_Bursary1 Label
    Public ReadOnly Property TuitionApplicant_Bursary1_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Bursary1", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_Bursary1 Visibility
    Public ReadOnly Property TuitionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' A row with an amount but no Bursary1 reference still hides this column
                        ' in list view, because only this property's HasValue is tested.
                        Return TuitionApplicant_Bursary1.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get

    End Property

#End Region

#Region " TuitionApplicant_Bursary1Amt Property "

    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than 0. The list-view rule below therefore keeps
                ' the amount column visible at design time.
                Return 1D
            Else
                ' A missing record collapses to 0D, so the amount is never Nothing. Zero cannot be
                ' told apart from "no record".
                Return If(TuitionApplicant_TuitionApplicantLK?.Bursary1Amt, 0D)
            End If
        End Get
    End Property

    'TuitionApplicant_Bursary1Amt_Formatted
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim strResult As String = ""
            ' The format hook can replace currency formatting entirely. When it returns False, the
            ' built-in format runs.
            If UserGetFormattedValue("TuitionApplicant_Bursary1Amt", strResult) = False Then
                ' String.Format without a provider uses the current formatting culture, not the UI
                ' culture used for dates. Under en-US, 1250.5 becomes "$1,250.50", while under
                ' de-DE it becomes "1.250,50 €".
                strResult = String.Format("{0:c}", TuitionApplicant_Bursary1Amt)
            End If
            Return strResult
        End Get
    End Property

    'TuitionApplicant_Bursary1Amt Label
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Bursary1Amt", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_Bursary1Amt Visibility
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' A genuine zero bursary amount hides the column in list view exactly as a
                        ' missing record does. For example, 0D gives False and 0.01D gives True.
                        Return TuitionApplicant_Bursary1Amt <> 0D
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " TuitionApplicant_Bursary2 Property "

    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TuitionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Bursary2 reads its own column and has no link to Bursary1. A second bursary can
                ' be present when the first is not.
                Return TuitionApplicant_TuitionApplicantLK?.Bursary2
            End If
        End Get
    End Property

    'TuitionApplicant_Bursary2 Label
    Public ReadOnly Property TuitionApplicant_Bursary2_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Bursary2", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_Bursary2 Visibility
    Public ReadOnly Property TuitionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' Like Bursary1, this column is hidden in list view only when the Bursary2
                        ' reference itself has no value.
                        Return TuitionApplicant_Bursary2.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get

    End Property

#End Region

#Region " TuitionApplicant_Bursary2Amt Property "

    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' Bursary2Amt uses the same 0D fallback, so an absent record and a zero second
                ' bursary look the same.
                Return If(TuitionApplicant_TuitionApplicantLK?.Bursary2Amt, 0D)
            End If
        End Get
    End Property

    'TuitionApplicant_Bursary2Amt_Formatted
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("TuitionApplicant_Bursary2Amt", strResult) = False Then
                ' Currency text for the second bursary follows the same formatting-culture rule.
                ' The hook key "TuitionApplicant_Bursary2Amt" is separate, so it can be formatted
                ' differently from the first.
                strResult = String.Format("{0:c}", TuitionApplicant_Bursary2Amt)
            End If
            Return strResult
        End Get
    End Property

    'TuitionApplicant_Bursary2Amt Label
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Label As String
        Get
            Dim strResultDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Bursary2Amt", strResultDsc) = False Then
                strResultDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return strResultDsc
        End Get
    End Property

    'TuitionApplicant_Bursary2Amt Visibility
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnumeration.List Then
                        ' The second amount column is hidden in list view only when its own amount
                        ' is zero, independent of the first bursary's amount.
                        Return TuitionApplicant_Bursary2Amt <> 0D
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
