' Exposes read-only fields from the group member record reached through
' GroupMemberID_GroupMemberLK for the remission form. Each field is a value property with a _Label
' and usually a _Visible companion, and dates, amounts and XML also get a _Formatted companion.
' Every value getter reads the lookup again through ?. and keeps no state of its own; when
' Bootstrapper.IsDesignMode is set it returns a fixed constant instead. The label, format and
' visibility getters first ask a User* override hook and use their built-in rule only when that
' hook returns False. Visibility follows one pattern: an explicit Hide or Show wins, otherwise
' Create mode hides empty fields and every other view mode shows them.
Imports Tortenix.Xperios.Core
Imports System.Data.Common
Imports Tortenix.Xperios.Models

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Property Definitions"

#Region "FORMS"
#Region "RemissionForm"

    ''' <summary>
    ''' Returns the text that UserGetLabelDsc writes into _t when the hook reports True. Otherwise
    ''' the language table is queried with the key Booker and a fallback text, so the displayed
    ''' label can change without any edit to this class.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Booker_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Booker", _t) Then _t = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return _t
        End Get
    End Property
    ''' <summary>
    ''' The result of the override hook decides first, and the view mode is considered only when the
    ''' hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Booker_Visible As Boolean
        Get
            ' An enum value other than the three listed falls to Case Else and hides the field, so
            ' any new member added to CheckVisibilityEnum hides every field here until it is
            ' handled.
            Select Case UserCodeCheckVisibility("GroupMemberID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Create mode looks at the value; in every other mode the field is shown
                    ' whether it is filled or not.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' In Create mode a Booker with no value hides the field, and any
                            ' non-Nothing value shows it.
                            If GroupMemberID_Booker Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VSEditor ties this property to the LeaveRequestNotificationDate column of tblGroupMember.
    ''' The value itself comes only from the looked-up member.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate As Date?
        Get
            ' Under design mode the string literal is converted to the Date? return type, and the
            ' lookup is never touched.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The ?. operator gives Nothing when no member is looked up, and the nullable return
            ' type carries that on to the Formatted and Visible getters.
            Return GroupMemberID_GroupMemberLK?.LeaveRequestNotificationDate
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim _t As String = ""
            ' The two nested single-line Ifs apply the built-in format only when the hook declines
            ' and the date has a value, so a missing date yields an empty string. The pattern
            ' gives a two-digit day, the month name abbreviated by CurrentUICulture, and a
            ' two-digit year.
            If Not UserGetFormattedValue("GroupMemberID_LeaveRequestNotificationDate", _t) Then If GroupMemberID_LeaveRequestNotificationDate IsNot Nothing Then _t = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestNotificationDate)
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Label As String
        Get
            Dim _t As String = ""
            ' The resource key is the column name, but the fallback text is the shorter word
            ' Notification, so the label reads differently from the other date fields when no
            ' translation exists.
            If Not UserGetLabelDsc("GroupMemberID_LeaveRequestNotificationDate", _t) Then _t = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Is Nothing is true both when no member is looked up and when the
                            ' member has no notification date, and either case hides the field in
                            ' Create mode.
                            If GroupMemberID_LeaveRequestNotificationDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Bound to the LeaveRequestDate column of tblGroupMember and read through the same lookup as
    ''' the notification date.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate As Date?
        Get
            ' This is the same design-time constant as the other date fields; it is converted from
            ' the string literal on return.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return GroupMemberID_GroupMemberLK?.LeaveRequestDate
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Formatted As String
        Get
            Dim _t As String = ""
            ' A date with no value skips String.Format entirely, so the formatted text is empty
            ' instead of a formatted default date.
            If Not UserGetFormattedValue("GroupMemberID_LeaveRequestDate", _t) Then If GroupMemberID_LeaveRequestDate IsNot Nothing Then _t = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestDate)
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Label As String
        Get
            Dim _t As String = ""
            ' Falls back to the language key LeaveRequestDate with its spaced English text when no
            ' override label is supplied.
            If Not UserGetLabelDsc("GroupMemberID_LeaveRequestDate", _t) Then _t = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Hidden in Create mode when the lookup is missing or the request date
                            ' is unset.
                            If GroupMemberID_LeaveRequestDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1000 is passed to the editor attribute. This getter does not enforce it and
    ''' returns whatever length the lookup holds.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo As String
        Get
            ' Design mode returns a literal text so the designer shows a non-empty value.
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            Return GroupMemberID_GroupMemberLK?.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveRequestInfo", _t) Then _t = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' VB's = operator treats Nothing as equal to the empty literal, so
                            ' both a missing lookup and blank text hide the field in Create mode.
                            If GroupMemberID_LeaveRequestInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to LeaveReasonInfo with the same 1000 MaxLength as LeaveRequestInfo.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            ' Returns Nothing when no member is looked up; the Visible check below handles that
            ' through string equality.
            Return GroupMemberID_GroupMemberLK?.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveReasonInfo", _t) Then _t = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' As with LeaveRequestInfo, a Nothing value and a blank value both
                            ' count as empty here.
                            If GroupMemberID_LeaveReasonInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable Guid key read from the member record. No text or formatting is built for
    ''' it in this class.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property GroupMemberID_LeaveReason As Guid?
        Get
            ' Design mode parses a fixed literal into a Guid, so the property has a non-Nothing
            ' value in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.LeaveReason

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveReason_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveReason", _t) Then _t = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' A Guid? with no value, or a missing lookup, hides the field in
                            ' Create mode; any Guid value shows it.
                            If GroupMemberID_LeaveReason Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other dates, this property is a non-nullable Date, so the Formatted and Visible
    ''' getters below never meet Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime As Date
        Get
            ' The design-time string is converted to Date on return, just like the nullable date
            ' fields.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return GroupMemberID_GroupMemberLK?.ApplicationDateTime
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted As String
        Get
            Dim _t As String = ""
            ' There is no null check because the type cannot hold Nothing; a default Date would be
            ' formatted like any other value.
            If Not UserGetFormattedValue("GroupMemberID_ApplicationDateTime", _t) Then _t = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ApplicationDateTime)
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ApplicationDateTime", _t) Then _t = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' For a non-nullable Date, = Nothing compares with the type's default
                            ' value, Date.MinValue. Only that exact value hides the field in
                            ' Create mode.
                            If GroupMemberID_ApplicationDateTime = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor gets MaxLength 20, the shortest of the text fields here.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            ' Returns Nothing when the lookup is missing, and the Visible getter treats that as
            ' empty.
            Return GroupMemberID_GroupMemberLK?.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationRef_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ApplicationRef", _t) Then _t = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' An empty reference, or one that is Nothing, hides the field in
                            ' Create mode.
                            If GroupMemberID_ApplicationRef = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another nullable Guid key taken directly from the member record.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm As Guid?
        Get
            ' The design-time value comes from parsing the same fixed literal as the other Guid
            ' fields.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupMemberID_GroupMemberLK?.AdditionalInformationForm

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AdditionalInformationForm", _t) Then _t = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Hidden in Create mode only while the Guid has no value.
                            If GroupMemberID_AdditionalInformationForm Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This raw XML text is bound with MaxLength 10000. Use the Formatted companion for display.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            ' Returns the XML string exactly as the lookup holds it, with no parsing here.
            Return GroupMemberID_GroupMemberLK?.AdditionalInformationXML
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted As String
        Get
            Dim _t As String = ""
            ' When no override formats it, the raw XML is passed to CoreFunctions.FormatXMLContent
            ' for display; GroupMemberID_AdditionalInformationXML itself stays unchanged.
            If Not UserGetFormattedValue("GroupMemberID_AdditionalInformationXML", _t) Then _t = CoreFunctions.FormatXMLContent(GroupMemberID_AdditionalInformationXML)
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AdditionalInformationXML", _t) Then _t = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' The empty check tests the raw XML, not the formatted text, so
                            ' formatting never affects whether the field shows.
                            If GroupMemberID_AdditionalInformationXML = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid key read from the member record, with no formatted form.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator keeps a missing lookup from raising an error and gives a Guid? with
            ' no value instead.
            Return GroupMemberID_GroupMemberLK?.AuditionApplicant

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AuditionApplicant", _t) Then _t = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Create mode hides the field until a Guid is present.
                            If GroupMemberID_AuditionApplicant Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid key read from the member record; like the other Guid fields it has only a
    ''' label and a visibility companion.
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A member with no Debtor and a missing lookup both give a Guid? with no value.
            Return GroupMemberID_GroupMemberLK?.Debtor

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Debtor_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Debtor", _t) Then _t = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Create mode shows the field only when a Debtor Guid is present.
                            If GroupMemberID_Debtor Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid key read from the member record.
    ''' </summary>
    <VSEditor("tblGroupMember", "ActivityRate")>
    Public ReadOnly Property GroupMemberID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup is read again on every call, so the value follows the current member
            ' without any caching here.
            Return GroupMemberID_GroupMemberLK?.ActivityRate

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ActivityRate_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ActivityRate", _t) Then _t = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Hidden in Create mode while the ActivityRate key has no value.
                            If GroupMemberID_ActivityRate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first of two parallel bursary keys. Each key has a Decimal amount declared further down.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property GroupMemberID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The key and its amount are read independently, so one can be set while the other is
            ' empty.
            Return GroupMemberID_GroupMemberLK?.Bursary1

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary1_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary1", _t) Then _t = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Visibility depends only on this key and not on
                            ' GroupMemberID_Bursary1Amt.
                            If GroupMemberID_Bursary1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second bursary key, with the same shape as Bursary1.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property GroupMemberID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This reads the Bursary2 member of the lookup and no other field.
            Return GroupMemberID_GroupMemberLK?.Bursary2

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary2_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary2", _t) Then _t = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Hidden in Create mode while no Bursary2 key is set.
                            If GroupMemberID_Bursary2 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Decimal, so the amount always has a number for formatting and
    ''' comparison.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property GroupMemberID_Bursary1Amt As Decimal
        Get
            ' Design mode returns the integer 1, which widens to the Decimal 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Return GroupMemberID_GroupMemberLK?.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Formatted As String
        Get
            Dim _t As String = ""
            ' {0:c} is formatted with no explicit provider, so it follows the thread's
            ' CurrentCulture rather than the CurrentUICulture the date fields use. For example,
            ' 1250.5 under en-GB becomes £1,250.50.
            If Not UserGetFormattedValue("GroupMemberID_Bursary1Amt", _t) Then _t = String.Format("{0:c}", GroupMemberID_Bursary1Amt)
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary1Amt", _t) Then _t = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' For a Decimal, = Nothing is the same as = 0, so a zero amount hides
                            ' in Create mode: 0 returns False, while 250.00 returns True.
                            If GroupMemberID_Bursary1Amt = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second bursary amount, a non-nullable Decimal like Bursary1Amt.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property GroupMemberID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' This mirrors Bursary1Amt and reads the Bursary2Amt member of the same lookup.
            Return GroupMemberID_GroupMemberLK?.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Formatted As String
        Get
            Dim _t As String = ""
            ' Currency formatting follows CurrentCulture, so the symbol and separators change with
            ' the thread's culture and not with the UI language.
            If Not UserGetFormattedValue("GroupMemberID_Bursary2Amt", _t) Then _t = String.Format("{0:c}", GroupMemberID_Bursary2Amt)
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Bursary2Amt", _t) Then _t = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return _t
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' A zero amount counts as empty in Create mode, so a bursary of 0.00
                            ' is hidden just as an unset one is.
                            If GroupMemberID_Bursary2Amt = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid key for the remission entry on the member record.
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property GroupMemberID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns a Guid? with no value when the member or its Remission key is absent.
            Return GroupMemberID_GroupMemberLK?.Remission

        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Remission_Label As String
        Get
            Dim _t As String = ""
            ' The fallback uses the key Remission with the same English text, so without a
            ' translation or an override the label reads Remission.
            If Not UserGetLabelDsc("GroupMemberID_Remission", _t) Then _t = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return _t
        End Get
    End Property
#End Region
#End Region

#End Region

End Class
