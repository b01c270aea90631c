' Exposes the fields of the teacher linked to a pupil report as read-only values that a view can
' bind to, each with a caption and a visibility flag. Every value is read through the
' null-conditional operator from ReportTeacherID_TeacherLK, so all of them turn into Nothing
' together when no teacher is loaded. Each caption first asks UserGetLabelDsc for a caption set up
' by the user, then falls back to XperiosLanguage. Each visibility flag first asks
' UserCodeCheckVisibility and only uses ViewMode when that answer is Notspecified. In View mode it
' hides fields that hold no value. In design mode the values return fixed placeholders so the
' designer can render without loading any data.
Imports Tortenix.Xperios.Client.Enums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.cpDataFilters
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Parentivity.Core
Imports VelneNor.SDK.Models

Partial Public Class ReportPupilViewModel

#Region "Report Fields"

#Region "TeacherID, Teacher Look up"

#Region "LastObservation"


    ''' <summary>
    ''' Caption for the last-observation field. The getter uses its implicit return variable as the
    ''' working string, so it never needs a separate local.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastObservation_Label As String
        Get
            ' The return variable is reset to "" before being passed to UserGetLabelDsc. A True
            ' result therefore returns "" unless the call itself writes a caption into it.
            ReportTeacherID_LastObservation_Label = ""
            ' A False result means no caption was supplied for this key. In that case the language
            ' lookup with key "LastObservation" and the default text "Last Observation" decides
            ' the caption.
            If UserGetLabelDsc("ReportTeacherID_LastObservation", ReportTeacherID_LastObservation_Label) = False Then
                ReportTeacherID_LastObservation_Label = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Decides whether the last-observation field is shown. The user-code answer always wins: Hide
    ''' gives False and Show gives True, whatever the ViewMode is.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastObservation_Visible As Boolean
        Get
            ' The string passed here is the same key used for the caption, so captions and
            ' visibility for one field are looked up under one name.
            Select Case UserCodeCheckVisibility("ReportTeacherID_LastObservation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Only when user code gives no answer does ViewMode matter. Add, Edit, Remove and
                ' any mode not listed all show the field, and only View can hide it.
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' In View mode an empty field is hidden rather than shown blank. Here
                            ' "empty" means ReportTeacherID_LastObservation Is Nothing.
                            If ReportTeacherID_LastObservation Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' This is reached only when UserCodeCheckVisibility returns a value other than Hide,
            ' Show or Notspecified, because every inner case above returns. Such a value hides the
            ' field.
            Return False
        End Get
    End Property


#End Region

#Region "NINumber"


    ''' <summary>
    ''' The attribute links the property to column NINumber of tblTeacher with a maximum length of
    ''' 20 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property ReportTeacherID_NINumber As String

        Get
            ' Design mode returns a fixed placeholder string, so a designer shows text without a
            ' loaded teacher.
            If Bootstrapper.IsDesignMode Then
                Return "(NINumber Value)"
            End If
            ' The null-conditional read gives Nothing when ReportTeacherID_TeacherLK is Nothing,
            ' rather than throwing.
            Return ReportTeacherID_TeacherLK?.NINumber
        End Get
    End Property


    ''' <summary>
    ''' Caption for NINumber. Both the language key and the fallback text are "NINumber".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_NINumber_Label As String
        Get
            ReportTeacherID_NINumber_Label = ""
            If UserGetLabelDsc("ReportTeacherID_NINumber", ReportTeacherID_NINumber_Label) = False Then
                ReportTeacherID_NINumber_Label = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for NINumber follows the same precedence as the other fields: user code first,
    ''' then ViewMode.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_NINumber")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' In VB, comparing a string with "" is True for both an empty string
                            ' and Nothing. A missing teacher therefore hides this field in View
                            ' mode just as an empty NINumber does.
                            If ReportTeacherID_NINumber = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' This is reached only for a user-code result outside the three handled values, and it
            ' hides the field.
            Return False
        End Get
    End Property


#End Region

#Region "JobRole"


    ''' <summary>
    ''' The job role is a nullable Guid rather than text, so the View-mode check below tests for
    ''' Nothing instead of comparing with "".
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property ReportTeacherID_JobRole As Guid?

        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid value in place of a loaded job role.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The result is Nothing when no teacher lookup is loaded.
            Return ReportTeacherID_TeacherLK?.JobRole
        End Get
    End Property


    ''' <summary>
    ''' Caption for JobRole. It falls back to the language entry "JobRole" with the default text
    ''' "Job Role".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_JobRole_Label As String
        Get
            ReportTeacherID_JobRole_Label = ""
            If UserGetLabelDsc("ReportTeacherID_JobRole", ReportTeacherID_JobRole_Label) = False Then
                ReportTeacherID_JobRole_Label = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Decides JobRole visibility. Hide and Show from user code override ViewMode, and Notspecified
    ''' defers to it.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_JobRole")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' A Guid? with no value compares as Nothing. A missing teacher and a
                            ' teacher without a job role are therefore both hidden in View mode.
                            If ReportTeacherID_JobRole Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "LastObservation1"


    ''' <summary>
    ''' Nullable date of the teacher's "LastObservation1" column in tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property ReportTeacherID_LastObservation1 As Date?

        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal with the current culture's rules. The design-time
                ' placeholder therefore depends on the machine's culture accepting a
                ' day-month-year form with a month name.
                Return CDate("01-Jan-2000")
            End If
            ' This gives Nothing when no teacher is loaded, and the _Formatted and _Visible
            ' properties below both treat that as "no value".
            Return ReportTeacherID_TeacherLK?.LastObservation1
        End Get
    End Property

    ''' <summary>
    ''' Display text for LastObservation1. A user-supplied formatted value takes priority over the
    ''' built-in date format.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastObservation1_Formatted As String
        Get
            ' Starting from "" means that a missing date with no user formatting yields an empty
            ' string, never Nothing.
            ReportTeacherID_LastObservation1_Formatted = ""
            ' When UserGetFormattedValue returns False, the getter falls through to the built-in
            ' format and then ends with the return variable still holding that text.
            If UserGetFormattedValue("ReportTeacherID_LastObservation1", ReportTeacherID_LastObservation1_Formatted) = False Then
                If ReportTeacherID_LastObservation1.HasValue Then
                    ' "{0:dd-MMM-yy}" gives a two-digit day, the abbreviated month name in
                    ' CurrentUICulture, and a two-digit year, joined by hyphens. The month
                    ' abbreviation changes with the user's UI language, not with the data.
                    ReportTeacherID_LastObservation1_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_LastObservation1)
                End If
            Else
                ' When user code supplied a formatted value, it is returned as it stands after the
                ' call, with no date formatting applied.
                Return ReportTeacherID_LastObservation1_Formatted
            End If

        End Get
    End Property


    ''' <summary>
    ''' Caption for LastObservation1. It falls back to the key "LastObservation1" with the default
    ''' text "Last Observation 1".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastObservation1_Label As String
        Get
            ReportTeacherID_LastObservation1_Label = ""
            If UserGetLabelDsc("ReportTeacherID_LastObservation1", ReportTeacherID_LastObservation1_Label) = False Then
                ReportTeacherID_LastObservation1_Label = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for LastObservation1. It is always shown outside View mode unless user code says
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_LastObservation1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' The test uses the raw nullable date, not the formatted text. A user
                            ' formatter that returns text for a missing date does not stop the
                            ' field from being hidden in View mode.
                            If ReportTeacherID_LastObservation1 Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "SafeguardingNotes"


    ''' <summary>
    ''' Text of up to 255 characters taken from the SafeguardingNotes column of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property ReportTeacherID_SafeguardingNotes As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SafeguardingNotes Value)"
            End If
            ' This returns Nothing when no teacher lookup is loaded.
            Return ReportTeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property


    ''' <summary>
    ''' Caption for SafeguardingNotes. It is chosen either by UserGetLabelDsc or by the language
    ''' lookup with the default "Safeguarding Notes".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_SafeguardingNotes_Label As String
        Get
            ReportTeacherID_SafeguardingNotes_Label = ""
            If UserGetLabelDsc("ReportTeacherID_SafeguardingNotes", ReportTeacherID_SafeguardingNotes_Label) = False Then
                ReportTeacherID_SafeguardingNotes_Label = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for SafeguardingNotes: user code first, then ViewMode, with View mode hiding
    ''' empty notes.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_SafeguardingNotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' An empty string and Nothing both count as empty here, because VB
                            ' string equality treats Nothing as "".
                            If ReportTeacherID_SafeguardingNotes = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "ObservationNotes"


    ''' <summary>
    ''' This is the longest text field in this part, at MaxLength 1000, taken from ObservationNotes
    ''' in tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property ReportTeacherID_ObservationNotes As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ObservationNotes Value)"
            End If
            ' The value is passed through from the lookup unchanged. No trimming or truncation
            ' happens here.
            Return ReportTeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property


    ''' <summary>
    ''' Caption for ObservationNotes, with the default text "Observation Notes".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_ObservationNotes_Label As String
        Get
            ReportTeacherID_ObservationNotes_Label = ""
            If UserGetLabelDsc("ReportTeacherID_ObservationNotes", ReportTeacherID_ObservationNotes_Label) = False Then
                ReportTeacherID_ObservationNotes_Label = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for ObservationNotes, with the same precedence and View-mode rule as the other
    ''' text fields.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_ObservationNotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' A note made only of spaces is not equal to "", so it still shows in
                            ' View mode.
                            If ReportTeacherID_ObservationNotes = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "PLIExpires"


    ''' <summary>
    ''' Nullable date from PLIExpires in tblTeacher. It is formatted and hidden exactly like
    ''' LastObservation1.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property ReportTeacherID_PLIExpires As Date?

        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' This gives Nothing when there is no teacher or no expiry date, and the two cases are
            ' not told apart.
            Return ReportTeacherID_TeacherLK?.PLIExpires
        End Get
    End Property

    ''' <summary>
    ''' Display text for PLIExpires. User formatting wins, and otherwise a dd-MMM-yy date in the UI
    ''' culture is used, or "" when there is no date.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_PLIExpires_Formatted As String
        Get
            ReportTeacherID_PLIExpires_Formatted = ""
            If UserGetFormattedValue("ReportTeacherID_PLIExpires", ReportTeacherID_PLIExpires_Formatted) = False Then
                If ReportTeacherID_PLIExpires.HasValue Then
                    ' String.Format receives the nullable date boxed. Because HasValue was checked
                    ' first, the format applies to a real date and never to an empty value.
                    ReportTeacherID_PLIExpires_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_PLIExpires)
                End If
            Else
                ' This path returns whatever user code placed in the return variable, and returns
                ' "" if it placed nothing.
                Return ReportTeacherID_PLIExpires_Formatted
            End If

        End Get
    End Property


    ''' <summary>
    ''' Caption for PLIExpires. Both the key and the fallback text are "PLIExpires".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_PLIExpires_Label As String
        Get
            ReportTeacherID_PLIExpires_Label = ""
            If UserGetLabelDsc("ReportTeacherID_PLIExpires", ReportTeacherID_PLIExpires_Label) = False Then
                ReportTeacherID_PLIExpires_Label = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for PLIExpires. Hide and Show from user code are final, and otherwise only View
    ''' mode can hide it.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_PLIExpires")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' A missing expiry date hides the field in View mode but leaves it
                            ' visible in Add, Edit and Remove.
                            If ReportTeacherID_PLIExpires Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "PLINotes"


    ''' <summary>
    ''' Text of up to 255 characters from PLINotes in tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property ReportTeacherID_PLINotes As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PLINotes Value)"
            End If
            ' This returns Nothing when ReportTeacherID_TeacherLK is Nothing.
            Return ReportTeacherID_TeacherLK?.PLINotes
        End Get
    End Property


    ''' <summary>
    ''' Caption for PLINotes. Its fallback text is the raw key "PLINotes".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_PLINotes_Label As String
        Get
            ReportTeacherID_PLINotes_Label = ""
            If UserGetLabelDsc("ReportTeacherID_PLINotes", ReportTeacherID_PLINotes_Label) = False Then
                ReportTeacherID_PLINotes_Label = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for PLINotes, following the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_PLINotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' For example, in View mode with a loaded teacher whose PLINotes is
                            ' "", this returns False. In Edit mode the same teacher still shows
                            ' the field.
                            If ReportTeacherID_PLINotes = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "EmergencyContactName"


    ''' <summary>
    ''' Text of up to 100 characters from EmergencyContactName in tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property ReportTeacherID_EmergencyContactName As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactName Value)"
            End If
            ' This returns Nothing when no teacher is loaded.
            Return ReportTeacherID_TeacherLK?.EmergencyContactName
        End Get
    End Property


    ''' <summary>
    ''' Caption for EmergencyContactName, with the default text "Emergency Contact Name".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EmergencyContactName_Label As String
        Get
            ReportTeacherID_EmergencyContactName_Label = ""
            If UserGetLabelDsc("ReportTeacherID_EmergencyContactName", ReportTeacherID_EmergencyContactName_Label) = False Then
                ReportTeacherID_EmergencyContactName_Label = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for EmergencyContactName. User code can force it shown even when the value is
    ''' empty in View mode, because Show returns before ViewMode is checked.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EmergencyContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' The View-mode hide rule only runs when user code returned
                            ' Notspecified.
                            If ReportTeacherID_EmergencyContactName = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "EmergencyContactTelNo"


    ''' <summary>
    ''' Text of up to 20 characters from EmergencyContactTelNo in tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property ReportTeacherID_EmergencyContactTelNo As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactTelNo Value)"
            End If
            ' The number is returned as stored. No formatting is applied to telephone numbers
            ' here.
            Return ReportTeacherID_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property


    ''' <summary>
    ''' Caption for EmergencyContactTelNo, with the default text "Emergency Contact Tel No".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EmergencyContactTelNo_Label As String
        Get
            ReportTeacherID_EmergencyContactTelNo_Label = ""
            If UserGetLabelDsc("ReportTeacherID_EmergencyContactTelNo", ReportTeacherID_EmergencyContactTelNo_Label) = False Then
                ReportTeacherID_EmergencyContactTelNo_Label = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for EmergencyContactTelNo, with the same precedence as the other fields.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EmergencyContactTelNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' A Nothing value, whether the number is missing or the teacher is
                            ' missing, compares equal to "" and hides the field in View mode.
                            If ReportTeacherID_EmergencyContactTelNo = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "EmergencyContactEmail"


    ''' <summary>
    ''' Text of up to 100 characters from EmergencyContactEmail in tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property ReportTeacherID_EmergencyContactEmail As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactEmail Value)"
            End If
            ' This returns Nothing when there is no loaded teacher.
            Return ReportTeacherID_TeacherLK?.EmergencyContactEmail
        End Get
    End Property


    ''' <summary>
    ''' Caption for EmergencyContactEmail, with the default text "Emergency Contact Email".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EmergencyContactEmail_Label As String
        Get
            ReportTeacherID_EmergencyContactEmail_Label = ""
            If UserGetLabelDsc("ReportTeacherID_EmergencyContactEmail", ReportTeacherID_EmergencyContactEmail_Label) = False Then
                ReportTeacherID_EmergencyContactEmail_Label = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for EmergencyContactEmail. User-code Hide wins even in Add and Edit modes.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EmergencyContactEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' In View mode an empty email address is hidden, not shown as a blank
                            ' row.
                            If ReportTeacherID_EmergencyContactEmail = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "TeacherID Variables"

#Region "Archive"

    ''' <summary>
    ''' Caption for the archive field. Its key and fallback text are both "Archive".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Archive_Label As String
        Get
            ReportTeacherID_Archive_Label = ""
            If UserGetLabelDsc("ReportTeacherID_Archive", ReportTeacherID_Archive_Label) = False Then
                ReportTeacherID_Archive_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for the archive field. Unlike the value fields, it has no emptiness test.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        ' View mode shows the archive field unconditionally, so with Notspecified
                        ' it is visible in every ViewMode. Only a user-code Hide, or an unexpected
                        ' user-code result, hides it.
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' This is reached only for a user-code result other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property


#End Region

#Region "Title"


    ''' <summary>
    ''' Title is tagged with tblContact rather than tblTeacher, yet it is read from the same teacher
    ''' lookup object as the fields above. MaxLength is 10.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ReportTeacherID_Title As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            ' This returns Nothing when ReportTeacherID_TeacherLK is Nothing.
            Return ReportTeacherID_TeacherLK?.Title
        End Get
    End Property


    ''' <summary>
    ''' Caption for Title. The key and the fallback text are both "Title".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Title_Label As String
        Get
            ReportTeacherID_Title_Label = ""
            If UserGetLabelDsc("ReportTeacherID_Title", ReportTeacherID_Title_Label) = False Then
                ReportTeacherID_Title_Label = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for Title: user code first, then ViewMode.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' An empty title or a missing teacher hides the field in View mode.
                            ' Nothing equals "" under VB string comparison.
                            If ReportTeacherID_Title = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "FirstName"


    ''' <summary>
    ''' Text of up to 30 characters from FirstName in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ReportTeacherID_FirstName As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            ' This is read from the same teacher lookup, so it is Nothing when no teacher is
            ' loaded.
            Return ReportTeacherID_TeacherLK?.FirstName
        End Get
    End Property


    ''' <summary>
    ''' Caption for FirstName, with the default text "First Name".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_FirstName_Label As String
        Get
            ReportTeacherID_FirstName_Label = ""
            If UserGetLabelDsc("ReportTeacherID_FirstName", ReportTeacherID_FirstName_Label) = False Then
                ReportTeacherID_FirstName_Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for FirstName. Outside View mode it shows whenever user code does not say Hide.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' In View mode, a teacher with no first name hides the field.
                            If ReportTeacherID_FirstName = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "LastName"


    ''' <summary>
    ''' Text of up to 30 characters from LastName in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ReportTeacherID_LastName As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' This returns Nothing when no teacher lookup is present.
            Return ReportTeacherID_TeacherLK?.LastName
        End Get
    End Property


    ''' <summary>
    ''' Caption for LastName, with the default text "Last Name".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastName_Label As String
        Get
            ReportTeacherID_LastName_Label = ""
            If UserGetLabelDsc("ReportTeacherID_LastName", ReportTeacherID_LastName_Label) = False Then
                ReportTeacherID_LastName_Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for LastName, with the same precedence as FirstName.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' The View-mode emptiness test uses the live lookup value, so the
                            ' result changes whenever ReportTeacherID_TeacherLK changes.
                            If ReportTeacherID_LastName = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Email"


    ''' <summary>
    ''' Text of up to 100 characters from Email in tblContact. It is kept separate from WorkEmail
    ''' below.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ReportTeacherID_Email As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' This returns Nothing when no teacher is loaded.
            Return ReportTeacherID_TeacherLK?.Email
        End Get
    End Property


    ''' <summary>
    ''' Caption for Email. The key and the fallback text are both "Email".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Email_Label As String
        Get
            ReportTeacherID_Email_Label = ""
            If UserGetLabelDsc("ReportTeacherID_Email", ReportTeacherID_Email_Label) = False Then
                ReportTeacherID_Email_Label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for Email: user code decides first, and otherwise only View mode with an empty
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' Only the personal Email value is tested here. WorkEmail is checked
                            ' by its own property.
                            If ReportTeacherID_Email = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "WorkEmail"


    ''' <summary>
    ''' Text of up to 100 characters from WorkEmail in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ReportTeacherID_WorkEmail As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            ' This returns Nothing when ReportTeacherID_TeacherLK is Nothing.
            Return ReportTeacherID_TeacherLK?.WorkEmail
        End Get
    End Property


    ''' <summary>
    ''' Caption for WorkEmail, with the default text "Work Email".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_WorkEmail_Label As String
        Get
            ReportTeacherID_WorkEmail_Label = ""
            If UserGetLabelDsc("ReportTeacherID_WorkEmail", ReportTeacherID_WorkEmail_Label) = False Then
                ReportTeacherID_WorkEmail_Label = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for WorkEmail, with the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_WorkEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' An empty work email hides the field in View mode, independent of
                            ' whether Email has a value.
                            If ReportTeacherID_WorkEmail = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Mobile1"


    ''' <summary>
    ''' Text of up to 20 characters from Mobile1 in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ReportTeacherID_Mobile1 As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            ' The value is returned as stored, or Nothing when there is no teacher.
            Return ReportTeacherID_TeacherLK?.Mobile1
        End Get
    End Property


    ''' <summary>
    ''' Caption for Mobile1, with the default text "Mobile 1".
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Mobile1_Label As String
        Get
            ReportTeacherID_Mobile1_Label = ""
            If UserGetLabelDsc("ReportTeacherID_Mobile1", ReportTeacherID_Mobile1_Label) = False Then
                ReportTeacherID_Mobile1_Label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for Mobile1. Hide and Show from user code are final.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' Under Notspecified in View mode, an empty or missing mobile number
                            ' returns False.
                            If ReportTeacherID_Mobile1 = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "AddressLine1"


    ''' <summary>
    ''' Text of up to 50 characters from AddressLine1 in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ReportTeacherID_AddressLine1 As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            ' This returns Nothing when the teacher lookup is not loaded.
            Return ReportTeacherID_TeacherLK?.AddressLine1
        End Get
    End Property


    Public ReadOnly Property ReportTeacherID_AddressLine1_Label As String
        Get
            ReportTeacherID_AddressLine1_Label = ""
            If UserGetLabelDsc("ReportTeacherID_AddressLine1", ReportTeacherID_AddressLine1_Label) = False Then
                ReportTeacherID_AddressLine1_Label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for AddressLine1, with the same precedence as the other contact fields.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Add
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Remove
                            Return True
                        Case ViewModeEnum.View
                            ' Address lines are tested one at a time. An empty first line hides
                            ' only this field in View mode.
                            If ReportTeacherID_AddressLine1 = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "AddressLine2"


    ''' <summary>
    ''' Text of up to 50 characters from AddressLine2 in tblContact, read like the other contact
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ReportTeacherID_AddressLine2 As String

        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed placeholder is returned instead of a lookup value.
                Return "(AddressLine2 Value)"
            End If
            ' This returns Nothing when ReportTeacherID_TeacherLK is Nothing.
            Return ReportTeacherID_TeacherLK?.AddressLine2
        End Get
    End Property


    ''' <summary>
    ''' Caption for AddressLine2, resolved in the same two steps as every other caption in this
    ''' class.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_AddressLine2_Label As String
        Get
            ReportTeacherID_AddressLine2_Label = ""
            ' A True result from UserGetLabelDsc keeps the return variable as it stands after the
            ' call, which stays "" unless the call wrote a caption into it.
            If UserGetLabelDsc("ReportTeacherID_AddressLine2", ReportTeacherID_AddressLine2_Label) = False Then
                ReportTeacherID_AddressLine2_Label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

End Class
