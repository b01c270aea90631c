' Gives DiaryViewModel read-only, display-ready properties for three linked records: a
' consultation event booking, a consultation event session, and the diary entry referenced by
' OriginalDiaryID. Each data property reads one field from a lookup object through
' null-conditional access, and returns a fixed value whenever Bootstrapper.IsDesignMode is true.
' The companion _Label, _Visible and _Formatted properties first ask user-level hooks keyed by a
' "Prefix_Field" string, and use their own fallback only when the hook gives no answer. The
' visibility fallback depends on ViewMode, so in Details mode a field with no value is hidden. No
' getter caches or writes anything, so each read recomputes its result from the lookup objects and
' the hooks.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading


Partial Public Class DiaryViewModel

#Region "ConsultationEventBooking Properties"

    ''' <summary>
    ''' The label comes from two sources in order. UserGetLabelDsc is asked first with the key
    ''' "ConsultationEventBooking_DateBooked". If it returns False, XperiosLanguage supplies the
    ''' text for "DateBooked", with "Date Booked" as its default. Every _Label property below
    ''' follows the same two steps with its own key and default.
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_DateBooked_Label() As String
        Get
            ' _ret is passed to UserGetLabelDsc and returned as that call left it whenever the
            ' call returns True, so the language lookup runs only on a False result.
            Dim _ret As String = ""
            If UserGetLabelDsc("ConsultationEventBooking_DateBooked", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
            End If
            Return _ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in layers: the user hook's verdict, then the view mode, then whether
    ''' the value is empty. For this date, "empty" means Date.MinValue.
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_DateBooked_Visible() As Boolean
        Get
            ' The hook's answer is final for Hide and Show. Only Notspecified falls through to the
            ' built-in rule based on ViewMode and the value.
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_DateBooked")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode a booking date equal to Date.MinValue counts as no
                            ' value and hides the field. In every other view mode the field is
                            ' shown whatever its value.
                            If ConsultationEventBooking_DateBooked = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three named ones hides the field;
                ' the same default applies in every _Visible property here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblConsultationEventBooking, column Notes and a
    ''' MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "Notes", MaxLength:=4000)>
    Public ReadOnly Property ConsultationEventBooking_Notes As String
        Get
            ' In design mode a fixed text is returned, so the booking lookup object is never
            ' touched and may be Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If
            ' The null-conditional read yields Nothing when
            ' ConsultationEventBooking_ConsultationEventBookingLK is Nothing. It does not throw in
            ' that case.
            Return ConsultationEventBooking_ConsultationEventBookingLK?.Notes
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_Notes_Label() As String
        Get
            Dim _ret as String = ""
            ' The key "ConsultationEventBooking_Notes" is the same string the _Visible property
            ' passes to UserCodeCheckVisibility, so one key covers both the label and the
            ' visibility hooks.
            If UserGetLabelDsc("ConsultationEventBooking_Notes", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Visual Basic's string = treats Nothing and "" as equal. Notes is
                            ' therefore hidden in Details mode both when the lookup object is
                            ' missing and when the stored text is empty.
                            If ConsultationEventBooking_Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ContactJoined is a nullable Date, so "no value" is HasValue = False rather than
    ''' Date.MinValue.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "ContactJoined")>
    Public ReadOnly Property ConsultationEventBooking_ContactJoined As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed date parsed from a literal by CDate, so the designer
                ' always has a value to format.
                Return CDate("01-Jan-2000")
            End If
            Return ConsultationEventBooking_ConsultationEventBookingLK?.ContactJoined
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ContactJoined_Formatted As String
        Get
            Dim _ret As String = ""
            ' UserGetFormattedValue may supply the display text. If it returns False and a date is
            ' present, the text is built here; a date with no value leaves the result as "".
            If Me.UserGetFormattedValue("ConsultationEventBooking_ContactJoined", _ret) = False then
                If ConsultationEventBooking_ContactJoined.HasValue = True    Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the abbreviated month name and
                    ' a two-digit year, joined by hyphens. The month name follows
                    ' CurrentUICulture, not CurrentCulture. The nullable boxes to its Date value,
                    ' so the custom pattern applies to the date itself.
                    _ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsultationEventBooking_ContactJoined)
                End If
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ContactJoined_Label() As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("ConsultationEventBooking_ContactJoined", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("ContactJoined", "Contact Joined")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ContactJoined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_ContactJoined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode a ContactJoined without a value hides the field. A
                            ' date of any value, including Date.MinValue, keeps it visible.
                            If ConsultationEventBooking_ContactJoined.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this Boolean property with column TeacherPresentAtStart of
    ''' tblConsultationEventBooking. Design mode returns False.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "TeacherPresentAtStart")>
    Public ReadOnly Property ConsultationEventBooking_TeacherPresentAtStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup's TeacherPresentAtStart value is returned as a Boolean.
            Return ConsultationEventBooking_ConsultationEventBookingLK?.TeacherPresentAtStart
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_TeacherPresentAtStart_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("ConsultationEventBooking_TeacherPresentAtStart", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("TeacherPresentAtStart", "Teacher Present At Start")
            End If
            Return _ret
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string and date fields, Notspecified here returns True in every view mode. No
    ''' test of the value is made, so the field shows even in Details mode.
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_TeacherPresentAtStart_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_TeacherPresentAtStart")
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
    ''' Rating is a Byte taken from the booking lookup object. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "Rating")>
    Public ReadOnly Property ConsultationEventBooking_Rating As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ConsultationEventBooking_ConsultationEventBookingLK?.Rating
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_Rating_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("ConsultationEventBooking_Rating", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return _ret
        End Get
    End Property
    ''' <summary>
    ''' As with TeacherPresentAtStart, the fallback for Notspecified shows the rating regardless of
    ''' ViewMode or its value, including 0.
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_Rating_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_Rating")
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
    ''' The attribute tags Comment with column Comment of tblConsultationEventBooking and a
    ''' MaxLength of 1000, a quarter of the 4000 given to Notes.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "Comment", MaxLength:=1000)>
    Public ReadOnly Property ConsultationEventBooking_Comment As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Comment Value)"
            End If
            Return ConsultationEventBooking_ConsultationEventBookingLK?.Comment
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_Comment_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("ConsultationEventBooking_Comment", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("Comment", "Comment")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_Comment_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_Comment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The same Nothing-equals-"" comparison as for Notes applies here. A
                            ' missing booking lookup object or an empty comment both hide the
                            ' field in Details mode.
                            If ConsultationEventBooking_Comment = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' NotificationSent is a nullable Date read from the booking lookup object. It is Nothing both
    ''' when the stored value is empty and when the lookup object is Nothing.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "NotificationSent")>
    Public ReadOnly Property ConsultationEventBooking_NotificationSent As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return ConsultationEventBooking_ConsultationEventBookingLK?.NotificationSent
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_NotificationSent_Formatted As String
        Get
            Dim _ret As String = ""
            ' The user formatting hook is consulted first. Without it, a present value is rendered
            ' as dd-MMM-yy in the UI culture, and an absent one gives "".
            If Me.UserGetFormattedValue("ConsultationEventBooking_NotificationSent", _ret) = False then
                If ConsultationEventBooking_NotificationSent.HasValue = True    Then
                    _ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsultationEventBooking_NotificationSent)
                End If
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_NotificationSent_Label() As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("ConsultationEventBooking_NotificationSent", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_NotificationSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_NotificationSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode the field is hidden when there is no
                            ' NotificationSent date. Other view modes always show it once the hook
                            ' says Notspecified.
                            If ConsultationEventBooking_NotificationSent.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ReminderSent follows the same nullable-date pattern as NotificationSent and ContactJoined:
    ''' design mode returns a fixed date, and otherwise the value is read from the booking lookup
    ''' object.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "ReminderSent")>
    Public ReadOnly Property ConsultationEventBooking_ReminderSent As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return ConsultationEventBooking_ConsultationEventBookingLK?.ReminderSent
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ReminderSent_Formatted As String
        Get
            Dim _ret As String = ""
            ' The formatted text is "" unless the hook supplies one or a reminder date exists.
            ' With a date, the shared dd-MMM-yy pattern is used.
            If Me.UserGetFormattedValue("ConsultationEventBooking_ReminderSent", _ret) = False then
                If ConsultationEventBooking_ReminderSent.HasValue = True    Then
                    _ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsultationEventBooking_ReminderSent)
                End If
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ReminderSent_Label() As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("ConsultationEventBooking_ReminderSent", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("ReminderSent", "Reminder Sent")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ReminderSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_ReminderSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' A reminder date without a value hides the field in Details mode
                            ' only.
                            If ConsultationEventBooking_ReminderSent.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "ConsultationEventSession Properties"

    ''' <summary>
    ''' The fields in this region read from ConsultationEventSession_ConsultationEventSessionLK
    ''' instead of the booking lookup object. They use the same label, visibility and format hooks
    ''' with keys prefixed "ConsultationEventSession_".
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ConsultationEvent")>
    Public ReadOnly Property ConsultationEventSession_ConsultationEvent As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a fixed literal, so no session lookup is
                ' needed.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ConsultationEventSession_ConsultationEventSessionLK?.ConsultationEvent
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ConsultationEvent_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("ConsultationEventSession_ConsultationEvent", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return _ret
        End Get
    End Property
    ''' <summary>
    ''' Guid fields have no empty test in the fallback. Notspecified shows ConsultationEvent in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_ConsultationEvent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_ConsultationEvent")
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
    ''' TeacherID is a Guid read from the session lookup object. Design mode returns a Guid parsed
    ''' from the same fixed literal.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "TeacherID")>
    Public ReadOnly Property ConsultationEventSession_TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ConsultationEventSession_ConsultationEventSessionLK?.TeacherID
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_TeacherID_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("ConsultationEventSession_TeacherID", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return _ret
        End Get
    End Property
    ''' <summary>
    ''' Like the other Guid and Boolean fields, TeacherID is shown on Notspecified in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_TeacherID")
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
    ''' FromDate is a non-nullable Date. Its "no value" marker in the visibility rule is therefore
    ''' Date.MinValue rather than HasValue.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "FromDate")>
    Public ReadOnly Property ConsultationEventSession_FromDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return ConsultationEventSession_ConsultationEventSessionLK?.FromDate
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_FromDate_Formatted As String
        Get
            Dim _ret As String = ""
            ' If the hook returns False, the date is formatted with no HasValue guard, because
            ' Date cannot be Nothing. A Date.MinValue therefore goes through the same dd-MMM-yy
            ' pattern as any other date.
            If Me.UserGetFormattedValue("ConsultationEventSession_FromDate", _ret) = False then
                _ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsultationEventSession_FromDate)
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_FromDate_Label() As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("ConsultationEventSession_FromDate", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_FromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode a FromDate equal to Date.MinValue hides the field,
                            ' matching the DateBooked rule in the booking region.
                            If ConsultationEventSession_FromDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ToDate mirrors FromDate: it is a non-nullable Date from the session lookup object, and
    ''' design mode returns a fixed date.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ToDate")>
    Public ReadOnly Property ConsultationEventSession_ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return ConsultationEventSession_ConsultationEventSessionLK?.ToDate
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ToDate_Formatted As String
        Get
            Dim _ret As String = ""
            If Me.UserGetFormattedValue("ConsultationEventSession_ToDate", _ret) = False then
                ' The formatting is unconditional once the hook declines, as for FromDate, so the
                ' two dates of a session always render in the same pattern and culture.
                _ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsultationEventSession_ToDate)
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ToDate_Label() As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("ConsultationEventSession_ToDate", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_ToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Date.MinValue marks an empty ToDate and hides it in Details mode.
                            ' Every other value shows it.
                            If ConsultationEventSession_ToDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastNotification is nullable, unlike the session's FromDate and ToDate. Its empty test is
    ''' therefore HasValue.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "LastNotification")>
    Public ReadOnly Property ConsultationEventSession_LastNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return ConsultationEventSession_ConsultationEventSessionLK?.LastNotification
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_LastNotification_Formatted As String
        Get
            Dim _ret As String = ""
            ' The hook is asked first. If it declines, a present LastNotification is formatted as
            ' dd-MMM-yy under CurrentUICulture, and an absent one leaves "".
            If Me.UserGetFormattedValue("ConsultationEventSession_LastNotification", _ret) = False then
                If ConsultationEventSession_LastNotification.HasValue = True    Then
                    _ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsultationEventSession_LastNotification)
                End If
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_LastNotification_Label() As String
        Get
            Dim _ret As String = ""
            If UserGetLabelDsc("ConsultationEventSession_LastNotification", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property ConsultationEventSession_LastNotification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession_LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode the field is hidden when the session has no
                            ' LastNotification. Other view modes show it once the hook returns
                            ' Notspecified.
                            If ConsultationEventSession_LastNotification.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "OriginalDiaryID Properties"

    ''' <summary>
    ''' The fields in this region read from OriginalDiaryID_DiaryLK and carry table tblDiary in
    ''' their attributes. Their hook keys are prefixed "OriginalDiaryID_".
    ''' </summary>
    <VSEditor("tblDiary", "Owner")>
    Public ReadOnly Property OriginalDiaryID_Owner As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Owner is a Guid read through null-conditional access on the diary lookup object.
            Return OriginalDiaryID_DiaryLK?.Owner
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Owner_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("OriginalDiaryID_Owner", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return _ret
        End Get
    End Property
    ''' <summary>
    ''' Owner, a Guid, has no empty test. Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_Owner_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_Owner")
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
    ''' Subject is tagged with a MaxLength of 250, the same as Location.
    ''' </summary>
    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public ReadOnly Property OriginalDiaryID_Subject As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Subject Value)"
            End If
            Return OriginalDiaryID_DiaryLK?.Subject
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Subject_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("OriginalDiaryID_Subject", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Nothing and "" compare equal, so a missing diary lookup object or a
                            ' blank subject hides Subject in Details mode.
                            If OriginalDiaryID_Subject = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Location is read from the diary lookup object, and design mode returns a fixed text.
    ''' </summary>
    <VSEditor("tblDiary", "Location", MaxLength:=250)>
    Public ReadOnly Property OriginalDiaryID_Location As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Location Value)"
            End If
            Return OriginalDiaryID_DiaryLK?.Location
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Location_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("OriginalDiaryID_Location", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Location_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode Location is hidden when it is Nothing or empty, by
                            ' the same string rule as Subject.
                            If OriginalDiaryID_Location = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' SubLocation is tagged with a MaxLength of 100, the smallest text limit among the diary
    ''' fields.
    ''' </summary>
    <VSEditor("tblDiary", "SubLocation", MaxLength:=100)>
    Public ReadOnly Property OriginalDiaryID_SubLocation As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubLocation Value)"
            End If
            Return OriginalDiaryID_DiaryLK?.SubLocation
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_SubLocation_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("OriginalDiaryID_SubLocation", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_SubLocation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_SubLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' An empty or missing SubLocation hides it in Details mode. Showing it
                            ' therefore does not depend on whether Location is shown.
                            If OriginalDiaryID_SubLocation = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Description is tagged with a MaxLength of 1000, matching the booking Comment.
    ''' </summary>
    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public ReadOnly Property OriginalDiaryID_Description As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Description Value)"
            End If
            Return OriginalDiaryID_DiaryLK?.Description
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Description_Label() As String
        Get
            Dim _ret as String = ""
            If UserGetLabelDsc("OriginalDiaryID_Description", _ret) = False then
                _ret = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return _ret
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Description_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The Details-mode empty test for Description treats Nothing and ""
                            ' alike, so the field appears only when the diary record has text.
                            If OriginalDiaryID_Description = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ContactCategory is an Integer read from the diary lookup object. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDiary", "ContactCategory")>
    Public ReadOnly Property OriginalDiaryID_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return OriginalDiaryID_DiaryLK?.ContactCategory
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_ContactCategory_Formatted As String
        Get
            Dim _ret As String = ""
            ' UserGetFormattedValue is asked with the key "OriginalDiaryID_ContactCategory". When
            ' it returns True, its text in _ret is what gets displayed.
            If Me.UserGetFormattedValue("OriginalDiaryID_ContactCategory", _ret) = False then
                Dim v As Integer = OriginalDiaryID_ContactCategory
                _ret = "" 
            End If
            Return _ret
        End Get
    End Property

#End Region

End Class
