' Exposes one study member record to the UI as read-only properties, grouped per field into a
' value, formatted text, a label and a visibility flag. Each value is read through
' StudyMember_StudyMemberLK with a null-conditional access, so a missing record yields Nothing,
' and design mode returns a fixed value instead. The formatted, label and visibility properties
' first ask the hooks UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility. They
' fall back to built-in text or rules only when the hook declines. The fallback visibility depends
' on ViewMode: empty values are hidden only in the list view.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Turns the one-letter status code into display text. UserGetFormattedValue gets the first
    ''' say: when it returns True, the text it wrote into result is used as is and the code table is
    ''' skipped. Otherwise the code is mapped here. For example, "O" becomes "Offer Placed" and an
    ''' unlisted code such as "X" becomes an empty string.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("StudyMember_Status", result) = False Then
                ' Select Case on strings compares with the = operator, which in Visual Basic
                ' treats Nothing and "" as equal. Case Nothing therefore catches both a missing
                ' status and an empty one.
                Select Case StudyMember_Status
                    Case Nothing
                        result = ""
                    Case "A"
                        result = "Active"
                    Case "C"
                        result = "Cancelled"
                    Case "D"
                        result = "Offer Declined"
                    Case "E"
                        result = "Evaluating"
                    Case "M"
                        result = "Modification Requested"
                    Case "O"
                        result = "Offer Placed"
                    ' Code P displays as Progressed. The matching option visibility key further
                    ' down is StudyMember_Status_ProgressedToNextStudy, and the two strings are
                    ' independent of each other.
                    Case "P"
                        result = "Progressed"
                    Case "R"
                        result = "Requested Cancellation"
                    ' Unknown codes give empty text, not the raw code, so a new status letter
                    ' shows nothing until a Case is added for it here.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label text for the status field. If UserGetLabelDsc returns True, its text is kept.
    ''' Otherwise the language table is asked for key "Status", with "Status" as the fallback
    ''' string. Every label property in this class follows the same two steps with its own key and
    ''' default.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_Status", result) = False Then
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the status field is shown. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright. With Notspecified, the list view shows the field only
    ''' when a status is present, and every other view mode shows it even when blank. Any other enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' Because Nothing equals "" in this comparison, a row whose
                        ' StudyMember_StudyMemberLK is missing also hides the status column in the
                        ' list view.
                        If StudyMember_Status = "" Then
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

    ''' <summary>
    ''' Visibility of the Active status option. Unlike the field-level check, Notspecified shows it
    ''' in every view mode, and neither the current status nor ViewMode is consulted. Only an
    ''' explicit Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Active_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_Active")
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
    ''' <summary>
    ''' Same three-way rule as the Active option, keyed on StudyMember_Status_Cancelled. The option
    ''' is shown unless the hook answers Hide or returns a value outside the three handled cases.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_Cancelled")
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
    ''' <summary>
    ''' The option for code D. Its key says OfferDeclined, matching the "Offer Declined" display
    ''' text rather than the letter itself.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_OfferDeclined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_OfferDeclined")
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
    ''' <summary>
    ''' The Evaluating option follows the same rule: Notspecified counts as shown, so visibility
    ''' only changes when the hook decides explicitly.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Evaluating_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_Evaluating")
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
    ''' <summary>
    ''' The option for code M, keyed StudyMember_Status_ModificationRequested. It has no ListView
    ''' special case, so an empty status never hides it.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_ModificationRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_ModificationRequested")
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
    ''' <summary>
    ''' The Offer Placed option, matching code O. Hook answers other than Hide, Show or Notspecified
    ''' fall to Case Else and hide it.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_OfferPlaced_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_OfferPlaced")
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
    ''' <summary>
    ''' The key text ProgressedToNextStudy differs from the "Progressed" display text used for code
    ''' P. A hook must match this key string exactly to control the option.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_ProgressedToNextStudy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_ProgressedToNextStudy")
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
    ''' <summary>
    ''' The last option, for code R. Like the others it is independent of StudyMember_Status, so a
    ''' hook that needs the current status must read it itself.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_RequestedCancellation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_RequestedCancellation")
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

    ''' <summary>
    ''' The attribute records table tblStudyMember and column AuditionApplicant for this property.
    ''' The getter itself reads the value without consulting the attribute.
    ''' </summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")>
    Public ReadOnly Property StudyMember_AuditionApplicant As Guid?
        Get
            ' Design mode is tested before the record, so the designer gets a fixed Guid without
            ' StudyMember_StudyMemberLK having to exist.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When StudyMember_StudyMemberLK is Nothing, the ?. access produces a Guid? with no
            ' value instead of throwing. The visibility check below reads that as empty.
            Return StudyMember_StudyMemberLK?.AuditionApplicant
        End Get
    End Property

    ''' <summary>
    ''' Label for the audition applicant field. The fallback text "Audition Applicant" is used only
    ''' when the hook declines and the language table has no entry for the key.
    ''' </summary>
    Public ReadOnly Property StudyMember_AuditionApplicant_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_AuditionApplicant", result) = False Then
                result = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rules as the status field, but emptiness is tested with HasValue because the value is a
    ''' nullable Guid.
    ''' </summary>
    Public ReadOnly Property StudyMember_AuditionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' In the list view, a missing record and a null column both leave HasValue
                        ' False, and both hide the field.
                        If StudyMember_AuditionApplicant.HasValue = False Then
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

    ''' <summary>
    ''' The MaxLength of 250 travels only on the attribute. The getter returns the stored text
    ''' unchanged, whatever its length.
    ''' </summary>
    <VSEditor("tblStudyMember", "Notes", MaxLength:=250)>
    Public ReadOnly Property StudyMember_Notes As String
        Get
            ' In design mode this text is returned so a bound control has something to lay out.
            ' The record is never touched.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Returns Nothing, not "", when there is no record. Code that calls string methods on
            ' the result must allow for that.
            Return StudyMember_StudyMemberLK?.Notes
        End Get
    End Property

    ''' <summary>
    ''' Label for the notes field, taken from UserGetLabelDsc or else the language key "Notes".
    ''' </summary>
    Public ReadOnly Property StudyMember_Notes_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_Notes", result) = False Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the notes field: hook first, then in the list view only when notes exist, and
    ''' in other views always.
    ''' </summary>
    Public ReadOnly Property StudyMember_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' Nothing and "" both count as empty here, so null or blank notes hide the
                        ' list column. Text made only of spaces is not equal to "" and still
                        ' shows.
                        If StudyMember_Notes = "" Then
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

    ''' <summary>
    ''' Date column LeaveRequestDate of tblStudyMember, exposed as a nullable Date.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestDate")>
    Public ReadOnly Property StudyMember_LeaveRequestDate As Date?
        Get
            ' CDate parses this literal with the current culture's rules each time the designer
            ' reads the property.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Yields a Date? with no value when the record is missing, which the formatted
            ' property below turns into empty text.
            Return StudyMember_StudyMemberLK?.LeaveRequestDate
        End Get
    End Property

    ''' <summary>
    ''' Formats the leave request date as a two-digit day, the abbreviated month name and a
    ''' two-digit year, separated by dashes. The month name comes from CurrentUICulture, not
    ''' CurrentCulture, so it follows the UI language. If the hook declines and there is no date,
    ''' the result stays empty.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestDate_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("StudyMember_LeaveRequestDate", result) = False Then
                If StudyMember_LeaveRequestDate.HasValue Then
                    ' The HasValue test comes first, so the format string only ever sees a real
                    ' Date. The nullable is boxed as its underlying Date when passed to
                    ' String.Format.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_LeaveRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave request date, defaulting to "Leave Request Date" under key
    ''' "LeaveRequestDate".
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestDate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_LeaveRequestDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the standard field rule. For this date, empty means HasValue is False.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' This tests the raw Date?, not the formatted text. A hook that formats
                        ' the date as "" still leaves the field visible when a date exists.
                        If StudyMember_LeaveRequestDate.HasValue = False Then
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

    ''' <summary>
    ''' The attribute declares a MaxLength of 255 for LeaveRequestInfo. Nothing in this getter
    ''' truncates the value.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property StudyMember_LeaveRequestInfo As String
        Get
            ' Fixed design-mode text, returned before the record is read.
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            ' Null-conditional read. A missing record gives Nothing.
            Return StudyMember_StudyMemberLK?.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave request info field, using key "LeaveRequestInfo" when the hook declines.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_LeaveRequestInfo", result) = False Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook hides it. With Notspecified, the list view shows it only when the info
    ''' text is non-empty.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' A Nothing value compares equal to "", so rows without a record hide this
                        ' column in the list.
                        If StudyMember_LeaveRequestInfo = "" Then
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

    ''' <summary>
    ''' Leave reason stored as a nullable Guid in column LeaveReason.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReason")>
    Public ReadOnly Property StudyMember_LeaveReason As Guid?
        Get
            ' Design mode returns a fixed Guid before StudyMember_StudyMemberLK is touched.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives no value when the record or its column is missing. The visibility property
            ' below relies on this.
            Return StudyMember_StudyMemberLK?.LeaveReason
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave reason, defaulting to "Leave Reason".
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReason_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_LeaveReason", result) = False Then
                result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Applies the standard field rule. Because the value is a Guid?, the list view test uses
    ''' HasValue rather than a string comparison.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' With Notspecified in the list view, a null reason hides the field. Other
                        ' view modes keep it visible so it can be filled in.
                        If StudyMember_LeaveReason.HasValue = False Then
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

    ''' <summary>
    ''' Free-text companion to LeaveReason, with a declared MaxLength of 255 on the attribute.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property StudyMember_LeaveReasonInfo As String
        Get
            ' Fixed design-mode text.
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            ' Nothing when no record is loaded.
            Return StudyMember_StudyMemberLK?.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave reason info field, under language key "LeaveReasonInfo".
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_LeaveReasonInfo", result) = False Then
                result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The standard field rule again: hook decision first, then hide empty text only in the list
    ''' view.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' Both Nothing and "" hide the column here, because VB string equality
                        ' treats them alike.
                        If StudyMember_LeaveReasonInfo = "" Then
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

    ''' <summary>
    ''' Finish date column, exposed as a nullable Date.
    ''' </summary>
    <VSEditor("tblStudyMember", "FinishDate")>
    Public ReadOnly Property StudyMember_FinishDate As Date?
        Get
            ' Design mode returns a parsed fixed date, not the stored one.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value when the record is missing.
            Return StudyMember_StudyMemberLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' Same format as the other date properties: the UI-culture month abbreviation with a two-digit
    ''' day and year. The hook can replace the whole string, and a null date without a hook result
    ''' gives "".
    ''' </summary>
    Public ReadOnly Property StudyMember_FinishDate_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("StudyMember_FinishDate", result) = False Then
                If StudyMember_FinishDate.HasValue Then
                    ' Formatting happens only after HasValue, so a null date never reaches
                    ' String.Format.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_FinishDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the finish date, defaulting to "Finish Date".
    ''' </summary>
    Public ReadOnly Property StudyMember_FinishDate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_FinishDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the finish date under the standard rule, testing HasValue in the list view.
    ''' </summary>
    Public ReadOnly Property StudyMember_FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' A missing finish date hides the field in the list only. Edit and other
                        ' views still show it.
                        If StudyMember_FinishDate.HasValue = False Then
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

    ''' <summary>
    ''' Invoice transaction reference held as a nullable Guid in column InvoiceTransID.
    ''' </summary>
    <VSEditor("tblStudyMember", "InvoiceTransID")>
    Public ReadOnly Property StudyMember_InvoiceTransID As Guid?
        Get
            ' Design mode returns a fixed Guid without reading the record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives a Guid? with no value when StudyMember_StudyMemberLK is Nothing.
            Return StudyMember_StudyMemberLK?.InvoiceTransID
        End Get
    End Property

    ''' <summary>
    ''' Label for the invoice transaction field, defaulting to "Invoice Trans ID".
    ''' </summary>
    Public ReadOnly Property StudyMember_InvoiceTransID_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_InvoiceTransID", result) = False Then
                result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook first. With Notspecified, the list view shows the field only when a Guid is present,
    ''' and other view modes always show it.
    ''' </summary>
    Public ReadOnly Property StudyMember_InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' HasValue is the empty test for this Guid?. No comparison against any
                        ' particular Guid value is made.
                        If StudyMember_InvoiceTransID.HasValue = False Then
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

    ''' <summary>
    ''' Offer date column, exposed as a nullable Date.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferDate")>
    Public ReadOnly Property StudyMember_OfferDate As Date?
        Get
            ' Design mode returns the fixed parsed date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value when the record is missing.
            Return StudyMember_StudyMemberLK?.OfferDate
        End Get
    End Property

    ''' <summary>
    ''' Offer date text. A True result from UserGetFormattedValue overrides the default format,
    ''' otherwise the dd-MMM-yy format is applied with CurrentUICulture. A null date gives "".
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferDate_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("StudyMember_OfferDate", result) = False Then
                If StudyMember_OfferDate.HasValue Then
                    ' The nullable is checked before formatting, so String.Format only ever
                    ' receives a value.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_OfferDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the offer date, defaulting to "Offer Date".
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferDate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_OfferDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Offer date visibility: explicit hook answers win, then the list view hides rows without a
    ''' date.
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' Checks the raw date, so the field's visibility is independent of what
                        ' the formatted property returns.
                        If StudyMember_OfferDate.HasValue = False Then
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

    ''' <summary>
    ''' Invite date column, exposed as a nullable Date.
    ''' </summary>
    <VSEditor("tblStudyMember", "InviteDate")>
    Public ReadOnly Property StudyMember_InviteDate As Date?
        Get
            ' Design mode returns the fixed parsed date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value when the record is missing.
            Return StudyMember_StudyMemberLK?.InviteDate
        End Get
    End Property

    ''' <summary>
    ''' Invite date text, built the same way as the other dates: hook override first, then a
    ''' two-digit day, UI-culture month abbreviation and two-digit year, or "" when there is no
    ''' date.
    ''' </summary>
    Public ReadOnly Property StudyMember_InviteDate_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("StudyMember_InviteDate", result) = False Then
                If StudyMember_InviteDate.HasValue Then
                    ' Formatting runs only when HasValue is True.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_InviteDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the invite date, using key "InviteDate".
    ''' </summary>
    Public ReadOnly Property StudyMember_InviteDate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_InviteDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Standard visibility rule for the invite date.
    ''' </summary>
    Public ReadOnly Property StudyMember_InviteDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' A null invite date hides the list column. Other view modes still show
                        ' the field.
                        If StudyMember_InviteDate.HasValue = False Then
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

    ''' <summary>
    ''' Accept date column, exposed as a nullable Date.
    ''' </summary>
    <VSEditor("tblStudyMember", "AcceptDate")>
    Public ReadOnly Property StudyMember_AcceptDate As Date?
        Get
            ' Design mode returns the fixed parsed date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value when the record is missing.
            Return StudyMember_StudyMemberLK?.AcceptDate
        End Get
    End Property

    ''' <summary>
    ''' Accept date text. The hook may supply it, otherwise the dd-MMM-yy pattern is applied under
    ''' CurrentUICulture, and a null date leaves the result empty.
    ''' </summary>
    Public ReadOnly Property StudyMember_AcceptDate_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("StudyMember_AcceptDate", result) = False Then
                If StudyMember_AcceptDate.HasValue Then
                    ' Guarded by HasValue so only real dates are formatted.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_AcceptDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the accept date, defaulting to "Accept Date".
    ''' </summary>
    Public ReadOnly Property StudyMember_AcceptDate_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_AcceptDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("AcceptDate", "Accept Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Standard visibility rule for the accept date, with HasValue as the empty test in the list
    ''' view.
    ''' </summary>
    Public ReadOnly Property StudyMember_AcceptDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_AcceptDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' No accept date means the list view hides the field. Other view modes
                        ' show it regardless.
                        If StudyMember_AcceptDate.HasValue = False Then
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

    ''' <summary>
    ''' OfferInfo declares a MaxLength of 10000 on its attribute, far larger than the other text
    ''' fields here. The getter does not check it.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
    Public ReadOnly Property StudyMember_OfferInfo As String
        Get
            ' Fixed design-mode text.
            If Bootstrapper.IsDesignMode Then Return "(OfferInfo Value)"
            ' Nothing when there is no record.
            Return StudyMember_StudyMemberLK?.OfferInfo
        End Get
    End Property

    ''' <summary>
    ''' Label for the offer info field, under language key "OfferInfo".
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferInfo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("StudyMember_OfferInfo", result) = False Then
                result = XperiosLanguage.GetLanguageString("OfferInfo", "Offer Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The standard text-field rule: hook first, then hide empty text only in the list view.
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_OfferInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ItemViewModeEnum.ListView Then
                        ' Nothing compares equal to "" here, so a missing record hides the column
                        ' just like empty text.
                        If StudyMember_OfferInfo = "" Then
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

    ''' <summary>
    ''' Change request date column, exposed as a nullable Date.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestDate")>
    Public ReadOnly Property StudyMember_ChangeRequestDate As Date?
        Get
            ' Design mode returns the fixed parsed date before the record is read.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value when StudyMember_StudyMemberLK is Nothing.
            Return StudyMember_StudyMemberLK?.ChangeRequestDate
        End Get
    End Property

    ''' <summary>
    ''' Change request date text. When the hook declines, the dd-MMM-yy pattern is used with the UI
    ''' culture's month abbreviation. A null date gives an empty string.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestDate_Formatted() As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("StudyMember_ChangeRequestDate", result) = False Then
                If StudyMember_ChangeRequestDate.HasValue Then
                    ' Reached only after HasValue is True, so a null date never reaches the format
                    ' call.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_ChangeRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

End Class
