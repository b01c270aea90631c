' Presents one contact activity record, held in the LKContactActivityModel property, as read-only
' values for a bound view, and adds a caption, a visibility flag and, for the dates and the type
' code, a display string for each field. Every value getter checks Bootstrapper.isDesignMode first
' and returns sample data there. It then returns a fixed default when no model is loaded, and
' otherwise reads the model on each call, so nothing is cached. Captions, visibility and formatted
' text each ask a base-class hook keyed by the field name first, and fall back to built-in rules
' only when the hook declines. GetItem is the only code here that loads a model: it fetches one
' through ContactActivityProxy and replaces the held model on success.
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Field values are read from LKContactActivityModel on every get, so replacing the model, directly
''' or through GetItem, changes every getter's result at once. This class raises no change
''' notification of its own when that happens.
''' </summary>
Public Class LKContactActivityViewModel
    Inherits LKBaseViewModel
    Implements ILKContactActivityViewModel

    ''' <summary>Stores the model for this view model</summary>
    Public Property LKContactActivityModel As LKContactActivityModel Implements ILKContactActivityViewModel.LKContactActivityModel

#Region "Formatted Properties"

    ''' <summary>
    ''' Overrides the base ID. In design mode, and whenever no model is loaded, it returns the Guid
    ''' parsed from the fixed literal; otherwise it returns the model's ID unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return LKContactActivityModel.ID
            End If
        End Get
    End Property

#Region "ContactActivity"

    ''' <summary>Gets the label description for Contact Activity</summary>
    Public ReadOnly Property ContactActivity_Label() As String
        Get
            Dim labelValue As String = ""
            ' UserGetLabelDsc gets the first chance to fill labelValue for the key
            ' "ContactActivity". Only when it returns False does the language lookup run, with the
            ' English caption as its default. Every _Label property below follows this same
            ' key-then-fallback order, so a hook result always wins over the language table.
            If UserGetLabelDsc("ContactActivity", labelValue) = False Then
                labelValue = Language.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether Contact Activity should be visible</summary>
    Public ReadOnly Property ContactActivity_Visible() As Boolean
        Get
            ' The base hook returns one of three states: NoWay hides, Yes shows, and Automatic
            ' also shows here, because this caption has no field value of its own to test. Any
            ' other value the hook might return falls through to the final Return False.
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Subject"

    ''' <summary>Gets the Subject for this view model's corresponding model's Subject property.</summary>
    Public ReadOnly Property Subject() As String Implements ILKContactActivityViewModel.Subject
        Get
            ' Design mode returns a language string whose default is a bracketed sample, so a
            ' designer surface shows visible text. At run time with no model, the same key is
            ' looked up with an empty default instead.
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("Subject", "(Subject Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("Subject", "")
                Return LKContactActivityModel.Subject
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for Subject</summary>
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("Subject", labelValue) = False Then
                labelValue = Language.GetLanguageString("Subject", "Subject")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether Subject should be visible</summary>
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, Subject is hidden only when its getter yields an empty
                    ' string. With no model loaded, that depends on what the language lookup
                    ' returns for the key "Subject" with its empty default.
                    If Subject = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "UserID"

    ''' <summary>Gets the UserID for this view model's corresponding model's UserID property.</summary>
    Public ReadOnly Property UserID() As Guid Implements ILKContactActivityViewModel.UserID
        Get
            ' UserID follows the same defaults as ID: the fixed parsed Guid in design mode and
            ' when no model is present, otherwise the model's value.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return LKContactActivityModel.UserID
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for UserID</summary>
    Public ReadOnly Property UserID_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("UserID", labelValue) = False Then
                labelValue = Language.GetLanguageString("UserID", "User ID")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether UserID should be visible</summary>
    Public ReadOnly Property UserID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' UserID is a non-nullable Guid with no emptiness test, so Automatic always shows
                ' it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "DateStamp"

    ''' <summary>Gets the DateStamp for this view model's corresponding model's DateStamp property.</summary>
    Public ReadOnly Property DateStamp() As DateTime Implements ILKContactActivityViewModel.DateStamp
        Get
            ' DateStamp returns 01-Jan-2000 both in design mode and when no model is loaded, so
            ' the formatted and visibility logic below always has a real date to work with.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If LKContactActivityModel Is Nothing Then Return CDate("01-Jan-2000")
                Return LKContactActivityModel.DateStamp
            End If
        End Get
    End Property

    ''' <summary>Gets the formatted DateStamp according to custom code, model, or default.</summary>
    Public ReadOnly Property DateStamp_Formatted() As String
        Get
            Dim formattedValue As String = ""
            ' The hook may supply the display text. Otherwise the date is formatted with the
            ' current thread's culture using dd-MMM-yy. For example, 01-Jan-2000 gives "01-Jan-00"
            ' under an English culture, while the month abbreviation changes with other cultures.
            If UserGetFormattedValue("DateStamp", formattedValue) = False Then
                formattedValue = String.Format(Thread.CurrentThread.CurrentCulture, "{0:dd-MMM-yy}", DateStamp)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>Gets the label description for DateStamp</summary>
    Public ReadOnly Property DateStamp_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("DateStamp", labelValue) = False Then
                labelValue = Language.GetLanguageString("DateStamp", "Date Stamp")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether DateStamp should be visible</summary>
    Public ReadOnly Property DateStamp_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateStamp")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Automatic hides DateStamp only when it equals the value CDate produces from
                    ' the midnight time-only string. The 01-Jan-2000 no-model default differs from
                    ' that value, so an unloaded view model still shows this field.
                    If DateStamp = CDate("00:00:00") Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ScheduledTime"

    ''' <summary>Gets the ScheduledTime for this view model's corresponding model's ScheduledTime property.</summary>
    Public ReadOnly Property ScheduledTime() As Nullable(Of DateTime) Implements ILKContactActivityViewModel.ScheduledTime
        Get
            ' In design mode and with no model, ScheduledTime returns 01-Jan-2000 wrapped as a
            ' value, so HasValue is True. It returns Nothing only when a model is loaded and its
            ' own ScheduledTime is empty.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If LKContactActivityModel Is Nothing Then Return CDate("01-Jan-2000")
                If LKContactActivityModel.ScheduledTime.HasValue Then
                    ' The model's nullable is returned as it is; the HasValue test only decides
                    ' between this and Nothing.
                    Return LKContactActivityModel.ScheduledTime
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>Gets the formatted ScheduledTime according to custom code, model, or default.</summary>
    Public ReadOnly Property ScheduledTime_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ScheduledTime", formattedValue) = False Then
                ' Formatting happens only when a value exists; otherwise formattedValue stays
                ' empty. String.Format receives the boxed underlying DateTime, so the dd-MMM-yy
                ' pattern applies exactly as it does for DateStamp.
                If ScheduledTime.HasValue Then formattedValue = String.Format(Thread.CurrentThread.CurrentCulture, "{0:dd-MMM-yy}", ScheduledTime)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>Gets the label description for ScheduledTime</summary>
    Public ReadOnly Property ScheduledTime_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("ScheduledTime", labelValue) = False Then
                labelValue = Language.GetLanguageString("ScheduledTime", "Scheduled Time")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether ScheduledTime should be visible</summary>
    Public ReadOnly Property ScheduledTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduledTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, ScheduledTime shows only when it has a value. Because the
                    ' no-model path returns a date, the field is hidden only for a loaded record
                    ' that has no scheduled time.
                    If ScheduledTime.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Completed"

    ''' <summary>Gets the Completed for this view model's corresponding model's Completed property.</summary>
    Public ReadOnly Property Completed() As Nullable(Of DateTime) Implements ILKContactActivityViewModel.Completed
        Get
            ' Completed uses the same three-way source as ScheduledTime: a 01-Jan-2000 value in
            ' design mode or without a model, otherwise the model's nullable, or Nothing when that
            ' is empty.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If LKContactActivityModel Is Nothing Then Return CDate("01-Jan-2000")
                If LKContactActivityModel.Completed.HasValue Then
                    Return LKContactActivityModel.Completed
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>Gets the formatted Completed according to custom code, model, or default.</summary>
    Public ReadOnly Property Completed_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Completed", formattedValue) = False Then
                ' Formats only a present Completed value, with the same culture and pattern as the
                ' other dates; a loaded record with no completion time yields empty text.
                If Completed.HasValue Then formattedValue = String.Format(Thread.CurrentThread.CurrentCulture, "{0:dd-MMM-yy}", Completed)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>Gets the label description for Completed</summary>
    Public ReadOnly Property Completed_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("Completed", labelValue) = False Then
                labelValue = Language.GetLanguageString("Completed", "Completed")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether Completed should be visible</summary>
    Public ReadOnly Property Completed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Completed")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Completed is shown under Automatic only when it has a value, which is always
                    ' true while no model is loaded.
                    If Completed.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ContactActivityType"

    ''' <summary>Gets the ContactActivityType for this view model's corresponding model's ContactActivityType property.</summary>
    Public ReadOnly Property ContactActivityType() As Byte Implements ILKContactActivityViewModel.ContactActivityType
        Get
            ' ContactActivityType falls back to 1 in design mode and without a model, so an
            ' unloaded view model formats as "Note".
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If LKContactActivityModel Is Nothing Then Return 1
                Return LKContactActivityModel.ContactActivityType
            End If
        End Get
    End Property

    ''' <summary>Gets the formatted ContactActivityType according to custom code, model, or default.</summary>
    Public ReadOnly Property ContactActivityType_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ContactActivityType", formattedValue) = False Then
                ' Codes map to fixed English text, which does not go through Language. Case order
                ' does not matter, because each case is a distinct constant; 10 maps to "Task"
                ' even though it is listed second. Any code outside 1 to 10, such as 0 or 11,
                ' leaves the text empty.
                Select Case ContactActivityType
                    Case 1 : formattedValue = "Note"
                    Case 10 : formattedValue = "Task"
                    Case 2 : formattedValue = "PhoneCall"
                    Case 3 : formattedValue = "PhoneCall Received"
                    Case 4 : formattedValue = "Email Sent"
                    Case 5 : formattedValue = "Email Received"
                    Case 6 : formattedValue = "Text sent"
                    Case 7 : formattedValue = "Text Received"
                    Case 8 : formattedValue = "Letter Sent"
                    Case 9 : formattedValue = "Letter Received"
                    Case Else : formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>Gets the label description for ContactActivityType</summary>
    Public ReadOnly Property ContactActivityType_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("ContactActivityType", labelValue) = False Then
                labelValue = Language.GetLanguageString("ContactActivityType", "Contact Activity Type")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether ContactActivityType should be visible</summary>
    Public ReadOnly Property ContactActivityType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' A Byte always has a value, so Automatic always shows the type, even when its
                ' code maps to empty text.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "CCMail"

    ''' <summary>Gets the CCMail for this view model's corresponding model's CCMail property.</summary>
    Public ReadOnly Property CCMail() As String Implements ILKContactActivityViewModel.CCMail
        Get
            ' CCMail uses the same string pattern as Subject: a bracketed sample in design mode, a
            ' language lookup with an empty default when no model is loaded, otherwise the model's
            ' value.
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("CCMail", "(CCMail Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("CCMail", "")
                Return LKContactActivityModel.CCMail
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for CCMail</summary>
    Public ReadOnly Property CCMail_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("CCMail", labelValue) = False Then
                labelValue = Language.GetLanguageString("CCMail", "CCMail")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether CCMail should be visible</summary>
    Public ReadOnly Property CCMail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' CCMail is hidden under Automatic whenever the getter yields an empty string.
                    If CCMail = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "BCCMail"

    ''' <summary>Gets the BCCMail for this view model's corresponding model's BCCMail property.</summary>
    Public ReadOnly Property BCCMail() As String Implements ILKContactActivityViewModel.BCCMail
        Get
            ' BCCMail follows the same string defaults as CCMail, keyed by "BCCMail".
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("BCCMail", "(BCCMail Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("BCCMail", "")
                Return LKContactActivityModel.BCCMail
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for BCCMail</summary>
    Public ReadOnly Property BCCMail_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("BCCMail", labelValue) = False Then
                labelValue = Language.GetLanguageString("BCCMail", "BCCMail")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether BCCMail should be visible</summary>
    Public ReadOnly Property BCCMail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BCCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Like CCMail, BCCMail is shown under Automatic only when it is not empty.
                    If BCCMail = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "PlainContent"

    ''' <summary>Gets the PlainContent for this view model's corresponding model's PlainContent property.</summary>
    Public ReadOnly Property PlainContent() As String Implements ILKContactActivityViewModel.PlainContent
        Get
            ' PlainContent takes its design-mode and no-model values from the language lookup
            ' keyed by "PlainContent", and otherwise returns the model's text.
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("PlainContent", "(PlainContent Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("PlainContent", "")
                Return LKContactActivityModel.PlainContent
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for PlainContent</summary>
    Public ReadOnly Property PlainContent_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PlainContent", labelValue) = False Then
                labelValue = Language.GetLanguageString("PlainContent", "Plain Content")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether PlainContent should be visible</summary>
    Public ReadOnly Property PlainContent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PlainContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Empty plain content is hidden under Automatic; any other text, even
                    ' whitespace, counts as present, because the test is an exact comparison with
                    ' an empty string.
                    If PlainContent = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "HTMLContent"

    ''' <summary>Gets the HTMLContent for this view model's corresponding model's HTMLContent property.</summary>
    Public ReadOnly Property HTMLContent() As String Implements ILKContactActivityViewModel.HTMLContent
        Get
            ' HTMLContent is returned exactly as the model holds it; this getter does no escaping
            ' or transformation.
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("HTMLContent", "(HTMLContent Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("HTMLContent", "")
                Return LKContactActivityModel.HTMLContent
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for HTMLContent</summary>
    Public ReadOnly Property HTMLContent_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("HTMLContent", labelValue) = False Then
                labelValue = Language.GetLanguageString("HTMLContent", "HTMLContent")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether HTMLContent should be visible</summary>
    Public ReadOnly Property HTMLContent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HTMLContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, HTMLContent shows only when not empty, independently of
                    ' PlainContent, so both, either or neither may be visible.
                    If HTMLContent = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "SubstitutionTags"

    ''' <summary>Gets the SubstitutionTags for this view model's corresponding model's SubstitutionTags property.</summary>
    Public ReadOnly Property SubstitutionTags() As String Implements ILKContactActivityViewModel.SubstitutionTags
        Get
            ' SubstitutionTags is passed through from the model as a single string; nothing here
            ' parses or splits it.
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("SubstitutionTags", "(SubstitutionTags Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("SubstitutionTags", "")
                Return LKContactActivityModel.SubstitutionTags
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for SubstitutionTags</summary>
    Public ReadOnly Property SubstitutionTags_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("SubstitutionTags", labelValue) = False Then
                labelValue = Language.GetLanguageString("SubstitutionTags", "Substitution Tags")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether SubstitutionTags should be visible</summary>
    Public ReadOnly Property SubstitutionTags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionTags")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, SubstitutionTags is hidden only when empty.
                    If SubstitutionTags = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "FromAddress"

    ''' <summary>Gets the FromAddress for this view model's corresponding model's FromAddress property.</summary>
    Public ReadOnly Property FromAddress() As String Implements ILKContactActivityViewModel.FromAddress
        Get
            ' FromAddress uses the same string defaults as the other text fields, keyed by
            ' "FromAddress".
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("FromAddress", "(FromAddress Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("FromAddress", "")
                Return LKContactActivityModel.FromAddress
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for FromAddress</summary>
    Public ReadOnly Property FromAddress_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("FromAddress", labelValue) = False Then
                labelValue = Language.GetLanguageString("FromAddress", "From Address")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether FromAddress should be visible</summary>
    Public ReadOnly Property FromAddress_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' FromAddress is hidden under Automatic when empty.
                    If FromAddress = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ProviderMessageID"

    ''' <summary>Gets the ProviderMessageID for this view model's corresponding model's ProviderMessageID property.</summary>
    Public ReadOnly Property ProviderMessageID() As String Implements ILKContactActivityViewModel.ProviderMessageID
        Get
            ' ProviderMessageID is read straight from the model, with the usual language-lookup
            ' defaults for design mode and for a missing model.
            If Bootstrapper.isDesignMode Then
                Return Language.GetLanguageString("ProviderMessageID", "(ProviderMessageID Value)")
            Else
                If LKContactActivityModel Is Nothing Then Return Language.GetLanguageString("ProviderMessageID", "")
                Return LKContactActivityModel.ProviderMessageID
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for ProviderMessageID</summary>
    Public ReadOnly Property ProviderMessageID_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("ProviderMessageID", labelValue) = False Then
                labelValue = Language.GetLanguageString("ProviderMessageID", "Provider Message ID")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether ProviderMessageID should be visible</summary>
    Public ReadOnly Property ProviderMessageID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProviderMessageID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, ProviderMessageID shows only once it holds text.
                    If ProviderMessageID = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "RetryNo"

    ''' <summary>Gets the RetryNo for this view model's corresponding model's RetryNo property.</summary>
    Public ReadOnly Property RetryNo() As Byte Implements ILKContactActivityViewModel.RetryNo
        Get
            ' RetryNo falls back to 1 in design mode and without a model, like
            ' ContactActivityType.
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If LKContactActivityModel Is Nothing Then Return 1
                Return LKContactActivityModel.RetryNo
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for RetryNo</summary>
    Public ReadOnly Property RetryNo_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("RetryNo", labelValue) = False Then
                labelValue = Language.GetLanguageString("RetryNo", "Retry No")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether RetryNo should be visible</summary>
    Public ReadOnly Property RetryNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RetryNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' Automatic always shows RetryNo, including when the loaded model's value is 0,
                ' because no value test is made.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "CampaignStage"

    ''' <summary>Gets the CampaignStage for this view model's corresponding model's CampaignStage property.</summary>
    Public ReadOnly Property CampaignStage() As Nullable(Of Guid) Implements ILKContactActivityViewModel.CampaignStage
        Get
            ' Without a model, CampaignStage returns the fixed parsed Guid wrapped as a value, so
            ' HasValue is True. It returns Nothing only for a loaded model whose CampaignStage is
            ' empty.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKContactActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                If LKContactActivityModel.CampaignStage.HasValue Then
                    Return LKContactActivityModel.CampaignStage
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for CampaignStage</summary>
    Public ReadOnly Property CampaignStage_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("CampaignStage", labelValue) = False Then
                labelValue = Language.GetLanguageString("CampaignStage", "Campaign Stage")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether CampaignStage should be visible</summary>
    Public ReadOnly Property CampaignStage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CampaignStage")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, CampaignStage is hidden only when it has no value, which
                    ' the no-model path never produces.
                    If CampaignStage.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Unformatted Properties"

    ''' <summary>
    ''' Overrides the base Archive flag: False in design mode or without a model, otherwise the
    ''' model's flag.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKContactActivityModel Is Nothing Then Return False
                Return LKContactActivityModel.Archive
            End If
        End Get
    End Property

    ''' <summary>Gets the label description for Archive</summary>
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("Archive", labelValue) = False Then
                labelValue = Language.GetLanguageString("Archive", "Archive")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>Gets a value indicating whether Archive should be visible</summary>
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoWay : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' Archive is a plain Boolean, so Automatic always shows it, whether it is True or
                ' False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Display Properties"

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            ' The base GetAbbrv result is used when it is not empty. Otherwise the abbreviation is
            ' computed from DisplayName, which may itself fall back to Subject, so with no base
            ' values the abbreviation comes from the subject text.
            Dim displayValue As String = GetAbbrv()
            If displayValue = "" Then displayValue = CoreFunctions.GetAbbreviation(DisplayName)
            Return displayValue
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The base GetDisplayName wins when it returns text. Otherwise Subject is used, so a
            ' record with an empty subject and no base name gets an empty display name.
            Dim displayValue As String = GetDisplayName()
            If displayValue = "" Then displayValue = Subject
            Return displayValue
        End Get
    End Property

#End Region

#Region "CRUD Functions"

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created on each call and is not kept, so repeated calls share no proxy
        ' state.
        Dim contactActivityProxy As New ContactActivityProxy
        ' The ID and the False flag are passed to the lookup unchanged. The await means the model
        ' is assigned only after the lookup completes.
        Dim reply As ServerLKModelReplyContext(Of LKContactActivityModel) = Await contactActivityProxy.ContactActivityLookupItemAsync(ID, False)
        ' On failure, the reply is converted and returned, and the held model is left as it was,
        ' so every getter keeps showing the previous record, or the defaults if none was loaded.
        If reply.Success = False Then Return reply.ToServerReplyContext

        ' Only a successful reply reaches this assignment. Once it is made, all getters read the
        ' new record; if reply.Model were Nothing, they would return their no-model defaults.
        LKContactActivityModel = reply.Model

        ' On success the caller gets a newly constructed ServerReplyContext rather than the
        ' proxy's reply, so nothing from the lookup reply beyond its success is passed back.
        Return New ServerReplyContext
    End Function

#End Region

End Class
