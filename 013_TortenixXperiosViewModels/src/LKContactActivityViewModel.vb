' Presents one contact activity record to the UI as bindable properties: each field has a value, a
' _Label and a _Visible flag, and the dates and the activity type also have a _Formatted string.
' Value getters read the model stored in LKBaseModel. They return fixed sample values when
' Bootstrapper.IsDesignMode is set or no model is loaded. Label and format getters first ask
' UserGetLabelDsc or UserGetFormattedValue for a result keyed by the field name, then fall back to
' XperiosLanguage or a built-in format. Visibility getters turn UserCodeCheckVisibility for the
' same key into a Boolean. Nothing is cached, so every read recomputes from the current model and
' hooks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
''' <summary>
''' The plain value properties, ID aside, and Archive, DisplayName and the model property are bound
''' to ILKContactActivityViewModel. The _Label, _Visible and _Formatted members exist only on the
''' class, so code that holds just the interface cannot reach them.
''' </summary>
Public Class LKContactActivityViewModel
    Inherits LKBaseViewModel
    Implements ILKContactActivityViewModel

#Region "Loaded Model"
    ''' <summary>
    ''' Typed view of the shared model slot: this property and any code that uses LKBaseModel read
    ''' and write the same object, so whatever is stored there must be usable as an
    ''' LKContactActivityModel.
    ''' </summary>
    Public Property LKContactActivityModel As LKContactActivityModel Implements ILKContactActivityViewModel.LKContactActivityModel
        Get
            ' The value comes straight from LKBaseModel on each read; no copy is kept here, so
            ' replacing LKBaseModel elsewhere changes every value property at once.
            Return LKBaseModel
        End Get
        Set(value As LKContactActivityModel)
            ' Storing into LKBaseModel is what makes the new record visible to all the value
            ' getters below, because none of them hold their own field.
            LKBaseModel = value
            ' Change notice is raised for this property name only, not for Subject, DateStamp or
            ' the other properties that read the model, so bindings on those are refreshed only if
            ' something else raises for them.
            RaisePropertyChanged("LKContactActivityModel")
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Overrides the base ID; unlike most value properties it is not tied to the interface through
    ''' an Implements clause.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is assigned, the getter returns a Guid parsed from
            ' a fixed string and does not touch the model, so reading ID never throws for a
            ' missing model.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKContactActivityModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Heading label for the record as a whole; key "ContactActivity" has no matching value
    ''' property, only this label and ContactActivity_Visible.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc fills dsc ByRef and returns True when it supplied the text. Only on
            ' False is the language lookup used, with key "ContactActivity" and "Contact Activity"
            ' as its default text, so a user override always wins over the language table.
            If Not UserGetLabelDsc("ContactActivity", dsc) Then dsc = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Whole-record visibility: it is shown unless the user rule for "ContactActivity" says Hide.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Visible() As Boolean
        Get
            ' Every _Visible property follows this shape: Hide gives False and Show gives True.
            ' Notspecified gives either True or a test of the field's current value.
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns an enum value none of the three
            ' cases match; such a value hides the element.
            Return False
        End Get
    End Property
    Public ReadOnly Property Subject As String Implements ILKContactActivityViewModel.Subject
        Get
            ' With no model loaded this returns the literal "(Subject Value)", not Nothing.
            ' Subject_Visible and DisplayName therefore see a non-empty subject in that state.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(Subject Value)" Else Return LKContactActivityModel.Subject
        End Get
    End Property
    ''' <summary>
    ''' Same override-then-language lookup as the other labels, keyed "Subject" with "Subject" as
    ''' default text.
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Subject", dsc) Then dsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' VB string equality treats Nothing as equal to "". An unset subject and an empty
                ' one are both hidden when no rule is given; the design-mode text "(Subject
                ' Value)" is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Subject = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UserID As Guid Implements ILKContactActivityViewModel.UserID
        Get
            ' UserID is a non-nullable Guid; with no model it returns the same fixed parsed Guid
            ' as ID.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKContactActivityModel.UserID
        End Get
    End Property
    Public ReadOnly Property UserID_Label As String
        Get
            Dim dsc As String = ""
            ' Default text "User ID" is used only when no user label override exists for key
            ' "UserID".
            If Not UserGetLabelDsc("UserID", dsc) Then dsc = XperiosLanguage.GetLanguageString("UserID", "User ID")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property UserID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike Subject, the user id does not depend on its value: with no rule it is
                ' always shown, even when the Guid came from the no-model branch.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DateStamp As DateTime Implements ILKContactActivityViewModel.DateStamp
        Get
            ' CDate parses "01-Jan-2000" under the current culture, so the returned DateTime
            ' depends on that culture being able to read this text.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return CDate("01-Jan-2000") Else Return LKContactActivityModel.DateStamp
        End Get
    End Property
    Public ReadOnly Property DateStamp_Formatted As String
        Get
            Dim value As String = ""
            ' Without a user-supplied format, DateStamp is written as two-digit day, culture month
            ' abbreviation and two-digit year. Month names come from CurrentUICulture, and the
            ' time of day is dropped.
            If Not UserGetFormattedValue("DateStamp", value) Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStamp)
            Return value
        End Get
    End Property
    Public ReadOnly Property DateStamp_Label As String
        Get
            Dim dsc As String = ""
            ' Language key "DateStamp", default text "Date Stamp".
            If Not UserGetLabelDsc("DateStamp", dsc) Then dsc = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property DateStamp_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateStamp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Comparing a DateTime to Nothing compares it to the default DateTime value. A
                ' model whose DateStamp was never set is hidden under Notspecified, while any real
                ' date is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If DateStamp = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable, unlike DateStamp: a loaded model may report no scheduled time, which flows through
    ''' as Nothing.
    ''' </summary>
    Public ReadOnly Property ScheduledTime As DateTime? Implements ILKContactActivityViewModel.ScheduledTime
        Get
            ' The no-model branch returns a fixed parsed date, so the property has a value then.
            ' Only a loaded model with no ScheduledTime yields Nothing.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return CDate("01-Jan-2000") Else Return If(LKContactActivityModel Is Nothing, CType(Nothing, DateTime?), LKContactActivityModel.ScheduledTime)
        End Get
    End Property
    Public ReadOnly Property ScheduledTime_Formatted As String
        Get
            Dim value As String = ""
            ' Two single-line Ifs nest here. When the user hook declines and ScheduledTime is
            ' Nothing, value stays "", so an unscheduled activity formats as an empty string
            ' rather than a date.
            If Not UserGetFormattedValue("ScheduledTime", value) Then If ScheduledTime.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduledTime)
            Return value
        End Get
    End Property
    Public ReadOnly Property ScheduledTime_Label As String
        Get
            Dim dsc As String = ""
            ' Language key "ScheduledTime", default text "Scheduled Time".
            If Not UserGetLabelDsc("ScheduledTime", dsc) Then dsc = XperiosLanguage.GetLanguageString("ScheduledTime", "Scheduled Time")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ScheduledTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduledTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no rule, visibility follows HasValue: a loaded model with no scheduled time
                ' hides the field, and the no-model branch, which always has a value, shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Not ScheduledTime.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable completion moment; Nothing from a loaded model is how an activity without a
    ''' Completed value reaches the UI.
    ''' </summary>
    Public ReadOnly Property Completed As DateTime? Implements ILKContactActivityViewModel.Completed
        Get
            ' As with ScheduledTime, the no-model branch returns the fixed CDate value, so
            ' Completed.HasValue is True there.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return CDate("01-Jan-2000") Else Return If(LKContactActivityModel Is Nothing, CType(Nothing, DateTime?), LKContactActivityModel.Completed)
        End Get
    End Property
    Public ReadOnly Property Completed_Formatted As String
        Get
            Dim value As String = ""
            ' Same shape as ScheduledTime_Formatted: the user hook first, then the date-only
            ' format only when Completed has a value, otherwise "".
            If Not UserGetFormattedValue("Completed", value) Then If Completed.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Completed)
            Return value
        End Get
    End Property
    Public ReadOnly Property Completed_Label As String
        Get
            Dim dsc As String = ""
            ' Language key and default text are both "Completed".
            If Not UserGetLabelDsc("Completed", dsc) Then dsc = XperiosLanguage.GetLanguageString("Completed", "Completed")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Completed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Completed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no rule, an activity lacking a Completed value hides this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Not Completed.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer code for the kind of activity; ContactActivityType_Formatted below turns it into
    ''' text.
    ''' </summary>
    Public ReadOnly Property ContactActivityType As Integer Implements ILKContactActivityViewModel.ContactActivityType
        Get
            ' With no model this returns 0, which the formatter shows as "All" and which
            ' ContactActivityType_Visible treats as empty.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return 0 Else Return LKContactActivityModel.ContactActivityType
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_Formatted As String
        Get
            Dim value As String = ""
            ' The code-to-text table is used only when UserGetFormattedValue does not supply text.
            ' A user override is returned as is by the final Return value.
            If Not UserGetFormattedValue("ContactActivityType", value) Then
                ' Select Case matches by value, so the case order here has no effect. For example,
                ' 11 gives "Message With Email Notification" and 13 gives the SMS variant.
                Select Case ContactActivityType
                    Case 0 : Return "All"
                    Case 1 : Return "Note"
                    Case 10 : Return "Task"
                    Case 11 : Return "Message With Email Notification"
                    Case 13 : Return "Message With Email and SMS Notification"
                    Case 2 : Return "PhoneCall"
                    Case 3 : Return "PhoneCall Received"
                    Case 4 : Return "Email Sent"
                    Case 5 : Return "Email Received"
                    Case 6 : Return "Text sent"
                    Case 7 : Return "Text Received"
                    Case 8 : Return "Letter Sent"
                    Case 9 : Return "Letter Received"
                End Select
                ' Codes with no case, such as 12 or any negative number, format as an empty
                ' string; these texts are fixed English and do not pass through XperiosLanguage.
                Return ""
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_Label As String
        Get
            Dim dsc As String = ""
            ' Language key "ContactActivityType", default text "Contact Activity Type".
            If Not UserGetLabelDsc("ContactActivityType", dsc) Then dsc = XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Code 0 hides the field when no rule exists, even though the formatter names 0
                ' "All"; with no model loaded the type is 0, so it is hidden then too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ContactActivityType = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option flags follow, one for each of the 13 codes the formatter names. Each asks
    ''' UserCodeCheckVisibility for "ContactActivityType_" plus the option name and defaults to
    ''' shown, whatever the current ContactActivityType is.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_All_Visible() As Boolean
        Get
            ' Only Hide from the rule for this key turns the "All" option off.
            Select Case UserCodeCheckVisibility("ContactActivityType_All")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_Note_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_Note")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key "ContactActivityType_Task"; the flag depends only on the rule, not on the record.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Task_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_Task")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key spells out the option, "ContactActivityType_MessageWithEmailNotification", so a rule
    ''' must use that full name.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_MessageWithEmailNotification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_MessageWithEmailNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option flag for the email-and-SMS message kind, keyed
    ''' "ContactActivityType_MessageWithEmailAndSMSNotification".
    ''' </summary>
    Public ReadOnly Property ContactActivityType_MessageWithEmailAndSMSNotification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_MessageWithEmailAndSMSNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key "ContactActivityType_PhoneCall"; shown unless the rule hides it.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_PhoneCall_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_PhoneCall")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_PhoneCallReceived_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_PhoneCallReceived")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_EmailSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_EmailSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_EmailReceived_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_EmailReceived")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The key is spelled "ContactActivityType_Textsent" with a lowercase s; a rule has to use
    ''' exactly this spelling to reach this flag.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Textsent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_Textsent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_TextReceived_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_TextReceived")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactActivityType_LetterSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_LetterSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Last per-option flag, keyed "ContactActivityType_LetterReceived".
    ''' </summary>
    Public ReadOnly Property ContactActivityType_LetterReceived_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType_LetterReceived")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CCMail As String Implements ILKContactActivityViewModel.CCMail
        Get
            ' With no model this returns "(CCMail Value)", so CCMail_Visible shows the field in
            ' that state.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(CCMail Value)" Else Return LKContactActivityModel.CCMail
        End Get
    End Property
    Public ReadOnly Property CCMail_Label As String
        Get
            Dim dsc As String = ""
            ' Key and default text are both "CCMail", unspaced unlike most defaults here.
            If Not UserGetLabelDsc("CCMail", dsc) Then dsc = XperiosLanguage.GetLanguageString("CCMail", "CCMail")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property CCMail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Nothing or "" hides the CC list when no rule is given, by the same VB string
                ' equality as Subject.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If CCMail = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property BCCMail As String Implements ILKContactActivityViewModel.BCCMail
        Get
            ' BCCMail mirrors CCMail: the model value when loaded, "(BCCMail Value)" otherwise.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(BCCMail Value)" Else Return LKContactActivityModel.BCCMail
        End Get
    End Property
    Public ReadOnly Property BCCMail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("BCCMail", dsc) Then dsc = XperiosLanguage.GetLanguageString("BCCMail", "BCCMail")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property BCCMail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BCCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' An empty or unset BCC list hides the field unless a Show rule exists.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If BCCMail = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PlainContent As String Implements ILKContactActivityViewModel.PlainContent
        Get
            ' Text body as stored on the model; no conversion is done here.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(PlainContent Value)" Else Return LKContactActivityModel.PlainContent
        End Get
    End Property
    Public ReadOnly Property PlainContent_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PlainContent", dsc) Then dsc = XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PlainContent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PlainContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no rule, an activity without plain text hides this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If PlainContent = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property HTMLContent As String Implements ILKContactActivityViewModel.HTMLContent
        Get
            ' HTML body is returned exactly as the model holds it; this getter does no encoding or
            ' stripping.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(HTMLContent Value)" Else Return LKContactActivityModel.HTMLContent
        End Get
    End Property
    Public ReadOnly Property HTMLContent_Label As String
        Get
            Dim dsc As String = ""
            ' Default text "HTMLContent" is unspaced, unlike "Plain Content".
            If Not UserGetLabelDsc("HTMLContent", dsc) Then dsc = XperiosLanguage.GetLanguageString("HTMLContent", "HTMLContent")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property HTMLContent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HTMLContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Hidden when the HTML body is Nothing or "" and no rule is given.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If HTMLContent = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EmailTemplateType As Integer Implements ILKContactActivityViewModel.EmailTemplateType
        Get
            ' With no model this returns 1, not 0, so EmailTemplateType_Visible shows the field in
            ' that state.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return 1 Else Return LKContactActivityModel.EmailTemplateType
        End Get
    End Property
    Public ReadOnly Property EmailTemplateType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("EmailTemplateType", dsc) Then dsc = XperiosLanguage.GetLanguageString("EmailTemplateType", "Email Template Type")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property EmailTemplateType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A template type of 0 hides the field when no rule is given; any other code shows
                ' it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If EmailTemplateType = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EmailTemplate As Guid? Implements ILKContactActivityViewModel.EmailTemplate
        Get
            ' Nullable template reference. The no-model branch returns a fixed parsed Guid, so
            ' HasValue is True there, while a loaded model may give Nothing.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(LKContactActivityModel Is Nothing, CType(Nothing, Guid?), LKContactActivityModel.EmailTemplate)
        End Get
    End Property
    Public ReadOnly Property EmailTemplate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("EmailTemplate", dsc) Then dsc = XperiosLanguage.GetLanguageString("EmailTemplate", "Email Template")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property EmailTemplate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Visibility with no rule follows HasValue, so a loaded activity with no template
                ' hides this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Not EmailTemplate.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SecureMessageSenderID As Guid? Implements ILKContactActivityViewModel.SecureMessageSenderID
        Get
            ' Same nullable pattern as EmailTemplate: a fixed parsed Guid with no model, and the
            ' model's value, possibly Nothing, otherwise.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(LKContactActivityModel Is Nothing, CType(Nothing, Guid?), LKContactActivityModel.SecureMessageSenderID)
        End Get
    End Property
    Public ReadOnly Property SecureMessageSenderID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("SecureMessageSenderID", dsc) Then dsc = XperiosLanguage.GetLanguageString("SecureMessageSenderID", "Secure Message Sender ID")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property SecureMessageSenderID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SecureMessageSenderID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Hidden under Notspecified only when no sender id is set.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Not SecureMessageSenderID.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SubstitutionTags As String Implements ILKContactActivityViewModel.SubstitutionTags
        Get
            ' Returned as one string; any tag structure inside it is not parsed here.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(SubstitutionTags Value)" Else Return LKContactActivityModel.SubstitutionTags
        End Get
    End Property
    Public ReadOnly Property SubstitutionTags_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("SubstitutionTags", dsc) Then dsc = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property SubstitutionTags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionTags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Empty or unset tags hide the field when no rule is given.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If SubstitutionTags = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property FromAddress As String Implements ILKContactActivityViewModel.FromAddress
        Get
            ' Sender address string from the model, or "(FromAddress Value)" with no model.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(FromAddress Value)" Else Return LKContactActivityModel.FromAddress
        End Get
    End Property
    Public ReadOnly Property FromAddress_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("FromAddress", dsc) Then dsc = XperiosLanguage.GetLanguageString("FromAddress", "From Address")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property FromAddress_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' An empty sender address hides the field unless a rule says Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If FromAddress = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ProviderMessageID As String Implements ILKContactActivityViewModel.ProviderMessageID
        Get
            ' Message id string from the model, or "(ProviderMessageID Value)" when no model is
            ' loaded.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return "(ProviderMessageID Value)" Else Return LKContactActivityModel.ProviderMessageID
        End Get
    End Property
    Public ReadOnly Property ProviderMessageID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ProviderMessageID", dsc) Then dsc = XperiosLanguage.GetLanguageString("ProviderMessageID", "Provider Message ID")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ProviderMessageID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProviderMessageID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Hidden when the id is Nothing or "" and no rule is given.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ProviderMessageID = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CampaignStage As Guid? Implements ILKContactActivityViewModel.CampaignStage
        Get
            ' Nullable stage reference following the EmailTemplate pattern, with HasValue always
            ' True in the no-model branch.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(LKContactActivityModel Is Nothing, CType(Nothing, Guid?), LKContactActivityModel.CampaignStage)
        End Get
    End Property
    Public ReadOnly Property CampaignStage_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("CampaignStage", dsc) Then dsc = XperiosLanguage.GetLanguageString("CampaignStage", "Campaign Stage")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property CampaignStage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CampaignStage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A loaded activity with no campaign stage hides this field under Notspecified.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Not CampaignStage.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SMSSendResultCode As Integer Implements ILKContactActivityViewModel.SMSSendResultCode
        Get
            ' Returns 1 with no model; a loaded model's code is passed through unchanged, with no
            ' mapping to text.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return 1 Else Return LKContactActivityModel.SMSSendResultCode
        End Get
    End Property
    Public ReadOnly Property SMSSendResultCode_Label As String
        Get
            Dim dsc As String = ""
            ' Default text is "SMSSend Result Code", used as written when no override or language
            ' entry exists.
            If Not UserGetLabelDsc("SMSSendResultCode", dsc) Then dsc = XperiosLanguage.GetLanguageString("SMSSendResultCode", "SMSSend Result Code")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property SMSSendResultCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SMSSendResultCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A result code of 0 hides the field when no rule is given; any other code,
                ' including the no-model 1, shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If SMSSendResultCode = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property NoOfMessageCredits As Integer Implements ILKContactActivityViewModel.NoOfMessageCredits
        Get
            ' Credit count from the model, or 1 with no model loaded.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return 1 Else Return LKContactActivityModel.NoOfMessageCredits
        End Get
    End Property
    Public ReadOnly Property NoOfMessageCredits_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("NoOfMessageCredits", dsc) Then dsc = XperiosLanguage.GetLanguageString("NoOfMessageCredits", "No Of Message Credits")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property NoOfMessageCredits_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfMessageCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Zero credits hide the field when no rule is given, so a record that used no
                ' credits shows nothing here by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If NoOfMessageCredits = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive and is also the interface member; with no model it reports False
    ''' rather than reading anything.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Archive As Boolean Implements ILKContactActivityViewModel.Archive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityModel Is Nothing Then Return False Else Return LKContactActivityModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim dsc As String = ""
            ' Key and default text are both "Archive".
            If Not UserGetLabelDsc("Archive", dsc) Then dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Archive is shown by default whatever its value; only a Hide rule removes it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base DisplayName. Any caller that uses the base or interface member gets this
    ''' text.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property DisplayName As String Implements ILKContactActivityViewModel.DisplayName
        Get
            ' GetDisplayName is asked first, so whatever it returns takes priority over the
            ' subject.
            Dim s = GetDisplayName()
            ' Nothing or "" both count as empty here. With no model and no name returned, the
            ' result becomes "(Subject Value)", because Subject itself falls back to that text.
            If s = "" Then s = Me.Subject
            Return s
        End Get
    End Property
End Class
