' Exposes read-only, display-ready fields taken from the linked record in
' ProgressedFrom_GroupMemberLK, so a view can show where a group member progressed from. Each raw
' value property reads one field of that record and returns Nothing when no record is linked.
' Label and Visible companions accompany each field, and the status and date fields also have
' Formatted ones. Every companion asks a user hook first (UserGetFormattedValue, UserGetLabelDsc
' or UserCodeCheckVisibility) and falls back to built-in behaviour only when the hook declines or
' answers Auto. Nothing is cached, so every get recomputes from the current record, the hooks and
' ViewMode.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region "Properties"

    ''' <summary>
    ''' Display text for the status code. When the hook does not supply text, each single-letter
    ''' code maps to a fixed English description: "W" gives "Waiting List" and "Z" gives
    ''' "Progressing". An unrecognised code or Nothing gives "". These descriptions do not go
    ''' through XperiosLanguage, unlike the labels in this class.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Formatted() As String
        Get
            Dim strValue As String = ""
            ' A True return means the hook supplied the text, and strValue is returned exactly as
            ' it stands after the call. The built-in mapping below is skipped entirely in that
            ' case.
            If Not Me.UserGetFormattedValue("ProgressedFrom_Status", strValue) Then
                ' Nothing gets the same "" result as an unknown code, so callers only ever see a
                ' description or an empty string.
                If ProgressedFrom_Status Is Nothing Then
                    strValue = ""
                Else
                    ' Codes are compared as strings under the project's Option Compare setting.
                    ' With the default Binary compare, a lowercase "a" does not match "A" and
                    ' falls to Case Else.
                    Select Case ProgressedFrom_Status
                        Case "A" : strValue = "Active"
                        Case "C" : strValue = "Cancelled Application"
                        Case "D" : strValue = "Offer Declined"
                        Case "E" : strValue = "Evaluating"
                        Case "M" : strValue = "Modification Requested"
                        Case "O" : strValue = "Offered"
                        Case "R" : strValue = "Requested Cancellation"
                        Case "S" : strValue = "Submitted For Audition"
                        Case "V" : strValue = "Validation Required"
                        Case "W" : strValue = "Waiting List"
                        Case "Z" : strValue = "Progressing"
                        ' Any code added elsewhere must also get a Case here, or it will display
                        ' as blank.
                        Case Else : strValue = ""
                    End Select
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Label text for the status field. When the hook declines, the label is looked up by the key
    ''' "Status" through XperiosLanguage, with "Status" as the default text. Every other Label
    ''' property in this class follows this pattern with its own key and default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Status", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Field-level visibility. Hide and Show from the hook are final. Auto depends on the view
    ''' mode: in Read mode the field appears only when a status is present, and in any other mode it
    ''' always appears so it can be seen while editing. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In VB string comparison Nothing equals "", so a missing linked record or
                        ' a null status both hide the field in Read mode. For example, a status of
                        ' "O" in Read mode returns True.
                        If ProgressedFrom_Status = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than Hide, Show or Auto hides the field, which keeps this
                ' getter safe if new values are added to the enum.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of each individual status option, asked under its own hook key. Unlike the
    ''' field-level properties, Auto here always shows the option, whatever the view mode and
    ''' whatever the current status. The ten properties that follow use the same pattern, so one
    ''' option can be hidden without touching the others.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Active_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the Active option. Only the hook key differs, and a hook answering Auto or
    ''' Show keeps the option visible.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Cancelled_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Status_OfferDeclined_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Status_Evaluating_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Status_ModificationRequested_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key is "ProgressedFrom_Status_Offered". A hook that does not recognise this key must
    ''' still return one of the enum values, and any value other than Hide, Show or Auto hides the
    ''' option.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Offered_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Status_RequestedCancellation_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Status_SubmittedAudition_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_SubmittedAudition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Status_ValidationRequired_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Status_Waiting_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last of the per-option properties. Its key ends in "Progressing", and Auto shows it
    ''' unconditionally, as for the others.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Progressing_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this value to the StartDate column of tblGroupMember. In design
    ''' mode a fixed date is returned so designers see content. Otherwise the null-conditional read
    ''' yields Nothing rather than throwing when no linked record exists.
    ''' </summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property ProgressedFrom_StartDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The result is Nothing both when there is no linked record and when the record's
            ' StartDate is itself empty. Callers cannot tell the two cases apart.
            Return ProgressedFrom_GroupMemberLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted start date: a hook result when one is given, otherwise dd-MMM-yy, or "" when there
    ''' is no date. For example, 1 January 2000 becomes "01-Jan-00" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_StartDate_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_StartDate", strValue) Then
                If ProgressedFrom_StartDate.HasValue Then
                    ' The format uses CurrentUICulture rather than CurrentCulture, so the month
                    ' abbreviation follows the interface language. HasValue is checked first so a
                    ' null date never reaches String.Format.
                    strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_StartDate)
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_StartDate", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' In Read mode under Auto, the start date is hidden when it has no value. In any other view
    ''' mode it stays visible so it can be seen while editing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_StartDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If Not ProgressedFrom_StartDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors ProgressedFrom_StartDate but reads the FinishDate column. It uses the same
    ''' design-mode placeholder and the same Nothing result when no record is linked.
    ''' </summary>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property ProgressedFrom_FinishDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ProgressedFrom_GroupMemberLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' Uses the same dd-MMM-yy, UI-culture formatting as the start date, so the two dates render
    ''' consistently side by side.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FinishDate_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_FinishDate", strValue) Then
                If ProgressedFrom_FinishDate.HasValue Then
                    strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_FinishDate)
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FinishDate_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_FinishDate", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the same Auto rule as the start date. Each date is tested separately, so in Read
    ''' mode a missing finish date hides only the finish field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FinishDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If Not ProgressedFrom_FinishDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subject is a Guid key rather than display text. In design mode a fixed placeholder Guid is
    ''' returned, which has a value, so Auto visibility shows the field in the designer.
    ''' </summary>
    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property ProgressedFrom_Subject() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Subject
        End Get
    End Property

    ''' <summary>
    ''' Subject has only Label and Visible companions here. Auto visibility tests the raw Guid with
    ''' HasValue.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Subject_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Subject", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Subject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Nullable Guid is tested with HasValue rather than compared to "". An
                        ' absent link or an empty Subject both hide the field in Read mode.
                        If Not ProgressedFrom_Subject.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 50 on the attribute records the column width for editors bound through VSEditor.
    ''' In design mode the text "(Part Value)" is returned so the field is never blank in the
    ''' designer.
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_Part() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Part Value)"
            Return ProgressedFrom_GroupMemberLK?.Part
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Part_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Part", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Part_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' String test as for the status field: Nothing and "" both count as empty,
                        ' so no linked record hides Part in Read mode.
                        If ProgressedFrom_Part = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Member number, read as text, with MaxLength 20 on its editor attribute. As with the other
    ''' fields, the result is Nothing when no record is linked.
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property ProgressedFrom_MemberNo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MemberNo Value)"
            Return ProgressedFrom_GroupMemberLK?.MemberNo
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MemberNo_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_MemberNo", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MemberNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_MemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The same Nothing-or-empty rule applies here. Whitespace-only text counts
                        ' as a value and keeps the field visible.
                        If ProgressedFrom_MemberNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes, with MaxLength 255 on the attribute. The value is returned as stored, with no
    ''' trimming or formatting applied here.
    ''' </summary>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Notes() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return ProgressedFrom_GroupMemberLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Notes_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Notes", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Notes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ProgressedFrom_Notes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Booker is another Guid key, with the same design-mode placeholder and the same
    ''' HasValue-based Auto rule as Subject.
    ''' </summary>
    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property ProgressedFrom_Booker() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Booker
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Booker_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Booker", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Booker_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If Not ProgressedFrom_Booker.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Leave-request notification date. In design mode it returns the same fixed date as the other
    ''' date fields.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ProgressedFrom_GroupMemberLK?.LeaveRequestNotificationDate
        End Get
    End Property

    ''' <summary>
    ''' Uses the same dd-MMM-yy formatting under the UI culture as the other dates, returning ""
    ''' when there is no value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_LeaveRequestNotificationDate", strValue) Then
                If ProgressedFrom_LeaveRequestNotificationDate.HasValue Then
                    strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestNotificationDate)
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_LeaveRequestNotificationDate", strValue) Then
                ' The default English label is the short "Notification", not the full field name.
                ' A translation for the key "LeaveRequestNotificationDate" replaces it.
                strValue = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If Not ProgressedFrom_LeaveRequestNotificationDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Leave request date, read from the linked record in the same way as the other dates,
    ''' including the design-mode placeholder.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ProgressedFrom_GroupMemberLK?.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Formatted() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_LeaveRequestDate", strValue) Then
                If ProgressedFrom_LeaveRequestDate.HasValue Then
                    ' Formatting is identical to the other date fields. A hook that returns True
                    ' takes precedence and may use any format.
                    strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestDate)
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Label() As String
        Get
            Dim strValue As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_LeaveRequestDate", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Final visibility rule. A missing leave request date hides the field only in Read mode under
    ''' Auto, while Hide and Show from the hook always win.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If Not ProgressedFrom_LeaveRequestDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region


End Class
