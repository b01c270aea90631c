' Exposes read-only, display-ready views of the group member record that this member progressed
' from, reading each value through ProgressedFrom_GroupMemberLK and returning Nothing when that
' lookup is absent. Each field gets up to four properties: the raw value, a Formatted string, a
' Label and a Visible flag. Each of these first asks the UserGet… or UserCodeCheckVisibility hooks
' for an override and only computes a default when the hook declines. Visibility defaults depend
' on ViewMode and on whether the raw value is empty, so a Visible result can change whenever the
' lookup or the mode changes. Every property is recomputed on each read; nothing is cached here.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region "Progressed From Status"
    ''' <summary>
    ''' Turns the single-letter ProgressedFrom_Status code into readable text, unless a user-code
    ''' hook has already supplied the formatted value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Formatted As String
        Get
            Dim retStr As String = ""
            ' UserGetFormattedValue is consulted first and receives retStr; when it returns True,
            ' whatever retStr then holds is returned unchanged and the mapping below is skipped
            ' entirely.
            If UserGetFormattedValue("ProgressedFrom_Status", retStr) = False Then
                ' A Nothing status gives an empty string rather than reaching the Select Case, so
                ' callers binding this text never receive Nothing.
                If Me.ProgressedFrom_Status Is Nothing Then
                    retStr = ""
                Else
                    ' Each known code maps to a fixed English phrase, for example a status of "W"
                    ' yields "Waiting List" and "Z" yields "Progressing"; these phrases are not
                    ' passed through XperiosLanguage, unlike the labels.
                    Select Case Me.ProgressedFrom_Status
                        Case "A" : retStr = "Active"
                        Case "C" : retStr = "Cancelled Application"
                        Case "D" : retStr = "Offer Declined"
                        Case "E" : retStr = "Evaluating"
                        Case "L" : retStr = "Considering"
                        Case "M" : retStr = "Modification Requested"
                        Case "O" : retStr = "Offered"
                        Case "R" : retStr = "Requested Cancellation"
                        Case "S" : retStr = "Submitted For Audition"
                        Case "V" : retStr = "Validation Required"
                        Case "W" : retStr = "Waiting List"
                        Case "Z" : retStr = "Progressing"
                        ' Any code outside the twelve listed, including an empty string or a
                        ' lower-case letter under the default binary comparison, formats as an
                        ' empty string instead of echoing the raw code.
                        Case Else
                            retStr = ""
                    End Select
                End If
            End If
            Return retStr
        End Get
    End Property
    ''' <summary>
    ''' Caption for the status field, with a user-code override taking priority over the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_Status", DscLabel) = False Then
                ' Runs only when UserGetLabelDsc returns False; the language key "Status" is
                ' looked up, with "Status" given as the second argument.
                DscLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the status field is shown, combining a user-code setting with a default rule
    ''' based on view mode and on whether a status is present.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Visible As Boolean
        Get
            ' The key passed here must match the property name pattern used throughout this file,
            ' because the hook is identified only by this string.
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in Add mode does an empty value hide the field; in every other mode a
                    ' Notspecified setting always shows it, even when the status is blank.
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        ' With VB's string equality, Nothing compares equal to "", so both a
                        ' missing lookup and an empty status hide the field in Add mode.
                        If Me.ProgressedFrom_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any setting value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Status_Active"
    ''' <summary>
    ''' Visibility for the "Active" status entry; unlike the field-level Visible properties, a
    ''' Notspecified setting shows it in every view mode with no value check.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Active_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_Active")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode or value test applies here, so only an explicit Hide or an
                    ' unrecognised setting makes this entry invisible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Status_Cancelled"
    ''' <summary>
    ''' Same Hide, Show and Notspecified rule as the Active entry, keyed by
    ''' "ProgressedFrom_Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Cancelled_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_Cancelled")
            Select Case iSetting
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

#Region "Progressed From Status_OfferDeclined"
    ''' <summary>
    ''' Same rule as the other status entries; the key "ProgressedFrom_Status_OfferDeclined" is what
    ''' user code must test against.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_OfferDeclined")
            Select Case iSetting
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

#Region "Progressed From Status_Evaluating"
    ''' <summary>
    ''' Visibility for the Evaluating entry, shown unless the hook returns Hide or a value outside
    ''' the three handled cases.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Evaluating_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_Evaluating")
            Select Case iSetting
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

#Region "Progressed From Status_Considering"
    ''' <summary>
    ''' Visibility for the Considering entry, keyed by "ProgressedFrom_Status_Considering", even
    ''' though its status code is "L".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Considering_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_Considering")
            Select Case iSetting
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

#Region "Progressed From Status_ModificationRequested"
    ''' <summary>
    ''' Visibility for the Modification Requested entry; Notspecified shows it regardless of
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_ModificationRequested")
            Select Case iSetting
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

#Region "Progressed From Status_Offered"
    ''' <summary>
    ''' Visibility for the Offered entry, following the same three-way rule.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Offered_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_Offered")
            Select Case iSetting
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

#Region "Progressed From Status_RequestedCancellation"
    ''' <summary>
    ''' Visibility for the Requested Cancellation entry; user code overrides it through the key
    ''' "ProgressedFrom_Status_RequestedCancellation".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_RequestedCancellation")
            Select Case iSetting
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

#Region "Progressed From Status_SubmittedAudition"
    ''' <summary>
    ''' Visibility for the Submitted For Audition entry; its key ends in "SubmittedAudition", which
    ''' user code must match exactly.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_SubmittedAudition_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_SubmittedAudition")
            Select Case iSetting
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

#Region "Progressed From Status_ValidationRequired"
    ''' <summary>
    ''' Visibility for the Validation Required entry, shown by default in every mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_ValidationRequired")
            Select Case iSetting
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

#Region "Progressed From Status_Waiting"
    ''' <summary>
    ''' Visibility for the Waiting List entry; its key ends in "Waiting", not "WaitingList".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Waiting_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_Waiting")
            Select Case iSetting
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

#Region "Progressed From Status_Progressing"
    ''' <summary>
    ''' Visibility for the Progressing entry, the last of the status-specific flags, with the same
    ''' default of True.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Progressing_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Status_Progressing")
            Select Case iSetting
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

#Region "Progressed From Start Date"
    ''' <summary>
    ''' The attribute ties this property to the StartDate column of tblGroupMember.
    ''' </summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property ProgressedFrom_StartDate As Date?
        Get
            ' In design mode a fixed sample date is returned so designers have a value to render
            ' without a loaded record.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing progressed-from record yields Nothing, which the Formatted and Visible
                ' properties below treat as "no date".
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.StartDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the start date for display; a user-code override wins, and a missing date gives an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_StartDate_Formatted As String
        Get
            Dim retStr As String = ""
            If UserGetFormattedValue("ProgressedFrom_StartDate", retStr) = False Then
                If Me.ProgressedFrom_StartDate IsNot Nothing Then
                    ' The nullable date is boxed with a value present, so the custom pattern
                    ' applies: two-digit day, abbreviated month name taken from the current UI
                    ' culture, and two-digit year, all separated by hyphens.
                    retStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_StartDate)
                End If
            End If
            Return retStr
        End Get
    End Property

    ''' <summary>
    ''' Caption for the start date, falling back to the language key "StartDate" when user code does
    ''' not supply one.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_StartDate_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_StartDate", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Default visibility for the start date: hidden in Add mode when there is no date, shown
    ''' otherwise, unless the hook forces Show or Hide.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_StartDate_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_StartDate")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        ' This is a nullable test rather than a string comparison; a date that
                        ' holds any value, including a minimum date, keeps the field visible.
                        If Me.ProgressedFrom_StartDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Finish Date"
    ''' <summary>
    ''' The attribute binds this property to the FinishDate column of tblGroupMember.
    ''' </summary>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property ProgressedFrom_FinishDate As Date?
        Get
            ' Design mode returns the same sample date as the start date, so a designer sees equal
            ' start and finish values.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing lookup means no finish date, and Formatted then returns "".
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.FinishDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the finish date with the same day-month-year pattern and culture as the start date.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FinishDate_Formatted As String
        Get
            Dim retStr As String = ""
            If UserGetFormattedValue("ProgressedFrom_FinishDate", retStr) = False Then
                If Me.ProgressedFrom_FinishDate IsNot Nothing Then
                    ' The date is formatted against CurrentUICulture, so the month abbreviation
                    ' follows the user's interface language rather than the formatting culture.
                    retStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_FinishDate)
                End If
            End If
            Return retStr
        End Get
    End Property

    ''' <summary>
    ''' Caption for the finish date, using the language key "FinishDate" when no user label is
    ''' provided.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FinishDate_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_FinishDate", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Finish date visibility follows the same rule as the start date: in Add mode, hidden only
    ''' when the value is Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FinishDate_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_FinishDate")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        If Me.ProgressedFrom_FinishDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Subject"
    ''' <summary>
    ''' The attribute binds this nullable Guid to the Subject column of tblGroupMember; there is no
    ''' Formatted property for it in this file.
    ''' </summary>
    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property ProgressedFrom_Subject As Guid?
        Get
            ' Design mode returns a fixed placeholder Guid, so the Visible check below finds a
            ' value there.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Outside design mode, the Guid comes directly from the progressed-from record, or
                ' Nothing when that record is absent.
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.Subject
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the subject field, using the language key "Subject".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Subject_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_Subject", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Subject visibility: in Add mode the field is hidden only when no Guid is present.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Subject_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Subject")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        ' The test is on the Guid? being Nothing; any Guid value shows the field.
                        If Me.ProgressedFrom_Subject Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Part"
    ''' <summary>
    ''' The attribute binds this property to the Part column of tblGroupMember and records a
    ''' MaxLength of 50.
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_Part As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a bracketed sample string so that bound text controls show a
                ' non-empty value.
                Return "(Part Value)"
            Else
                ' Returns Nothing rather than "" when there is no progressed-from record.
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.Part
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the part field, using the language key "Part".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Part_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_Part", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Part visibility follows the Add-mode rule used for the other string fields.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Part_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Part")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        ' Nothing from a missing lookup and an empty Part both compare equal to ""
                        ' here, so either one hides the field in Add mode.
                        If Me.ProgressedFrom_Part = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From MemberNo"
    ''' <summary>
    ''' The attribute binds this property to the MemberNo column of tblGroupMember with a MaxLength
    ''' of 20.
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property ProgressedFrom_MemberNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode placeholder is non-empty, so the Visible check treats the field
                ' as populated.
                Return "(MemberNo Value)"
            Else
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.MemberNo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the member number; note that the language key "MemberNo" is passed with the
    ''' spaced text "Member No".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_MemberNo_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_MemberNo", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Member number visibility: the Hide and Show settings are absolute; otherwise in Add mode the
    ''' field is shown only when it has text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_MemberNo_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_MemberNo")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        ' VB string equality makes a Nothing member number equal to "", so it is
                        ' hidden in Add mode just like an empty one.
                        If Me.ProgressedFrom_MemberNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Notes"
    ''' <summary>
    ''' The attribute binds this property to the Notes column of tblGroupMember with a MaxLength of
    ''' 255.
    ''' </summary>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Notes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A bracketed sample string is used in design mode so designers see placeholder
                ' text.
                Return "(Notes Value)"
            Else
                ' Without a progressed-from record the notes are Nothing, not an empty string.
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.Notes
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the notes field, using the language key "Notes".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Notes_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_Notes", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Notes visibility: a whitespace-only note is not equal to "" and so still shows the field in
    ''' Add mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Notes_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Notes")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        If Me.ProgressedFrom_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Booker"
    ''' <summary>
    ''' The attribute binds this nullable Guid to the Booker column of tblGroupMember.
    ''' </summary>
    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property ProgressedFrom_Booker As Guid?
        Get
            ' Design mode returns the same placeholder Guid as Subject.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.Booker
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the booker field, using the language key "Booker".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Booker_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_Booker", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Booker visibility: hidden in Add mode when no Guid is present, shown in every other mode
    ''' unless the hook says otherwise.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Booker_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_Booker")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        If Me.ProgressedFrom_Booker Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Leave Request Notification Date"
    ''' <summary>
    ''' The attribute binds this property to the LeaveRequestNotificationDate column of
    ''' tblGroupMember.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing is returned when the progressed-from record is absent, which makes
                ' Formatted return "" and, in Add mode, hides the field.
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.LeaveRequestNotificationDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the notification date with the same pattern and culture as the other dates in this
    ''' file.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim retStr As String = ""
            If UserGetFormattedValue("ProgressedFrom_LeaveRequestNotificationDate", retStr) = False Then
                If Me.ProgressedFrom_LeaveRequestNotificationDate IsNot Nothing Then
                    ' Only reached when the date has a value, so the format call never receives a
                    ' boxed Nothing.
                    retStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_LeaveRequestNotificationDate)
                End If
            End If
            Return retStr
        End Get
    End Property

    ''' <summary>
    ''' Caption for the notification date field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_LeaveRequestNotificationDate", DscLabel) = False Then
                ' The language key is "LeaveRequestNotificationDate", but the text passed with it
                ' is the shorter "Notification", so the default caption does not repeat the key's
                ' wording.
                DscLabel = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Notification date visibility follows the nullable-date rule: in Add mode it is shown only
    ''' when a date exists.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_LeaveRequestNotificationDate")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        If Me.ProgressedFrom_LeaveRequestNotificationDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Leave Request Date"
    ''' <summary>
    ''' The attribute binds this property to the LeaveRequestDate column of tblGroupMember.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    ' The value is read from the lookup each time the property is read, so it
                    ' reflects the current state of that record.
                    Return ProgressedFrom_GroupMemberLK.LeaveRequestDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the leave request date; a user-code override replaces this default format
    ''' completely.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Formatted As String
        Get
            Dim retStr As String = ""
            If UserGetFormattedValue("ProgressedFrom_LeaveRequestDate", retStr) = False Then
                If Me.ProgressedFrom_LeaveRequestDate IsNot Nothing Then
                    ' The same pattern as the other dates, so all dates in this view read
                    ' consistently under the UI culture.
                    retStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_LeaveRequestDate)
                End If
            End If
            Return retStr
        End Get
    End Property

    ''' <summary>
    ''' Caption for the leave request date, using the language key "LeaveRequestDate".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_LeaveRequestDate", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Leave request date visibility: in Add mode it is hidden when there is no date and shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_LeaveRequestDate")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        If Me.ProgressedFrom_LeaveRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Leave Request Info"
    ''' <summary>
    ''' The attribute binds this property to the LeaveRequestInfo column of tblGroupMember with a
    ''' MaxLength of 1000.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode placeholder text, which is non-empty and therefore visible under the
                ' Add-mode rule.
                Return "(LeaveRequestInfo Value)"
            Else
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.LeaveRequestInfo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the leave request info field, using the language key "LeaveRequestInfo".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_LeaveRequestInfo", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return DscLabel
        End Get
    End Property

    ''' <summary>
    ''' Leave request info visibility follows the same string rule as Part, MemberNo and Notes.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            Dim iSetting = Me.UserCodeCheckVisibility("ProgressedFrom_LeaveRequestInfo")
            Select Case iSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Add Then
                        ' Either a Nothing value or an empty string hides the field in Add mode,
                        ' because the two compare equal in VB.
                        If Me.ProgressedFrom_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From Leave Reason Info"
    ''' <summary>
    ''' The attribute binds this property to the LeaveReasonInfo column of tblGroupMember with a
    ''' MaxLength of 1000.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonInfo Value)"
            Else
                ' As with the other fields, an absent progressed-from record gives Nothing rather
                ' than an empty string.
                If ProgressedFrom_GroupMemberLK Is Nothing Then
                    Return Nothing
                Else
                    Return ProgressedFrom_GroupMemberLK.LeaveReasonInfo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the leave reason info field, using the language key "LeaveReasonInfo" when no
    ''' user label is supplied.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Label As String
        Get
            Dim DscLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom_LeaveReasonInfo", DscLabel) = False Then
                DscLabel = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return DscLabel
        End Get
    End Property

#End Region

End Class
