' Exposes the fields of the exam session record in ExamSession_ExamSessionLK as read-only,
' display-ready properties, each field having a value, a label and a visibility flag, plus a
' formatted text for the status code and the two dates. Every value getter first checks design
' mode and returns a fixed placeholder. Otherwise it reads the record through a null-conditional
' access, so a missing record gives Nothing, False, Guid.Empty or Date.MinValue. Labels and
' formatted values first offer a field key to an override hook and build their own text only when
' the hook returns False. Visibility asks UserCodeCheckVisibility first; only when that answers
' Notspecified do ViewMode and, for text, nullable and date fields, the value itself decide.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel


#Region "LK - tblExamSession"

#Region "ExamSession : MinimumRequirements"

    ''' <summary>
    ''' The override hook receives the prefixed key "ExamSession_MinimumRequirements", while the
    ''' language lookup below receives only the bare field name. The same key split is used for
    ''' every label in this file.
    ''' </summary>
    Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
        Get
            ' result starts empty. If UserGetLabelDsc returns False, the fallback below overwrites
            ' it. If the hook returns True, whatever it left in result is returned unchanged, even
            ' an empty string.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_MinimumRequirements", result) Then
                ' GetLanguageString takes a language key and a default English text. For example,
                ' with no override the label comes from the entry "MinimumRequirements", or from
                ' "Minimum Requirements" when that entry yields nothing else.
                result = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_MinimumRequirements_Visible As Boolean
        Get
            ' The hook's answer wins. Hide and Show decide outright, and only Notspecified lets
            ' the view mode and the value decide.
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_MinimumRequirements")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty value hides the field. Any other ViewMode
                            ' shows it whatever its content.
                            If ExamSession_MinimumRequirements = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any result outside Hide, Show and Notspecified hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : Instructions"

    ''' <summary>
    ''' The attribute ties this property to table tblExamSession, column Instructions, with a
    ''' MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Instructions As String
        Get
            ' The design-mode check comes before any record access, so a designer surface shows
            ' this sample text and the record is not read.
            If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
            ' The null-conditional access yields Nothing when ExamSession_ExamSessionLK is
            ' Nothing, so a missing record gives Nothing instead of an exception.
            Return ExamSession_ExamSessionLK?.Instructions
        End Get
    End Property

    Public ReadOnly Property ExamSession_Instructions_Label As String
        Get
            Dim result As String = ""
            ' Same two-step lookup as every label in this file: hook key
            ' "ExamSession_Instructions", then language key "Instructions" with default text
            ' "Instructions".
            If Not UserGetLabelDsc("ExamSession_Instructions", result) Then
                result = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_Instructions_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_Instructions")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "". So with no record
                            ' loaded the value is Nothing, Nothing = "" is True, and the field is
                            ' hidden in View mode, the same as for an empty text.
                            If ExamSession_Instructions = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : LedgerCode"

    ''' <summary>
    ''' The property is non-nullable; a missing record is represented by the fallback below, not by
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblExamSession", "LedgerCode")>
    Public ReadOnly Property ExamSession_LedgerCode As System.Guid
        Get
            ' Design mode returns a fixed Guid parsed from a literal on each call, so bindings get
            ' a value without a record.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. access gives Nothing when no record is loaded, and If(..., Guid.Empty)
            ' replaces that Nothing with Guid.Empty so the property type can stay a plain Guid.
            Return If(ExamSession_ExamSessionLK?.LedgerCode, System.Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSession_LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_LedgerCode_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_LedgerCode")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so the Guid value is never inspected.
                    ' With Notspecified the field shows in every ViewMode, including View with no
                    ' record loaded.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : ExamSessionStatus"

    ''' <summary>
    ''' MaxLength 1 marks this column as a single-character code; the formatted property below maps
    ''' it to text.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
    Public ReadOnly Property ExamSession_ExamSessionStatus As String
        Get
            ' Design mode returns "L", so the formatted property shows "Live" on a designer
            ' surface.
            If Bootstrapper.IsDesignMode Then Return "L"
            Return ExamSession_ExamSessionLK?.ExamSessionStatus
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The formatting hook runs first. When it returns False, the code is mapped below and
            ' the getter returns from inside the Select. FormattedValue is therefore returned only
            ' when the hook returned True.
            If Not UserGetFormattedValue("ExamSession_ExamSessionStatus", FormattedValue) Then
                Select Case ExamSession_ExamSessionStatus
                    ' Case Nothing uses VB string equality, where Nothing equals "". A missing
                    ' record and an empty code both land here and display as "".
                    Case Nothing : Return ""
                    Case "L" : Return "Live"
                    ' Only "L" and "P" have display text. For example, a stored "X" falls through
                    ' to Case Else and shows as blank.
                    Case "P" : Return "Pending"
                    Case Else : Return ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionStatus", result) Then
                ' Hook key "ExamSession_ExamSessionStatus"; fallback language key
                ' "ExamSessionStatus" with default "Exam Session Status".
                result = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' This tests the raw code, not the formatted text. A code such as "X"
                            ' is non-empty, so it keeps the field visible in View mode even though
                            ' its formatted text is blank.
                            If ExamSession_ExamSessionStatus = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Live choice of the status, under its own hook key. With Notspecified the
    ''' choice is always shown, since neither ViewMode nor the current value is consulted.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Live_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Live")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Pending_Visible As Boolean
        Get
            ' Same rule as the Live choice, keyed "ExamSession_ExamSessionStatus_Pending". The
            ' hook can hide either choice without affecting the other.
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Pending")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : ExamBoard"

    ''' <summary>
    ''' The attribute names column ExamBoard of tblExamSession; no MaxLength is given for Guid
    ''' columns.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamBoard")>
    Public ReadOnly Property ExamSession_ExamBoard As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing record yields Guid.Empty, the same fallback as the other non-nullable Guid
            ' fields.
            Return If(ExamSession_ExamSessionLK?.ExamBoard, System.Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamBoard_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamBoard", result) Then
                result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamBoard_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_ExamBoard")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With Notspecified the field shows in every ViewMode whatever the Guid holds,
                    ' as for LedgerCode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : VATCode"

    <VSEditor("tblExamSession", "VATCode")>
    Public ReadOnly Property ExamSession_VATCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' As with ExamBoard and LedgerCode, the null-conditional access plus If() maps a
            ' missing record to Guid.Empty.
            Return If(ExamSession_ExamSessionLK?.VATCode, System.Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSession_VATCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_VATCode", result) Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_VATCode_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_VATCode")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With Notspecified the field shows in every ViewMode, whatever the Guid
                    ' holds.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : AdditionalInformationForm"

    ''' <summary>
    ''' Unlike the other Guid fields this property is nullable, so "no form" can be told apart from
    ''' any Guid value.
    ''' </summary>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm As System.Guid?
        Get
            ' The parsed Guid widens implicitly to the Guid? return type.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No fallback is applied. A missing record, or a record whose form reference is
            ' Nothing, both give Nothing here.
            Return ExamSession_ExamSessionLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_AdditionalInformationForm", result) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Is Nothing is used because the value is a nullable Guid. In View
                            ' mode the field is hidden only when no form is set, and any set Guid
                            ' keeps it visible.
                            If ExamSession_AdditionalInformationForm Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : OpenDate"

    <VSEditor("tblExamSession", "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate As Date
        Get
            ' CDate parses the literal using the current culture's date rules, giving the designer
            ' a fixed sample date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing record yields Date.MinValue, which the Visible getter below treats as "no
            ' date".
            Return If(ExamSession_ExamSessionLK?.OpenDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("ExamSession_OpenDate", FormattedValue) Then
                ' The pattern gives a two-digit day, the culture's abbreviated month name and a
                ' two-digit year, joined by hyphens. Month names come from CurrentUICulture, not
                ' CurrentCulture. Date.MinValue has no special case here, so a missing date is
                ' still formatted as a date.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_OpenDate)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_OpenDate", result) Then
                result = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_OpenDate")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Hidden in View mode exactly when the value equals Date.MinValue,
                            ' that is, when no record is loaded or the stored date is the minimum
                            ' date.
                            If ExamSession_OpenDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : CloseDate"

    <VSEditor("tblExamSession", "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate As Date
        Get
            ' Same design-mode sample as OpenDate. No code here relates CloseDate to OpenDate;
            ' each is read and formatted on its own.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If(ExamSession_ExamSessionLK?.CloseDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("ExamSession_CloseDate", FormattedValue) Then
                ' Same culture-dependent dd-MMM-yy pattern as OpenDate, so both dates render alike
                ' under one UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_CloseDate)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_CloseDate", result) Then
                result = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_CloseDate")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' As with OpenDate, Date.MinValue is the marker that hides the field
                            ' in View mode.
                            If ExamSession_CloseDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestSubject"

    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject As Boolean
        Get
            ' Flags return False in design mode and, through the If() below, when no record is
            ' loaded. A missing record therefore reads the same as a cleared flag.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ExamSession_ExamSessionLK?.RequestSubject, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestSubject_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestSubject", result) Then
                result = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestSubject_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestSubject")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Boolean flags are never hidden for their value. With Notspecified they show
                    ' in every ViewMode, whether True or False.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestGrade"

    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional access lifts the flag to a nullable Boolean, and If(..., False)
            ' turns the missing-record case back into False.
            Return If(ExamSession_ExamSessionLK?.RequestGrade, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestGrade_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestGrade", result) Then
                ' Traced for this field: the hook is asked for "ExamSession_RequestGrade"; if it
                ' declines, GetLanguageString receives "RequestGrade" with default "Request
                ' Grade".
                result = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestGrade_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestGrade")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestTimeSlot"

    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same fallback as the other Request flags: no record loaded gives False.
            Return If(ExamSession_ExamSessionLK?.RequestTimeSlot, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTimeSlot", result) Then
                result = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With Notspecified the field is shown in every ViewMode, like the other
                    ' flags.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestUnavailableDates"

    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Returns False both for a cleared flag and for a missing record; callers cannot tell
            ' these apart from this property.
            Return If(ExamSession_ExamSessionLK?.RequestUnavailableDates, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestUnavailableDates", result) Then
                result = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only the hook can hide this flag; with Notspecified it is always shown.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestTeacherPermission"

    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same False fallback for a missing record as the other Request flags.
            Return If(ExamSession_ExamSessionLK?.RequestTeacherPermission, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherPermission", result) Then
                result = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Visibility ignores the flag's value, so a False permission flag is still
                    ' shown in View mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestPrerequisite"

    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing record gives False, the same as a cleared flag.
            Return If(ExamSession_ExamSessionLK?.RequestPrerequisite, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisite", result) Then
                result = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With Notspecified the flag shows in every ViewMode, whatever its value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : PrerequisiteQuestion"

    ''' <summary>
    ''' The attribute ties this property to column PrerequisiteQuestion of tblExamSession with a
    ''' MaxLength of 1000.
    ''' </summary>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PrerequisiteQuestion Value)"
            ' The text is returned as stored. A missing record gives Nothing, which the Visible
            ' getter treats as empty.
            Return ExamSession_ExamSessionLK?.PrerequisiteQuestion
        End Get
    End Property

    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_PrerequisiteQuestion", result) Then
                result = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Visibility depends only on this text and the hook;
                            ' ExamSession_RequestPrerequisite is not consulted. For example, a
                            ' question text remains visible in View mode even when that flag is
                            ' False.
                            If ExamSession_PrerequisiteQuestion = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestPrerequisiteDate"

    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same False fallback for a missing record as the other flags.
            Return If(ExamSession_ExamSessionLK?.RequestPrerequisiteDate, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", result) Then
                result = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With Notspecified the flag shows in every ViewMode, regardless of its value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : ImageExists"

    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The value comes from the record's ImageExists column; nothing here inspects any
            ' image.
            Return If(ExamSession_ExamSessionLK?.ImageExists, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_ImageExists_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_ImageExists", result) Then
                result = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_ImageExists_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_ImageExists")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With Notspecified the flag shows in every ViewMode, True or False.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : Tags"

    ''' <summary>
    ''' Tags has the largest limit after Instructions, a MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ExamSession_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Tags is returned as one raw string; nothing here splits, trims or validates it.
            Return ExamSession_ExamSessionLK?.Tags
        End Get
    End Property

    Public ReadOnly Property ExamSession_Tags_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_Tags", result) Then
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_Tags_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_Tags")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Only Nothing or "" hide the field in View mode. For example, a tags
                            ' value of two spaces is not equal to "", so the field stays visible.
                            If ExamSession_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ExamSession : RequestTeacherText"

    ''' <summary>
    ''' The attribute ties this property to column RequestTeacherText with a MaxLength of 1000,
    ''' matching PrerequisiteQuestion.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherText", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_RequestTeacherText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestTeacherText Value)"
            ' A missing record gives Nothing, which VB string equality treats as "" in the Visible
            ' check below.
            Return ExamSession_ExamSessionLK?.RequestTeacherText
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherText", result) Then
                result = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherText_Visible As Boolean
        Get
            Dim UserCodeResult = Me.UserCodeCheckVisibility("ExamSession_RequestTeacherText")
            Select Case UserCodeResult
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Only this text and the hook decide visibility;
                            ' ExamSession_RequestTeacherPermission is not checked. A non-empty
                            ' text therefore shows in View mode even when that flag is False.
                            If ExamSession_RequestTeacherText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region


#End Region

End Class
