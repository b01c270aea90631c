' Exposes, read-only, the fields of the application this applicant was transferred from, each read
' through TransferedFrom_TuitionApplicantLK with null-conditional access so that a missing linked
' record gives Nothing, False or Guid.Empty instead of an error. Fields come in sets of a value
' getter, a label getter, sometimes a formatted getter, and usually a visibility getter, and views
' bind to these by name. The label, formatted and visibility getters first ask user-code hooks,
' keyed by the property name as a string, and fall back to built-in behaviour only when the hook
' declines or reports Notspecified. By default a field's visibility hides empty values in FullView
' and shows them in other view modes, while the per-status flags show by default. No state is
' written here; every getter recomputes from the linked record on each read.
Imports System.ComponentModel
Imports System.Net.Http.Headers
Imports System.Threading
Imports Azure.Core
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel


#Region "Previous Applicaiton References"

    ''' <summary>
    ''' Check if the Transfered From ApplicationRef field is visible
    ''' </summary>
    ''' <returns>
    ''' Returns the user code's choice if one is specified, otherwise in FullView only shows
    ''' when Transferred From ApplicationRef is not empty
    ''' </returns>
    Public ReadOnly Property TransferedFrom_ApplicationRef_Visible As Boolean
        Get

            ' The hook key must match the property name without the _Visible suffix; a Hide or
            ' Show from user code wins outright, and only Notspecified reaches the view-mode logic
            ' below.
            Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Right now we treat this as having a Context value of "Full"
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            ' In FullView a blank reference hides the row, so a full view shows no
                            ' empty transfer reference; other view modes always show the field,
                            ' blank or not.
                            If Me.TransferedFrom_ApplicationRef = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Previous Applicaiton Status"

    '''<summary>Access to the database cell "dbo.tblTuitionApplicant.Status as TransferedFrom_Status", read from the application this one was transferred from. Returns Nothing if there is none.</summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_Status As String
        Get
            ' The design-mode check comes first, so the designer gets a fixed value without
            ' touching the linked record, which may not exist at design time.
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return "A"
            End If
            ' The null-conditional read yields Nothing when this applicant has no linked source
            ' application, so callers must allow for a Nothing status.
            Return Me.TransferedFrom_TuitionApplicantLK?.Status
        End Get
    End Property


    ''' <summary>
    ''' Turns the one-character status code of the source application into display text, letting
    ''' user code supply its own text first.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Formatted As String
        Get
            Dim ResultBuilder As String = ""

            ' When the formatting hook reports True, the string it filled in is returned unchanged
            ' and the built-in code table below is skipped entirely.
            If Me.UserGetFormattedValue("TransferedFrom_Status", ResultBuilder) = True Then
                Return ResultBuilder
            End If

            ' A Nothing status, such as when there is no linked source record, gives an empty
            ' display string before any code is matched.
            If Me.TransferedFrom_Status Is Nothing Then Return ""

            ' Each code maps to fixed English text; for example "O" gives "Offered", "Q" gives
            ' "Waiting Schedule" and "Z" gives "Progressing".
            Select Case Me.TransferedFrom_Status
                Case "A"
                    Return "Active"

                Case "C"
                    Return "Cancelled Application"

                Case "D"
                    Return "Offer Declined"

                Case "E"
                    Return "Evaluating"

                Case "L"
                    Return "Considering"

                Case "M"
                    Return "Modification Requested"

                Case "O"
                    Return "Offered"

                Case "Q"
                    Return "Waiting Schedule"

                Case "R"
                    Return "Requested Cancellation"

                Case "T"
                    Return "Teacher Accepted"

                Case "V"
                    Return "Validation Required"

                Case "W"
                    Return "Waiting List"

                Case "Z"
                    Return "Progressing"

                ' Any code not listed above gives an empty string, so a new status code shows
                ' blank until a case is added here or a hook formats it.
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The label comes from the hook when one is supplied, otherwise from the language lookup keyed
    ''' by the column name "Status".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Label As String
        Get

            Dim ResultString As String = ""
            ' A True result from the label hook means the string it filled in is the label and no
            ' language lookup happens.
            If Me.UserGetLabelDsc("TransferedFrom_Status", ResultString) = True Then Return ResultString

            ' The first argument is the language key and the second the English text passed with
            ' it; other _Label properties here follow the same pattern with their own column
            ' names.
            Return XperiosLanguage.GetLanguageString("Status", "Status")

        End Get
    End Property

    ''' <summary>
    ''' Controls whether the source application's status field is shown at all, separately from the
    ''' per-status flags that follow.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            ' VB string equality treats Nothing as equal to "", so in FullView
                            ' both a missing source record and a blank status hide the field.
                            If Me.TransferedFrom_Status = "" Then Return False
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
    ''' The per-status flags below all share one rule: only the user-code hook can hide them, and
    ''' Notspecified shows them in every view mode without looking at the current status value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Active_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Active")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view-mode or value test is made here, so without a hook this flag is
                    ' always True.
                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Status_Cancelled_Visible As Boolean
        Get

            ' The hook key "TransferedFrom_Status_Cancelled" must match what user code checks; an
            ' explicit Hide or an unrecognised enum value are the only ways to get False.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Cancelled")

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

    Public ReadOnly Property TransferedFrom_Status_OfferDeclined_Visible As Boolean
        Get

            ' Same rule as the other status flags: shown unless user code returns Hide for
            ' "TransferedFrom_Status_OfferDeclined".
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_OfferDeclined")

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

    Public ReadOnly Property TransferedFrom_Status_Evaluating_Visible As Boolean
        Get

            ' Shown by default; user code can hide it by returning Hide for the key
            ' "TransferedFrom_Status_Evaluating".
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Evaluating")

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

    Public ReadOnly Property TransferedFrom_Status_Considering_Visible As Boolean
        Get

            ' Defaults to True whatever the view mode; the hook keyed
            ' "TransferedFrom_Status_Considering" can override.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Considering")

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


    Public ReadOnly Property TransferedFrom_Status_ModificationRequested_Visible As Boolean
        Get

            ' Visibility depends only on the hook keyed
            ' "TransferedFrom_Status_ModificationRequested"; Notspecified shows it.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_ModificationRequested")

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


    Public ReadOnly Property TransferedFrom_Status_OfferPlaced_Visible As Boolean
        Get

            ' The hook key here is "TransferedFrom_Status_OfferPlaced", and user code must use
            ' exactly that string to hide or force this flag.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_OfferPlaced")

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


    Public ReadOnly Property TransferedFrom_Status_QueuedToSchedule_Visible As Boolean
        Get

            ' The key "TransferedFrom_Status_QueuedToSchedule" is what user code must check;
            ' Notspecified gives True.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_QueuedToSchedule")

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


    Public ReadOnly Property TransferedFrom_Status_RequestedCancellation_Visible As Boolean
        Get

            ' Shown unless the hook keyed "TransferedFrom_Status_RequestedCancellation" returns
            ' Hide or an unhandled enum value.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_RequestedCancellation")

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


    Public ReadOnly Property TransferedFrom_Status_TeacherAccepted_Visible As Boolean
        Get

            ' Same default-show rule, with the hook keyed "TransferedFrom_Status_TeacherAccepted".
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_TeacherAccepted")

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


    Public ReadOnly Property TransferedFrom_Status_ValidationRequired_Visible As Boolean
        Get

            ' User code decides via "TransferedFrom_Status_ValidationRequired"; without a decision
            ' the flag is shown.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_ValidationRequired")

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


    Public ReadOnly Property TransferedFrom_Status_Waiting_Visible As Boolean
        Get

            ' The key "TransferedFrom_Status_Waiting" is used for the hook; Notspecified shows it
            ' in every view mode.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Waiting")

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


    Public ReadOnly Property TransferedFrom_Status_Progressing_Visible As Boolean
        Get

            ' Last of the per-status flags; hook key "TransferedFrom_Status_Progressing", shown
            ' when user code makes no choice.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Progressing")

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


    ''' <summary>
    ''' A nullable Guid read from the source record; it is Nothing both when the column is empty and
    ''' when there is no linked source application.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TransferedFrom_InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Because the null-conditional result is already Guid?, no fallback is needed; a
            ' missing record just gives Nothing.
            Return Me.TransferedFrom_TuitionApplicantLK?.InterestSource
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_InterestSource_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_InterestSource", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")

        End Get
    End Property

    ''' <summary>
    ''' FullView hides the field when the Guid has no value; other view modes show it even when
    ''' empty.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_InterestSource_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_InterestSource")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            ' HasValue is the emptiness test for the nullable Guid fields, in
                            ' place of the string comparison used for text fields.
                            If Not Me.TransferedFrom_InterestSource.HasValue Then Return False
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
    ''' A nullable date from the source record; Nothing covers both no start date and no linked
    ''' record.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TransferedFrom_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return CDate("01-Jan-2000")
            End If
            Return Me.TransferedFrom_TuitionApplicantLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Formats the source application's start date for display, with a user-code override checked
    ''' first.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_StartDate_Formatted As String
        Get
            Dim ResultString As String = ""
            ' A True result from the formatting hook short-circuits the built-in date format.
            If UserGetFormattedValue("TransferedFrom_StartDate", ResultString) = True Then Return ResultString
            ' With no start date this returns ResultString, which began as an empty string, so
            ' callers get text and never Nothing.
            If Me.TransferedFrom_StartDate Is Nothing Then Return ResultString
            ' The date is formatted with CurrentUICulture; for example 5 March 2021 under an
            ' English UI culture gives "05-Mar-21", and the month abbreviation follows that
            ' culture.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_StartDate)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_StartDate_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_StartDate", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")

        End Get
    End Property

    ''' <summary>
    ''' In FullView a Nothing start date hides the field; other view modes show it regardless.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_StartDate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_StartDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            If Me.TransferedFrom_StartDate Is Nothing Then Return False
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
    ''' Free-text notes from the source record, which may be Nothing when there is no linked
    ''' application.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_Notes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return "(Notes Value)"
            End If
            ' The null-conditional read gives Nothing rather than failing when there is no source
            ' record.
            Return Me.TransferedFrom_TuitionApplicantLK?.Notes
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Notes_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_Notes", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("Notes", "Notes")

        End Get
    End Property

    ''' <summary>
    ''' Visibility for the source notes follows the same FullView-hides-empty rule as the other text
    ''' fields.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Notes_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Notes")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            ' Nothing compares equal to "" here, so in FullView both missing notes
                            ' and a missing source record hide the field.
                            If Me.TransferedFrom_Notes = "" Then Return False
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
    ''' A plain Boolean, so the value cannot tell "not required" apart from "no source application".
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TransferedFrom_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return False
            End If
            ' If() supplies False when the null-conditional read gives Nothing, which happens when
            ' there is no linked record.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.HireRequired, False)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_HireRequired_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_HireRequired", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")

        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable fields, this flag has no empty state to test, so view mode makes no
    ''' difference to its default.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_HireRequired_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_HireRequired")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no user-code decision the field is shown in every view mode, including
                ' FullView.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim cMode = Me.ViewMode
                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the source record; Nothing when unset or when there is no linked
    ''' application.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TransferedFrom_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' No fallback is applied, so the HasValue test in the visibility getter sees a missing
            ' record as an empty value.
            Return Me.TransferedFrom_TuitionApplicantLK?.HireID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_HireID_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_HireID", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")

        End Get
    End Property

    ''' <summary>
    ''' In FullView the field is hidden when the Guid is Nothing; other modes always show it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_HireID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_HireID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            If Not Me.TransferedFrom_HireID.HasValue Then Return False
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
    ''' Text from the source record with a stated maximum length of 500; it may be Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return "(CurrentLevel Value)"
            End If
            ' The null-conditional read gives Nothing when there is no linked source application.
            Return Me.TransferedFrom_TuitionApplicantLK?.CurrentLevel
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_CurrentLevel_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_CurrentLevel", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")

        End Get
    End Property

    ''' <summary>
    ''' FullView hides an empty current level; other view modes show it even when blank.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_CurrentLevel_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_CurrentLevel")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            ' Nothing and "" compare equal in VB, so both cases hide the field in
                            ' FullView.
                            If Me.TransferedFrom_CurrentLevel = "" Then Return False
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
    ''' A non-nullable Guid, so a missing source record shows up as Guid.Empty instead of Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TransferedFrom_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' If() turns a Nothing from the null-conditional read into Guid.Empty, keeping the
            ' return type non-nullable.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.Activity, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Activity_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_Activity", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("Activity", "Activity")

        End Get
    End Property

    ''' <summary>
    ''' The value is never Nothing, so no emptiness test is made and Notspecified shows the field in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Activity_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Activity")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' View mode is read but does not change the result; the field is shown whenever
                ' user code makes no choice.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim cMode = Me.ViewMode
                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid from the source record; Nothing when unset or when there is no linked
    ''' application.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TransferedFrom_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Passed through unchanged, so the visibility getter's HasValue test covers both empty
            ' and missing cases.
            Return Me.TransferedFrom_TuitionApplicantLK?.TeacherID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherID_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_TeacherID", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")

        End Get
    End Property

    ''' <summary>
    ''' FullView hides the teacher field when it has no value; other view modes always show it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TeacherID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_TeacherID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            If Not Me.TransferedFrom_TeacherID.HasValue Then Return False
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
    ''' Nullable Guid from the source record; Nothing when there is no subject or no linked
    ''' application.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TransferedFrom_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' No fallback is applied, so Nothing flows on to the HasValue check in the visibility
            ' getter.
            Return Me.TransferedFrom_TuitionApplicantLK?.Subject
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Subject_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_Subject", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("Subject", "Subject")

        End Get
    End Property

    ''' <summary>
    ''' In FullView an empty subject hides the field; other view modes show it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Subject_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Subject")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            If Not Me.TransferedFrom_Subject.HasValue Then Return False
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
    ''' Nullable Guid from the source record; Nothing when unset or when there is no linked
    ''' application.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TransferedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional read keeps a missing source record from raising an error.
            Return Me.TransferedFrom_TuitionApplicantLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRate_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_ActivityRate", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")

        End Get
    End Property

    ''' <summary>
    ''' Same FullView-hides-empty rule as the other nullable Guid fields.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityRate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.FullView
                            If Not Me.TransferedFrom_ActivityRate.HasValue Then Return False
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
    ''' Nullable Guid from the source record; like the other Guid fields it is Nothing when the
    ''' linked application is missing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TransferedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design time output
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The value is passed through unchanged from the linked record, or Nothing when there
            ' is none.
            Return Me.TransferedFrom_TuitionApplicantLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' The label uses the language key "Bursary1" unless the hook supplies one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary1_Label As String
        Get

            Dim ResultString As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_Bursary1", ResultString) = True Then Return ResultString

            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")

        End Get
    End Property

End Class
