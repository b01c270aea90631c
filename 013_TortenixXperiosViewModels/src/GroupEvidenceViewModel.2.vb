' Exposes the fields of a group-member lookup record as read-only view-model properties, and gives
' each one a label, a visibility flag and, for dates, a formatted text. Each value getter reads
' through GroupMemberID_GroupMemberLK with null-conditional access, so a missing lookup gives
' Nothing, or Date.MinValue for the application date. In design mode the value getters return
' fixed sample values instead. Label, format and visibility getters first ask the hooks
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by the value
' property's name, and use built-in behaviour only when the hook gives nothing.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Net.Mail
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client.ClientCore
Partial Public Class GroupEvidenceViewModel
    Inherits ListModifyItemBaseViewModel


#Region " Group Evidence Item Properties"
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Evaluating_Visible As Boolean
        Get
            ' The visibility hook's answer for the key GroupMemberID_Status_Evaluating is mapped
            ' here: Hide gives False, and Show and Notspecified both give True, so the flag stays
            ' visible unless the hook hides it. A value outside these three leaves the Select
            ' without a Return, and the getter then yields Boolean's default, False.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified counts as Show. Unlike the data-field flags further down, this
                ' status flag ignores ViewMode and reads no record value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Considering_Visible As Boolean
        Get
            ' The key is a plain string literal, so renaming this property does not change the key
            ' the hook receives. If property and key should stay aligned, edit both.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Visible by default. Only an explicit Hide from the hook turns this status flag
                ' off.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_ModificationRequested_Visible As Boolean
        Get
            ' ModificationRequested status uses the same three-way mapping. The result depends on
            ' the hook alone, because no lookup data is consulted.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Grid and non-grid views get the same answer here, because the status flags never
                ' test ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Offered_Visible As Boolean
        Get
            ' Offered status follows the same rule. Each evaluation calls the hook again, and this
            ' class keeps no cached result, so a bound view sees the hook's current answer.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_RequestedCancellation_Visible As Boolean
        Get
            ' RequestedCancellation status: Hide gives False, Show and Notspecified give True, and
            ' any other enum value falls through to False.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_SubmittedAudition_Visible As Boolean
        Get
            ' SubmittedAudition status uses the identical mapping. Adding a new case to the enum
            ' would make this getter return False for it unless a Case is added here.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_SubmittedAudition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_ValidationRequired_Visible As Boolean
        Get
            ' ValidationRequired status: shown unless the hook answers Hide.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Waiting_Visible As Boolean
        Get
            ' Waiting status key, with the same mapping as the other status flags.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Progressing_Visible As Boolean
        Get
            ' Progressing status key, the last of the status flags. From here on, the visibility
            ' getters also inspect the record value when the view is a grid.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field StartDate
    ''' </summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property GroupMemberID_StartDate As Nullable(Of Date)
        Get
            ' At design time the getter returns a fixed sample date without touching the lookup,
            ' so a designer can render the field even when no record is loaded.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The null-conditional access returns Nothing when GroupMemberID_GroupMemberLK is
            ' Nothing, so callers get an empty Nullable rather than an exception.
            Return Me.GroupMemberID_GroupMemberLK?.StartDate
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the formatted Start Date for Grid
    ''' </summary>
    Public ReadOnly Property GroupMemberID_StartDate_Formatted As String
        Get
            ' Result starts empty. That empty string is what the getter returns when the hook
            ' supplies nothing and the date is missing.
            Dim Result As String = ""
            ' UserGetFormattedValue is asked first, with the value property's name as the key, and
            ' is handed Result to fill. The built-in format applies only when the hook returns
            ' False, so a hook that returns True owns the text completely.
            If UserGetFormattedValue("GroupMemberID_StartDate", Result) = False Then
                If GroupMemberID_StartDate.HasValue = True Then
                    ' The pattern dd-MMM-yy in the current UI culture gives a two-digit day, the
                    ' culture's abbreviated month name and a two-digit year, joined by hyphens;
                    ' day 3 prints as 03. The time of day is dropped.
                    Result = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_StartDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Start Date
    ''' </summary>
    Public ReadOnly Property GroupMemberID_StartDate_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc may supply the label text. When it returns False, the text comes
            ' from XperiosLanguage.GetLanguageString, given the key StartDate and a second, spaced
            ' string.
            If UserGetLabelDsc("GroupMemberID_StartDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_StartDate_Visible As Boolean
        Get
            ' For a data field, the hook's Hide or Show decides outright. Only Notspecified leads
            ' to the default rule below.
            Select Case UserCodeCheckVisibility("GroupMemberID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In grid mode an unspecified start date is shown only when the record has a
                    ' value. A row with no date, or with no lookup at all, reports it hidden, and
                    ' every other view mode shows it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        If GroupMemberID_StartDate.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field FinishDate
    ''' </summary>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property GroupMemberID_FinishDate As Nullable(Of Date)
        Get
            ' Finish date mirrors the start date: a fixed sample in design mode, otherwise the
            ' lookup's value or Nothing.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.GroupMemberID_GroupMemberLK?.FinishDate
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the formatted Finish Date for Grid
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FinishDate_Formatted As String
        Get
            Dim Result As String = ""
            ' Same order as the start date: the hook first, then the built-in format. A missing
            ' finish date with no hook text gives an empty string, not a placeholder.
            If UserGetFormattedValue("GroupMemberID_FinishDate", Result) = False Then
                If GroupMemberID_FinishDate.HasValue = True Then
                    Result = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_FinishDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Finish Date
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FinishDate_Label As String
        Get
            Dim Result As String = ""
            ' The label hook is tried first, then the language lookup keyed FinishDate.
            If UserGetLabelDsc("GroupMemberID_FinishDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Grid mode hides the finish date when it has no value. A record with a start
                    ' date but no finish date can therefore show one of the two columns and not
                    ' the other.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        If GroupMemberID_FinishDate.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field Subject
    ''' </summary>
    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property GroupMemberID_Subject As Nullable(Of Guid)
        Get
            ' The design-time sample is a GUID parsed from a fixed literal, so this property is
            ' never Nothing while designing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Subject is returned as the raw GUID held by the lookup. Nothing in this getter turns
            ' it into display text.
            Return Me.GroupMemberID_GroupMemberLK?.Subject
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Subject
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Subject_Label As String
        Get
            Dim Result As String = ""
            ' The key Subject and the second string passed are the same word here.
            If UserGetLabelDsc("GroupMemberID_Subject", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For GUID fields the grid test is HasValue alone. Any GUID that is present
                    ' counts as a value, and only a missing one hides the column.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        If GroupMemberID_Subject.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field Part
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_Part As String
        Get
            ' Design mode returns a sample text in parentheses, so the field is never blank while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                Return "(Part Value)"
            End If
            ' Part is returned as stored. The MaxLength of 50 on the VSEditor attribute is not
            ' enforced by this read-only getter.
            Return Me.GroupMemberID_GroupMemberLK?.Part
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Part
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Part_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_Part", Result) = False Then
                ' Label hook first, then the language lookup with the key Part.
                Result = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Part_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' VB's = treats Nothing as equal to the empty string. This hides the Part
                        ' column in grid mode both when the text is empty and when the lookup or
                        ' the field is Nothing. Whitespace-only text is not empty, so it stays
                        ' visible.
                        If GroupMemberID_Part = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field MemberNo
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_MemberNo As String
        Get
            ' The design-time sample text for MemberNo follows the same parenthesised pattern as
            ' Part.
            If Bootstrapper.IsDesignMode Then
                Return "(MemberNo Value)"
            End If
            ' MemberNo is held as text with a MaxLength of 20 on its attribute and is returned
            ' unchanged. No numeric conversion happens here, so leading zeros or letters pass
            ' through as stored.
            Return Me.GroupMemberID_GroupMemberLK?.MemberNo
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for MemberNo
    ''' </summary>
    Public ReadOnly Property GroupMemberID_MemberNo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_MemberNo", Result) = False Then
                ' The key stays joined as MemberNo while the second string passed is split into
                ' two words.
                Result = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_MemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_MemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' Same string test as Part: a MemberNo that is Nothing or empty hides the
                        ' grid column. Forms and other view modes still show it.
                        If GroupMemberID_MemberNo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field Notes
    ''' </summary>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If
            ' Notes comes straight from the lookup. Its attribute declares up to 255 characters,
            ' and the text is returned without trimming or truncation.
            Return Me.GroupMemberID_GroupMemberLK?.Notes
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Notes
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Notes_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_Notes", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' An empty or missing note hides the Notes column only in grid view.
                        If GroupMemberID_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field Booker
    ''' </summary>
    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property GroupMemberID_Booker As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Same fixed design-time GUID as Subject, so Booker is never Nothing at design
                ' time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Booker is another GUID reference read from the lookup. It is Nothing when the record
            ' or the field is absent.
            Return Me.GroupMemberID_GroupMemberLK?.Booker
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Booker
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Booker_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_Booker", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' A missing Booker hides the column in grid view only. Every other view
                        ' mode shows it, even empty.
                        If GroupMemberID_Booker.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field LeaveRequestNotificationDate
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The notification date is read like the other dates. There is no sample fallback
            ' except in design mode.
            Return Me.GroupMemberID_GroupMemberLK?.LeaveRequestNotificationDate
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the formatted Leave Request Notification Date for Grid
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("GroupMemberID_LeaveRequestNotificationDate", Result) = False Then
                ' The date is formatted only when it has a value, so an absent notification date
                ' yields an empty string unless the hook supplies text.
                If GroupMemberID_LeaveRequestNotificationDate.HasValue = True Then
                    Result = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestNotificationDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Leave Request Notification Date
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveRequestNotificationDate", Result) = False Then
                ' Unlike its neighbours, the second string passed here is just Notification rather
                ' than a spaced form of the key. The fallback label is therefore shorter than the
                ' property name suggests.
                Result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' In grid mode, rows without a notification date report this column
                        ' hidden.
                        If GroupMemberID_LeaveRequestNotificationDate.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field LeaveRequestDate
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The leave request date is read from the lookup, or is Nothing when there is no
            ' lookup.
            Return Me.GroupMemberID_GroupMemberLK?.LeaveRequestDate
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the formatted Leave Request Date for Grid
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("GroupMemberID_LeaveRequestDate", Result) = False Then
                If GroupMemberID_LeaveRequestDate.HasValue = True Then
                    ' Same dd-MMM-yy pattern and culture as the other dates, so all the date
                    ' columns in a grid line up in one style.
                    Result = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Leave Request Date
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveRequestDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' The grid rule hides the leave request date when it is absent. It does
                        ' not depend on the notification date being set.
                        If GroupMemberID_LeaveRequestDate.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field LeaveRequestInfo
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample text for the leave request info.
                Return "(LeaveRequestInfo Value)"
            End If
            ' The text is returned as stored. The attribute's MaxLength of 1000 is not checked in
            ' this getter.
            Return Me.GroupMemberID_GroupMemberLK?.LeaveRequestInfo
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for LeaveRequestInfo
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveRequestInfo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' Nothing and empty both hide the info column in grid mode, because VB's
                        ' string equality treats them alike.
                        If GroupMemberID_LeaveRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field LeaveReasonInfo
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            End If
            ' The leave reason info is read the same way as the leave request info, and its
            ' attribute also declares 1000 characters.
            Return Me.GroupMemberID_GroupMemberLK?.LeaveReasonInfo
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for LeaveReasonInfo
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveReasonInfo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' Grid rows with no reason text report the column hidden; other views show
                        ' it regardless.
                        If GroupMemberID_LeaveReasonInfo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field LeaveReason
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property GroupMemberID_LeaveReason As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' LeaveReason is a GUID reference, distinct from the free-text LeaveReasonInfo above.
            Return Me.GroupMemberID_GroupMemberLK?.LeaveReason
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for Leave Reason
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReason_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveReason", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' HasValue decides grid visibility for the leave reason. Any stored GUID
                        ' keeps the column visible.
                        If GroupMemberID_LeaveReason.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field ApplicationDateTime
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The null-conditional yields a Nullable date, and If() replaces Nothing with
            ' Date.MinValue. This property therefore never returns Nothing, and callers cannot
            ' tell a missing lookup from a stored Date.MinValue.
            Return If(Me.GroupMemberID_GroupMemberLK?.ApplicationDateTime, Date.MinValue)
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the formatted Application Date Time for Grid
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("GroupMemberID_ApplicationDateTime", Result) = False Then
                ' There is no HasValue check here. When the hook returns False the date is always
                ' formatted, so a missing lookup prints Date.MinValue in the dd-MMM-yy pattern
                ' instead of an empty string.
                Result = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ApplicationDateTime)
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for ApplicationDateTime
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_ApplicationDateTime", Result) = False Then
                ' The key is ApplicationDateTime. The date format above drops the time part even
                ' though the label mentions a time.
                Result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' Comparing a Date with Nothing compares it with the type's default,
                        ' Date.MinValue, which is what the getter returns for a missing lookup. In
                        ' grid mode a row without a lookup therefore hides this column, although
                        ' its formatted text would still show Date.MinValue.
                        If GroupMemberID_ApplicationDateTime = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field ApplicationRef
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            End If
            ' ApplicationRef is text with a MaxLength of 20 on its attribute, returned as stored.
            Return Me.GroupMemberID_GroupMemberLK?.ApplicationRef
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for ApplicationRef
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationRef_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_ApplicationRef", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Base class property for checking the visibility status
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridData Then
                        ' Same string test as the other text fields: Nothing or empty hides the
                        ' column in grid view.
                        If GroupMemberID_ApplicationRef = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No comment provided for field AdditionalInformationForm
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Same fixed design-time GUID as the other GUID fields.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' AdditionalInformationForm is returned as the lookup's GUID, or Nothing when there is
            ' no lookup.
            Return Me.GroupMemberID_GroupMemberLK?.AdditionalInformationForm
        End Get
    End Property
    ''' <summary>
    ''' Property to provide the label for AdditionalInformationForm
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GroupMemberID_AdditionalInformationForm", Result) = False Then
                ' The label hook is tried first, then the language lookup keyed
                ' AdditionalInformationForm.
                Result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return Result
        End Get
    End Property
#End Region

End Class
