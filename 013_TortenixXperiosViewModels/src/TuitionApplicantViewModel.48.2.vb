' Exposes a linked tuition applicant record (TransferedFrom_TuitionApplicantLK) as read-only
' display properties: the raw value, an optional formatted text, a label and a visibility flag for
' each field. Every formatted, label and visibility getter first asks a user hook
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) keyed by the property's name
' and only falls back to built-in behaviour when the hook does not handle it. The value getters
' return fixed placeholders in design mode instead of reading the linked record. The visibility
' getters also read the inherited ViewMode, so their result can change whenever the view mode or
' the linked record changes.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreViewModel
Imports Tortenix.Xperios.Shared.DataProxy.SharedDataProxyViewModels
Imports Tortenix.Xperios.Shared.ViewModels




Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "Custom Properties"
    ''' <summary>
    ''' Will get the status of the application.
    ''' </summary>
    ''' 
    Public ReadOnly Property TransferedFrom_Status_Formatted As String
        Get
            ' Starts empty so a caller gets "" rather than Nothing when no branch below assigns a
            ' text.
            Dim sReturn As String = ""
            ' If the hook reports True, sReturn is returned as it stands after the call and the
            ' built-in code mapping is skipped entirely.
            If UserGetFormattedValue("TransferedFrom_Status", sReturn) = False Then


                ' A missing status (including when the linked record is absent) becomes an empty
                ' string before any code matching is tried.
                If Me.TransferedFrom_Status Is Nothing Then
                    sReturn = ""
                Else
                    ' Maps a single-letter status code to fixed English text; matching is exact,
                    ' so a lowercase "a" or any unlisted code falls to Case Else and yields "".
                    ' For example "Q" gives "Waiting Schedule" and "Z" gives "Progressing".
                    Select Case Me.TransferedFrom_Status
                        Case "A"
                            sReturn = "Active"
                        Case "C"
                            sReturn = "Cancelled Application"
                        Case "D"
                            sReturn = "Offer Declined"
                        Case "E"
                            sReturn = "Evaluating"
                        Case "M"
                            sReturn = "Modification Requested"
                        Case "O"
                            sReturn = "Offered"
                        Case "Q"
                            sReturn = "Waiting Schedule"
                        Case "R"
                            sReturn = "Requested Cancellation"
                        Case "V"
                            sReturn = "Validation Required"
                        Case "W"
                            sReturn = "Waiting List"
                        Case "Z"
                            sReturn = "Progressing"
                        ' Unknown codes produce an empty string rather than echoing the raw code,
                        ' so the formatted value never shows an unmapped letter.
                        Case Else
                            sReturn = ""
                    End Select
                End If
            End If
            Return sReturn
        End Get
    End Property
    ''' <summary>
    ''' The label comes from the user hook first; otherwise it reuses the language key of the main
    ''' view's own Status field so both views show the same caption.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_Status", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the three-way setting returned by the hook; any result other than the
    ''' three handled values hides the field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                ' In ModeView the field is hidden when it holds no status; in every other view
                ' mode execution skips the inner check and reaches the True below, so the field
                ' stays visible even when empty.
                Case CheckVisibilityEnum.DependOnViewMode
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        ' In Visual Basic a string compared with "" using = is True for both
                        ' Nothing and an empty string, so a missing linked record also hides the
                        ' field here.
                        If Me.TransferedFrom_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each status-specific visibility getter below uses its own key string; changing that string
    ''' changes which setting UserCodeCheckVisibility is asked for. None of them looks at the
    ''' current status or ViewMode: DependOnViewMode simply means shown.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Active")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                ' Unlike the field-level getters, DependOnViewMode is shown unconditionally here
                ' because there is no value to test for emptiness.
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                ' Any other enum value hides the entry, matching the fallback used by every
                ' visibility getter in this class.
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Cancelled")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_OfferDeclined")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Evaluating")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_ModificationRequested")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key suffix here is OfferPlaced, while the formatted status text for "O" reads "Offered";
    ''' the two are linked only by whatever configuration uses this key.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_OfferPlaced")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key suffix is QueuedToSchedule, whereas the status text for "Q" is "Waiting Schedule";
    ''' keep the key as is when editing captions.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_QueuedToSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_QueuedToSchedule")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_RequestedCancellation")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_ValidationRequired")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Waiting")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Progressing")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will get the interest source.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TransferedFrom_InterestSource As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned so a designer has something to bind
            ' to, and the linked record is never read on that path.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional access yields Nothing when no linked record is loaded, so
                ' callers must treat Nothing as "no source" rather than an error.
                Return Me.TransferedFrom_TuitionApplicantLK?.InterestSource
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_InterestSource_Label As String
        Get
            Dim sReturn As String = ""
            ' Falls back to the main view's InterestSource caption when the hook does not supply a
            ' label.
            If UserGetLabelDsc("TransferedFrom_InterestSource", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_InterestSource")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    ' In ModeView the field hides when the nullable Guid has no value, which
                    ' includes the case where the linked record is missing.
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        If Not Me.TransferedFrom_InterestSource.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Reached for every view mode other than ModeView, and for ModeView only when
                    ' the inner check did not already return.
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will get the StartDate of the activity.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TransferedFrom_StartDate As Date?
        Get
            ' Design mode returns a fixed date; CDate parses the text with the current culture's
            ' rules, so the placeholder depends on the machine culture being able to read
            ' "01-Jan-2000".
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when either the linked record or its StartDate is missing.
                Return Me.TransferedFrom_TuitionApplicantLK?.StartDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_StartDate_Formatted As String
        Get
            Dim sReturn As String = ""
            ' Built-in formatting uses the "dd-MMM-yy" pattern with CurrentUICulture, so in an
            ' English UI culture the design-mode date becomes "01-Jan-00"; the month abbreviation
            ' follows the UI culture, not the formatting culture. Without a date the result stays
            ' "".
            If UserGetFormattedValue("TransferedFrom_StartDate", sReturn) = False Then
                ' Reads TransferedFrom_StartDate twice; each read goes through the getter again,
                ' which is harmless here because the getter has no side effects of its own in the
                ' shown code.
                If Me.TransferedFrom_StartDate.HasValue Then sReturn = Me.TransferedFrom_StartDate.Value.ToString("dd-MMM-yy", Threading.Thread.CurrentThread.CurrentUICulture)
            End If
            Return sReturn
        End Get
    End Property
    ''' <summary>
    ''' Label fallback reuses the main view's StartDate language key.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_StartDate_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_StartDate", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_StartDate")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    ' A missing start date hides the field only in ModeView; other modes always
                    ' show it.
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        If Not Me.TransferedFrom_StartDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will get the notes.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_Notes As String
        Get
            ' Design mode shows a literal placeholder text instead of real notes.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' Returns Nothing when no linked record is loaded; the VSEditor attribute above
                ' carries a MaxLength of 1000 for this field.
                Return Me.TransferedFrom_TuitionApplicantLK?.Notes
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Notes_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_Notes", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Notes")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        ' As with the status, = "" treats both Nothing and an empty string as
                        ' empty, so blank notes are hidden in ModeView.
                        If Me.TransferedFrom_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will get whether hire is required.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TransferedFrom_HireRequired As Boolean
        Get
            ' Design mode always reports False for this flag.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' When the linked record is missing the nullable result is replaced by False, so
                ' callers cannot tell "no record" apart from "hire not required".
                Return If(Me.TransferedFrom_TuitionApplicantLK?.HireRequired, False)
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_HireRequired_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_HireRequired", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Because the value is a plain Boolean that is never empty, this getter has no emptiness test.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_HireRequired")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                ' DependOnViewMode shows the field in every view mode, including ModeView.
                Case CheckVisibilityEnum.DependOnViewMode
                    Dim res As ViewModeEnum = ViewMode
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will get the Hire ID.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TransferedFrom_HireID As Guid?
        Get
            ' Same fixed design-mode Guid as the other Guid fields.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when no linked record is loaded or it holds no hire reference.
                Return Me.TransferedFrom_TuitionApplicantLK?.HireID
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_HireID_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_HireID", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_HireID")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    ' In ModeView a missing hire reference hides the field; other modes still show
                    ' it.
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        If Not Me.TransferedFrom_HireID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will Get the CurrentLevel value.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_CurrentLevel As String
        Get
            ' Design mode returns a literal placeholder for the current level text.
            If Bootstrapper.IsDesignMode Then
                Return "(CurrentLevel Value)"
            Else
                ' Returns Nothing when no linked record is loaded; the attribute limits this field
                ' to 500 characters in the editor.
                Return Me.TransferedFrom_TuitionApplicantLK?.CurrentLevel
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_CurrentLevel_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_CurrentLevel", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_CurrentLevel")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    ' The = "" comparison hides both Nothing and empty text in ModeView only.
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        If Me.TransferedFrom_CurrentLevel = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will Get the Activity value.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TransferedFrom_Activity As Guid
        Get
            ' Always single selection, as per database dataset.
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the same fixed Guid used by the nullable fields, but as a
                ' non-nullable value.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Unlike the nullable fields, a missing linked record is turned into Guid.Empty,
                ' so callers comparing against Guid.Empty rather than testing HasValue.
                Return If(Me.TransferedFrom_TuitionApplicantLK?.Activity, Guid.Empty)
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Activity_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_Activity", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' This field has no emptiness test, so under DependOnViewMode it is shown even when the value
    ''' is Guid.Empty.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Activity")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                ' DependOnViewMode shows the activity in every view mode, including ModeView.
                Case CheckVisibilityEnum.DependOnViewMode
                    Dim res As ViewModeEnum = ViewMode
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will get the TeacherID.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TransferedFrom_TeacherID As Guid?
        Get
            ' Design mode returns the fixed placeholder Guid instead of reading the linked record.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the linked record is missing or has no teacher set.
                Return Me.TransferedFrom_TuitionApplicantLK?.TeacherID
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TeacherID_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_TeacherID", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TeacherID")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    ' Hidden in ModeView only when no teacher is set; shown in all other modes.
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        If Not Me.TransferedFrom_TeacherID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will Get the Subject value.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TransferedFrom_Subject As Guid?
        Get
            ' Design mode returns the fixed placeholder Guid for the subject.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the linked record is missing or has no subject.
                Return Me.TransferedFrom_TuitionApplicantLK?.Subject
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subject_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_Subject", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Subject")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    ' Hidden in ModeView only when no subject is set.
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        If Not Me.TransferedFrom_Subject.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Will Get the ActivityRate value.
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TransferedFrom_ActivityRate As Guid?
        Get
            ' Design mode returns the fixed placeholder Guid for the rate.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the linked record is missing or has no rate.
                Return Me.TransferedFrom_TuitionApplicantLK?.ActivityRate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRate_Label As String
        Get
            Dim sReturn As String = ""
            If UserGetLabelDsc("TransferedFrom_ActivityRate", sReturn) = False Then
                ' Use the same label as the main view
                sReturn = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRate")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.DependOnViewMode
                    ' Hidden in ModeView only when no rate is set; other modes always show it.
                    If Me.ViewMode = ViewModeEnum.ModeView Then
                        If Not Me.TransferedFrom_ActivityRate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Used to store if the item needs to be charged @VAT or not
    ''' </summary>
    ''' 
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TransferedFrom_VATCode As Guid?
        Get
            ' Design mode returns the fixed placeholder Guid for the VAT code.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the linked record is missing or has no VAT code, so callers should
                ' test HasValue before using the code.
                Return Me.TransferedFrom_TuitionApplicantLK?.VATCode
            End If
        End Get
    End Property
#End Region
End Class
