' Exposes read-only display properties for the tuition-applicant record held by
' ProgressedFrom_TuitionApplicantLK, reading each value through null-conditional access. Each
' field region pairs a value getter, which returns a fixed placeholder under
' Bootstrapper.IsDesignMode, with a Label getter that tries UserGetLabelDsc before
' XperiosLanguage, sometimes a Formatted getter that tries UserGetFormattedValue first, and a
' Visible getter. Visible getters pass a literal key to UserCodeCheckVisibility: Hide and Show
' decide at once, while Notspecified falls to ViewMode and, outside Edit and Create, mostly to
' whether the value is present. Status regions hold only a Visible flag, and nothing is cached, so
' each read recomputes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.TortenixCoreEnums
Imports System.IO.Compression
Imports System.IO
Imports System.Net.Mail

Partial Public Class TuitionApplicantViewModel

#Region "Dynamic View code "

#Region "ProgressedFrom_Status_OfferDeclined"

    ''' <summary>
    ''' Status flags have no value getter, so their visibility is decided by UserCodeCheckVisibility
    ''' alone, and ViewMode plays no part.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            ' The lookup key is this string literal, not the property's own name, so renaming the
            ' property leaves the key unchanged.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified maps to True here, so a status flag with no rule set is shown by
                ' default; of the named values only Hide hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Case Else is empty, so any other enum value leaves the Select and reaches the
                ' final Return False.
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_Evaluating"

    Public ReadOnly Property ProgressedFrom_Status_Evaluating_Visible As Boolean
        Get
            ' Example: a Hide result returns False and a Notspecified result returns True, because
            ' status flags have no value to check as a fallback.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_Considering"

    Public ReadOnly Property ProgressedFrom_Status_Considering_Visible As Boolean
        Get
            ' A result other than Hide, Show or Notspecified makes Considering invisible through
            ' the fall-through to Return False.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_ModificationRequested"

    Public ReadOnly Property ProgressedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            ' Each status key repeats its region name exactly. A flag copied from this one needs
            ' its literal changed too, or it would be answered by this key's rule.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_OfferPlaced"

    Public ReadOnly Property ProgressedFrom_Status_OfferPlaced_Visible As Boolean
        Get
            ' OfferPlaced uses the same Hide/Show/Notspecified mapping, so it is visible when no
            ' rule is set.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_OfferPlaced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_QueuedToSchedule"

    ''' <summary>
    ''' Like the other status flags, this getter reads nothing from
    ''' ProgressedFrom_TuitionApplicantLK, so it can return True even when that lookup is Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_QueuedToSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_QueuedToSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_RequestedCancellation"

    Public ReadOnly Property ProgressedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            ' Both Show and Notspecified return True for RequestedCancellation; only an explicit
            ' Hide, or an unnamed value, gives False.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_TeacherAccepted"

    Public ReadOnly Property ProgressedFrom_Status_TeacherAccepted_Visible As Boolean
        Get
            ' The TeacherAccepted key follows the same ProgressedFrom_Status_ prefix as its
            ' neighbours.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_TeacherAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_ValidationRequired"

    Public ReadOnly Property ProgressedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_Waiting"

    ''' <summary>
    ''' Waiting is mapped identically to the other status flags, with no dependence on ViewMode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Status_Progressing"

    ''' <summary>
    ''' Last status flag. The field regions below add a ViewMode and value check under Notspecified,
    ''' which these flags lack.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_InterestSource"

    ''' <summary>
    ''' The attribute names the table and column. Guid? lets an absent lookup surface as Nothing,
    ''' which the Visible getter tests.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property ProgressedFrom_InterestSource As Guid?
        Get
            ' Design mode returns a parsed placeholder without touching
            ' ProgressedFrom_TuitionApplicantLK. The placeholder is not Nothing, so the Visible
            ' getter's Nothing test passes at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. yields Nothing instead of throwing when ProgressedFrom_TuitionApplicantLK is
            ' Nothing.
            Return ProgressedFrom_TuitionApplicantLK?.InterestSource
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InterestSource_Label As String
        Get
            ' l starts empty. If UserGetLabelDsc reports True, l is returned as the call left it.
            Dim l As String = ""

            ' When no user label is supplied, the text comes from XperiosLanguage under key
            ' "InterestSource", with "Interest Source" passed as the default text.
            If UserGetLabelDsc("ProgressedFrom_InterestSource", l) = False Then
                l = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InterestSource_Visible As Boolean
        Get
            ' Field visibility has a second stage. Hide and Show still decide outright, but
            ' Notspecified defers first to ViewMode and then to the value.
            Select Case UserCodeCheckVisibility("ProgressedFrom_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Edit or Create the field is shown whatever its value. Any other ViewMode
                    ' leaves this inner Select without returning and moves on to the presence
                    ' test.
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Outside Edit and Create, Notspecified with a Nothing InterestSource returns
                    ' False, and any Guid returns True.
                    If ProgressedFrom_InterestSource Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than the three named
            ' ones; every named case returns earlier.
            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_StartDate"

    ''' <summary>
    ''' DateTime? mapping; an absent lookup gives Nothing, which both the Formatted and Visible
    ''' getters test before use.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property ProgressedFrom_StartDate As DateTime?
        Get
            ' The design-time sample date is parsed by CDate, and the lookup is never read in that
            ' mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ProgressedFrom_TuitionApplicantLK?.StartDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Formatted As String
        Get
            Dim l As String = ""

            ' UserGetFormattedValue gets the first chance to format. When it reports True, l is
            ' returned as the call left it, starting from empty.
            If UserGetFormattedValue("ProgressedFrom_StartDate", l) = False Then
                ' A Nothing date leaves l empty, so the getter returns an empty string rather than
                ' formatting Nothing.
                If ProgressedFrom_StartDate IsNot Nothing Then
                    ' dd-MMM-yy gives a two-digit day, the UI culture's abbreviated month name and
                    ' a two-digit year, joined by hyphens. CurrentUICulture is passed explicitly,
                    ' unlike the currency getters below, which rely on the thread's
                    ' CurrentCulture.
                    l = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_StartDate)
                End If
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Label As String
        Get
            Dim l As String = ""

            ' Label key StartDate, with "Start Date" as the default text.
            If UserGetLabelDsc("ProgressedFrom_StartDate", l) = False Then
                l = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Edit and Create show StartDate even when it is Nothing.
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Outside those modes a Nothing date hides the field. ProgressedFrom_StartDate
                    ' is read again here, so the lookup is evaluated once more per call.
                    If ProgressedFrom_StartDate Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Notes"

    ''' <summary>
    ''' The attribute also carries a MaxLength of 1000 alongside the table and column names.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_Notes As String
        Get
            ' The design-time text is not empty, so Notes passes the emptiness test in its Visible
            ' getter at design time.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Returns Nothing, not an empty string, when the lookup is Nothing.
            Return ProgressedFrom_TuitionApplicantLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Notes_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Notes", l) = False Then
                l = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' VB's string = treats Nothing as equal to "", so this one test hides both a
                    ' missing lookup and a blank note outside Edit and Create.
                    If ProgressedFrom_Notes = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_HireRequired"

    ''' <summary>
    ''' Non-nullable Boolean, so callers always receive True or False and never Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property ProgressedFrom_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If(..., False) turns a Nothing from the null-conditional chain into False, so a
            ' missing lookup reads the same as a stored False.
            Return If(ProgressedFrom_TuitionApplicantLK?.HireRequired, False)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_HireRequired_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_HireRequired", l) = False Then
                l = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Edit and Create return True, and so does the line after this Select. Under
                    ' Notspecified the flag is therefore shown in every ViewMode, whether
                    ' HireRequired is True or False.
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' There is no presence test, because a Boolean has no Nothing state here; a
                    ' False value is still displayed.
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_HireID"

    ''' <summary>
    ''' Guid? like InterestSource; Nothing when ProgressedFrom_TuitionApplicantLK is Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property ProgressedFrom_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_TuitionApplicantLK?.HireID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_HireID_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_HireID", l) = False Then
                ' Label key HireID, with "Hire ID" as the default text.
                l = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Example: with Notspecified and a ViewMode other than Edit or Create, a
                    ' Nothing HireID gives False and any Guid gives True.
                    If ProgressedFrom_HireID Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_CurrentLevel"

    ''' <summary>
    ''' Text column with a MaxLength of 500 in its attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property ProgressedFrom_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CurrentLevel Value)"
            ' Nothing when the lookup is Nothing. The Visible getter's = "" test treats that the
            ' same as blank text.
            Return ProgressedFrom_TuitionApplicantLK?.CurrentLevel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_CurrentLevel_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_CurrentLevel", l) = False Then
                l = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Outside Edit and Create, hides CurrentLevel when it is Nothing or an empty
                    ' string.
                    If ProgressedFrom_CurrentLevel = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Activity"

    ''' <summary>
    ''' Non-nullable Guid, unlike the other Guid fields in this file, so this getter has no Nothing
    ''' result.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property ProgressedFrom_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup yields Guid.Empty through the coalescing If, so callers get a Guid
            ' in every case.
            Return If(ProgressedFrom_TuitionApplicantLK?.Activity, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Activity_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Activity", l) = False Then
                l = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Activity has no presence test. Under Notspecified it is shown in every
                    ' ViewMode, including when the getter fell back to Guid.Empty.
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_TeacherID"

    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property ProgressedFrom_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup is absent, which the Visible getter uses to hide the field
            ' outside Edit and Create.
            Return ProgressedFrom_TuitionApplicantLK?.TeacherID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TeacherID_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_TeacherID", l) = False Then
                l = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Outside Edit and Create, TeacherID is hidden only when no Guid comes back.
                    If ProgressedFrom_TeacherID Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Subject"

    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property ProgressedFrom_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid? read straight through the lookup; no fallback value is substituted.
            Return ProgressedFrom_TuitionApplicantLK?.Subject
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Subject_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Subject", l) = False Then
                l = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Same presence rule as TeacherID: Nothing hides Subject outside Edit and
                    ' Create, and any Guid shows it.
                    If ProgressedFrom_Subject Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_ActivityRate"

    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property ProgressedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when ProgressedFrom_TuitionApplicantLK is Nothing.
            Return ProgressedFrom_TuitionApplicantLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityRate_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_ActivityRate", l) = False Then
                l = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' ActivityRate is hidden outside Edit and Create when the lookup returns no
                    ' Guid.
                    If ProgressedFrom_ActivityRate Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Bursary1"

    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid? mapping for the first bursary; its amount is held separately in Bursary1Amt
            ' below.
            Return ProgressedFrom_TuitionApplicantLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Bursary1", l) = False Then
                l = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Bursary1 and Bursary1Amt are tested independently, so one can be shown while
                    ' the other is hidden.
                    If ProgressedFrom_Bursary1 Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Bursary1Amt"

    ''' <summary>
    ''' Decimal and non-nullable, so the Visible getter's emptiness test is a comparison with zero
    ''' rather than with Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
        Get
            ' The design-mode value 1 is non-zero, so it passes the Visible getter's zero test.
            If Bootstrapper.IsDesignMode Then Return 1
            ' 0D replaces a Nothing from the chain, so a missing lookup reads as a zero amount.
            Return If(ProgressedFrom_TuitionApplicantLK?.Bursary1Amt, 0D)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
        Get
            Dim l As String = ""

            If UserGetFormattedValue("ProgressedFrom_Bursary1Amt", l) = False Then
                ' "{0:c}" with no provider uses the thread's CurrentCulture; under an
                ' English-style culture with two currency decimals, 1250.5 becomes the currency
                ' symbol followed by 1,250.50. A zero amount is formatted as well rather than left
                ' blank.
                l = String.Format("{0:c}", ProgressedFrom_Bursary1Amt)
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Bursary1Amt", l) = False Then
                ' Label key Bursary1Amt, with "Bursary 1 Amt" as the default text.
                l = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Example: outside Edit and Create, an amount of 0 returns False and 0.01
                    ' returns True. A stored zero and a missing lookup both read as 0 here and
                    ' cannot be told apart.
                    If ProgressedFrom_Bursary1Amt = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Bursary2"

    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid? for the second bursary; Nothing when the lookup is Nothing.
            Return ProgressedFrom_TuitionApplicantLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Bursary2", l) = False Then
                l = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Outside Edit and Create, Bursary2 is hidden when Nothing, regardless of
                    ' Bursary2Amt.
                    If ProgressedFrom_Bursary2 Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Bursary2Amt"

    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' As with Bursary1Amt, a Nothing from the chain becomes 0D.
            Return If(ProgressedFrom_TuitionApplicantLK?.Bursary2Amt, 0D)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
        Get
            Dim l As String = ""

            If UserGetFormattedValue("ProgressedFrom_Bursary2Amt", l) = False Then
                ' Currency text follows the thread's CurrentCulture, not the CurrentUICulture used
                ' for StartDate, so the two can differ when the two cultures differ.
                l = String.Format("{0:c}", ProgressedFrom_Bursary2Amt)
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Bursary2Amt", l) = False Then
                l = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' A zero Bursary2Amt hides the field outside Edit and Create. Negative amounts
                    ' are non-zero and stay visible.
                    If ProgressedFrom_Bursary2Amt = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_Remission"

    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property ProgressedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid? read through the lookup, with Nothing when it is absent.
            Return ProgressedFrom_TuitionApplicantLK?.Remission
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Remission_Label As String
        Get
            Dim l As String = ""

            If UserGetLabelDsc("ProgressedFrom_Remission", l) = False Then
                l = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CommandMode.Edit
                            Return True
                        Case TortenixCoreEnums.CommandMode.Create
                            Return True
                    End Select
                    ' Outside Edit and Create, a Nothing Remission hides the field and any Guid
                    ' shows it.
                    If ProgressedFrom_Remission Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select

            ' Reached only for a UserCodeCheckVisibility result outside Hide, Show and
            ' Notspecified.
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
