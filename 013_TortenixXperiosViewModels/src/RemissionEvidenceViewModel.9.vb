' Exposes the main tuition-applicant record of RemissionEvidenceViewModel as read-only display
' properties. Each column has a raw value, a caption and a visibility flag, and some also have
' formatted text. Every raw getter reads through TuitionApplicant_TuitionApplicantLK with the
' null-conditional operator, so a missing record yields Nothing, or False or Guid.Empty where the
' type is not nullable. Design mode returns fixed values before the record is touched. Caption,
' formatted and visibility getters first ask the hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and use built-in behaviour only when the hook gives no answer. Several
' visibility getters read the raw getters, so the two must stay consistent.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "TuitionApplicant (Main)"
    ''' <summary>
    ''' The attribute binds this property to the Status column of tblTuitionApplicant with MaxLength
    ''' 1, which matches the single-letter codes decoded in TuitionApplicant_Status_Formatted.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_Status As String
        Get
            ' Design mode returns "A" before the record is read, so a designer render never
            ' depends on TuitionApplicant_TuitionApplicantLK being set.
            If Bootstrapper.IsDesignMode Then Return "A"
            ' When TuitionApplicant_TuitionApplicantLK is Nothing, the ?. operator yields Nothing
            ' instead of throwing, and callers below must handle that.
            Return TuitionApplicant_TuitionApplicantLK?.Status
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status into display text. A True answer from UserGetFormattedValue ends
    ''' the lookup with whatever text is in result. Otherwise the table below applies: status "E"
    ''' reaches Case "E" and shows "Evaluating", while an unmapped letter such as "X" reaches Case
    ''' Else and shows an empty string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("TuitionApplicant_Status", result) = True Then Return result

            ' A missing record or missing status gives an empty string here, the same text an
            ' unknown code gets from Case Else.
            If Me.TuitionApplicant_Status Is Nothing Then Return ""
            ' This Select is the only place in this class part that maps status letters to text,
            ' so a new code needs a new arm here or it will display as empty.
            Select Case Me.TuitionApplicant_Status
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
                Case Else
                    ' --- Unknown value
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the status field. A True answer from UserGetLabelDsc returns its text unchanged.
    ''' Otherwise XperiosLanguage.GetLanguageString is called with the key "Status" and the English
    ''' text "Status". Every other _Label property below follows this same two-step lookup with its
    ''' own key and text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_Status", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility wins outright. With Notspecified, View
    ''' mode hides the field when it has nothing to display, and every other view mode shows it even
    ''' when empty. Any other hook answer hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Visual Basic's = comparison treats a Nothing string as equal to "",
                            ' so a missing record and a blank status both hide the field in View
                            ' mode.
                            If Me.TuitionApplicant_Status = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility flag under the hook key "TuitionApplicant_Status_Active". Unlike the field-level
    ''' checks, Notspecified shows it regardless of ViewMode, the record or the current status
    ''' letter, so only the hook can hide it. The same rule repeats in each of the flags from here
    ''' through Progressing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Active_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode or record check here, so this flag never depends on the
                    ' applicant's data.
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same three-way hook decision under the key "TuitionApplicant_Status_Cancelled". The key is a
    ''' fixed string, so renaming the property does not change what the hook receives, but editing
    ''' the string does.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_OfferDeclined". Here Show and Notspecified both
    ''' give True, so a hook answering Notspecified has the same effect as Show. Only Hide, or an
    ''' answer outside the three named values, gives False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferDeclined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_Evaluating". The getter keeps no state and
    ''' recomputes on each read, so a changed hook answer shows up the next time the property is
    ''' read.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Evaluating_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_Considering". The hook receives only this key,
    ''' never the current status letter, so any dependence on the record must come from the hook
    ''' itself.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Considering_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_ModificationRequested", using the same
    ''' Hide/Show/Notspecified rule as the other per-status flags.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_ModificationRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_OfferPlaced". The key wording differs from the
    ''' text "Offered" produced in TuitionApplicant_Status_Formatted, so hook code must test this
    ''' exact key, not the displayed wording.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferPlaced_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferPlaced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_QueuedToSchedule". As with OfferPlaced, the key
    ''' wording differs from the display text "Waiting Schedule", so the hook must test this key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_QueuedToSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_QueuedToSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_RequestedCancellation". It is separate from the
    ''' Cancelled flag, so the hook sees two distinct keys and can hide one while showing the other.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_RequestedCancellation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_TeacherAccepted". Notspecified shows it
    ''' unconditionally, like its siblings.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_TeacherAccepted_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_TeacherAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_ValidationRequired". With no hook decision it is
    ''' visible in every view mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_ValidationRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag under the key "TuitionApplicant_Status_Waiting". That key is shorter than the display
    ''' text "Waiting List", so the hook has to match this exact key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Waiting_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last of the per-status flags, under the key "TuitionApplicant_Status_Progressing". It
    ''' follows the same rule as the others: only Hide or an unknown answer returns False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Progressing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional reference held as a nullable Guid. The attribute gives no MaxLength, unlike the
    ''' string columns.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TuitionApplicant_InterestSource As Guid?
        Get
            ' Design mode returns a fixed parsed Guid and skips the record entirely.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without a record the result is Nothing, which
            ' TuitionApplicant_InterestSource_Visible relies on to hide the field in View mode.
            Return TuitionApplicant_TuitionApplicantLK?.InterestSource
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "InterestSource" and the English text "Interest Source". The
    ''' hook gets the prefixed name "TuitionApplicant_InterestSource", while the language lookup
    ''' uses the bare column name.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_InterestSource", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, View mode hides the field only when the Guid is Nothing. Is Nothing
    ''' is used because a nullable Guid has no blank-string state to compare.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_InterestSource Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date from the record's StartDate, or Nothing when the record is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TuitionApplicant_StartDate As Date?
        Get
            ' CDate converts the literal text using the current culture's parsing rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TuitionApplicant_TuitionApplicantLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Renders the start date for display. A hook that answers True supplies the text. Otherwise
    ''' the date is written as a two-digit day, the abbreviated month name and a two-digit year,
    ''' joined by hyphens. The month name comes from the thread's UI culture, not its formatting
    ''' culture.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("TuitionApplicant_StartDate", result) = True Then Return result

            ' This returns the result variable, not a literal: an empty string unless the hook
            ' call changed it.
            If Me.TuitionApplicant_StartDate Is Nothing Then Return result
            ' A Date? that has a value boxes to its underlying Date, so the custom format string
            ' applies exactly as it would to a plain Date.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_StartDate)
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "StartDate" and the English text "Start Date".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_StartDate", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, View mode hides a missing start date, while other view modes show the
    ''' field even when empty so a value can be seen or entered.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_StartDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column; the attribute caps it at 1000 characters. Design mode returns fixed text,
    ''' otherwise the record's Notes or Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return TuitionApplicant_TuitionApplicantLK?.Notes
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "Notes" and the English text "Notes".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Notes_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_Notes", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property
    ''' <summary>
    ''' Same hook-first rule as the other fields, with a string emptiness test in View mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This = "" test treats Nothing and an empty note alike. A note of
                            ' only spaces is not equal to "", so it stays visible.
                            If Me.TuitionApplicant_Notes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Boolean, so callers never receive Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TuitionApplicant_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The If(..., False) coalesce turns the Boolean? produced by ?. into False when the
            ' record is missing.
            Return If(TuitionApplicant_TuitionApplicantLK?.HireRequired, False)
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "HireRequired" and the English text "Hire Required".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_HireRequired", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so with Notspecified the field is shown even in View
    ''' mode, and a False value counts as something to display rather than as empty.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the record's HireID. There is no coalescing, so absence stays Nothing and
    ''' TuitionApplicant_HireID_Visible can detect it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TuitionApplicant_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.HireID
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "HireID" and the English text "Hire ID".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireID_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_HireID", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
        End Get
    End Property
    ''' <summary>
    ''' Unlike HireRequired, View mode hides this field when HireID is Nothing. For example, a
    ''' record with HireRequired False and no HireID shows the Boolean but hides the ID.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_HireID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column; the attribute caps it at 500 characters. Design mode returns fixed text,
    ''' otherwise the record's value or Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CurrentLevel Value)"
            Return TuitionApplicant_TuitionApplicantLK?.CurrentLevel
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "CurrentLevel" and the English text "Current Level".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_CurrentLevel", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
        End Get
    End Property
    ''' <summary>
    ''' In View mode, the = "" test hides the field for both Nothing and an empty string, as with
    ''' Notes.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_CurrentLevel = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, unlike the other Guid properties in this region.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TuitionApplicant_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing record is coalesced to Guid.Empty, so this getter never returns Nothing.
            Return If(TuitionApplicant_TuitionApplicantLK?.Activity, Guid.Empty)
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "Activity" and the English text "Activity".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Activity_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_Activity", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("Activity", "Activity")
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True. The value can never be Nothing, so there is no empty
    ''' state to hide on, and the Guid.Empty from a missing record is shown like any other value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Activity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the record's TeacherID, or Nothing when the record is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TuitionApplicant_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.TeacherID
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "TeacherID" and the English text "Teacher ID".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherID_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_TeacherID", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, View mode hides the field when TeacherID is Nothing; edit modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_TeacherID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the record's Subject, or Nothing when the record is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TuitionApplicant_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Subject
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "Subject" and the English text "Subject".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subject_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_Subject", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("Subject", "Subject")
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, View mode hides the field when Subject is Nothing; other modes show
    ''' it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_Subject Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the record's ActivityRate. It is not coalesced, unlike Activity, so
    ''' Nothing here means no record or no value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TuitionApplicant_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.ActivityRate
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "ActivityRate" and the English text "Activity Rate".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityRate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityRate", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, View mode hides the field when ActivityRate is Nothing; other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_ActivityRate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the record's Bursary1, or Nothing when the record is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TuitionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Bursary1
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup with the key "Bursary1" and the English text "Bursary 1".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TuitionApplicant_Bursary1", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, View mode hides the field when Bursary1 is Nothing; other view modes
    ''' show it so a value can be picked.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.TuitionApplicant_Bursary1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' --- No user-code, or unknown value
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
