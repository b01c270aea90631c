' Exposes read-only display properties for fields of the event lookup (EventID_EventLK) and the
' exam session lookup (ExamSession_ExamSessionLK) tied to this record. Each field has up to four
' parts. The value getter returns a fixed result in design mode and a default when the lookup is
' Nothing. The _Label getter prefers a user-supplied caption and otherwise asks XperiosLanguage.
' The _Visible getter follows UserCodeCheckVisibility and, when that is Notspecified, can hide
' empty values in View mode. Date fields add a _Formatted getter. Nothing is cached: each getter
' reads the lookup property again on every call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel

Partial Public Class ConsultationEventServiceTypeViewModel

#Region "Models"

#Region "Db Lookup Properties"

    ''' <summary>
    ''' Caption for the event close date. UserGetLabelDsc fills labelDsc through its second argument
    ''' and returns True when it supplied a caption. Only when it returns False does the getter fall
    ''' back to XperiosLanguage with the short key "CloseDate" and the English caption. Every _Label
    ''' property below follows this same two-step lookup with its own keys.
    ''' </summary>
    Public ReadOnly Property EventID_CloseDate_Label As String
        Get
            ' Starts as an empty string, so if UserGetLabelDsc returns True without assigning
            ' anything, the caption is empty rather than Nothing.
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_CloseDate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the close date is shown. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright. Only Notspecified applies the built-in rule, and any
    ''' other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property EventID_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user decision, the field is always shown in edit-style modes. Only View
                ' mode checks whether there is anything to display.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Compares against Date.MinValue because a Date getter that returns
                        ' Nothing yields Date.MinValue in VB. So a missing or unset date is hidden
                        ' when viewing, and shown when editing.
                        If EventID_CloseDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Acts as a catch-all, so any enum value beyond the three handled ones hides the
                ' field instead of throwing.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs the property with a table name and a column name. The getter itself only
    ''' reads the event lookup and never writes back, since the property is ReadOnly.
    ''' </summary>
    <VSEditor("tblEvent", "OfferInstallments")>
    Public ReadOnly Property EventID_OfferInstallments As Boolean
        Get
            ' In design mode the getter returns at once and never evaluates EventID_EventLK.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Copies the lookup into a local so that the Nothing check and the member read use the
            ' same object reference, instead of calling the property twice.
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                ' With no event lookup loaded, the flag reads as False, the same as an explicit
                ' False on the lookup.
                Return False
            End If
            Return eventLK.OfferInstallments
        End Get
    End Property

    ''' <summary>
    ''' Same caption pattern as EventID_CloseDate_Label, keyed on "EventID_OfferInstallments" for
    ''' the user override and "OfferInstallments" for the language lookup.
    ''' </summary>
    Public ReadOnly Property EventID_OfferInstallments_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_OfferInstallments", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state to test, so Notspecified always shows this flag, even in
    ''' View mode and even when it is False.
    ''' </summary>
    Public ReadOnly Property EventID_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the date and text fields, no ViewMode check happens here. A False flag is
                ' still displayed when viewing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the payment due date from the event lookup, using the same design-mode and Nothing
    ''' handling as the other EventID_ value getters.
    ''' </summary>
    <VSEditor("tblEvent", "PaymentDueBy")>
    Public ReadOnly Property EventID_PaymentDueBy As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal at run time on every design-mode call, using the
                ' current culture's date rules.
                Return CDate("01-Jan-2000")
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                ' Nothing converted to Date gives Date.MinValue. That is why
                ' EventID_PaymentDueBy_Visible hides the field in View mode when the lookup is
                ' missing.
                Return Nothing
            End If
            Return eventLK.PaymentDueBy
        End Get
    End Property

    ''' <summary>
    ''' Display text for the due date. A user formatter wins if UserGetFormattedValue returns True.
    ''' Otherwise the value is formatted with the current UI culture.
    ''' </summary>
    Public ReadOnly Property EventID_PaymentDueBy_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' The key passed here is the full property-style name "EventID_PaymentDueBy", the same
            ' key that the label and visibility getters pass to their user hooks.
            If Not UserGetFormattedValue("EventID_PaymentDueBy", formattedValue) Then
                ' The pattern "dd-MMM-yy" gives a two-digit day, the month abbreviation from
                ' CurrentUICulture, and a two-digit year, joined by hyphens. A missing lookup is
                ' not special-cased, so the text is Date.MinValue rendered in this pattern, not an
                ' empty string.
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_PaymentDueBy)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the due date, resolved by the user hook first and then by XperiosLanguage under
    ''' the key "PaymentDueBy".
    ''' </summary>
    Public ReadOnly Property EventID_PaymentDueBy_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_PaymentDueBy", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Shown unless hidden explicitly. Under Notspecified in View mode, it is also hidden when the
    ''' due date equals Date.MinValue, which includes the case of no event lookup.
    ''' </summary>
    Public ReadOnly Property EventID_PaymentDueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This reads EventID_PaymentDueBy again, so each visibility check goes
                        ' back through EventID_EventLK.
                        If EventID_PaymentDueBy = Date.MinValue Then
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
    ''' Flag from the event lookup. It is False in design mode and also when no event lookup exists.
    ''' </summary>
    <VSEditor("tblEvent", "RequestExperience")>
    Public ReadOnly Property EventID_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                Return False
            End If
            Return eventLK.RequestExperience
        End Get
    End Property

    ''' <summary>
    ''' Caption with the user override key "EventID_RequestExperience" and the language key
    ''' "RequestExperience".
    ''' </summary>
    Public ReadOnly Property EventID_RequestExperience_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_RequestExperience", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' As with the other boolean flags, Notspecified always shows the field, whatever ViewMode is.
    ''' </summary>
    Public ReadOnly Property EventID_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestExperience")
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
    ''' Same shape as EventID_RequestExperience, reading the RequestReason flag from the same event
    ''' lookup.
    ''' </summary>
    <VSEditor("tblEvent", "RequestReason")>
    Public ReadOnly Property EventID_RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                Return False
            End If
            Return eventLK.RequestReason
        End Get
    End Property

    ''' <summary>
    ''' Caption for the request-reason flag, resolved by the user hook first and then by
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property EventID_RequestReason_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_RequestReason", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden or shown only by an explicit user decision. Otherwise it is always visible, like the
    ''' other booleans.
    ''' </summary>
    Public ReadOnly Property EventID_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestReason")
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
    ''' Reports the lookup's ImageExists flag. With no lookup loaded it returns False, so callers
    ''' cannot tell "no image" apart from "no event".
    ''' </summary>
    <VSEditor("tblEvent", "ImageExists")>
    Public ReadOnly Property EventID_ImageExists As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                Return False
            End If
            Return eventLK.ImageExists
        End Get
    End Property

    ''' <summary>
    ''' Caption for the image flag, using the "ImageExists" language key when no user caption is
    ''' supplied.
    ''' </summary>
    Public ReadOnly Property EventID_ImageExists_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_ImageExists", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visible under Hide and Show rules only. Notspecified shows it, because the boolean has no
    ''' empty value to suppress.
    ''' </summary>
    Public ReadOnly Property EventID_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ImageExists")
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
    ''' Nullable Guid read from the event lookup. In design mode it returns a parsed Guid, so
    ''' HasValue is True there.
    ''' </summary>
    <VSEditor("tblEvent", "ReportDiscipline")>
    Public ReadOnly Property EventID_ReportDiscipline As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                ' Returning Nothing from a Nullable(Of Guid) gives an instance with HasValue
                ' False. The visibility check below relies on this.
                Return Nothing
            End If
            ' The lookup's value is passed through unchanged, so a lookup whose ReportDiscipline
            ' is itself empty also gives HasValue False.
            Return eventLK.ReportDiscipline
        End Get
    End Property

    ''' <summary>
    ''' Caption for the report discipline, using the language key "ReportDiscipline" as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property EventID_ReportDiscipline_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_ReportDiscipline", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in View mode, visibility depends on HasValue rather than on a sentinel
    ''' value, because the property is nullable.
    ''' </summary>
    Public ReadOnly Property EventID_ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' False both when there is no event lookup and when the lookup holds no
                        ' discipline. In either case the field is hidden while viewing.
                        If Not EventID_ReportDiscipline.HasValue Then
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
    ''' Text from the event lookup. MaxLength 256 is only metadata on the attribute, and this getter
    ''' does not truncate or check length.
    ''' </summary>
    <VSEditor("tblEvent", "ExperienceQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ExperienceQuestion As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExperienceQuestion Value)"
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                ' Returns Nothing, not an empty string, when no event lookup exists. The
                ' visibility check below still treats it as empty.
                Return Nothing
            End If
            Return eventLK.ExperienceQuestion
        End Get
    End Property

    ''' <summary>
    ''' Caption for the experience question, keyed "EventID_ExperienceQuestion" for the user hook.
    ''' </summary>
    Public ReadOnly Property EventID_ExperienceQuestion_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_ExperienceQuestion", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Text fields use string emptiness as their View-mode test, so a blank question is hidden when
    ''' viewing and shown when editing.
    ''' </summary>
    Public ReadOnly Property EventID_ExperienceQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ExperienceQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". Both a missing lookup
                        ' and an empty question therefore give True here and hide the field.
                        If EventID_ExperienceQuestion = "" Then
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
    ''' Same pattern as EventID_ExperienceQuestion, reading ReasonQuestion from the event lookup,
    ''' with the same 256 MaxLength metadata.
    ''' </summary>
    <VSEditor("tblEvent", "ReasonQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ReasonQuestion As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReasonQuestion Value)"
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                Return Nothing
            End If
            Return eventLK.ReasonQuestion
        End Get
    End Property

    ''' <summary>
    ''' Caption for the reason question, resolved by the user hook first and then by the
    ''' "ReasonQuestion" language key.
    ''' </summary>
    Public ReadOnly Property EventID_ReasonQuestion_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_ReasonQuestion", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visible unless hidden explicitly. In View mode with no user decision, it also depends on the
    ''' question text being non-empty.
    ''' </summary>
    Public ReadOnly Property EventID_ReasonQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReasonQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' True for both Nothing and "", so a missing event lookup hides the
                        ' question when viewing.
                        If EventID_ReasonQuestion = "" Then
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
    ''' Tags text from the event lookup. MaxLength 4000 is attribute metadata only, and no splitting
    ''' or parsing of the tags happens here.
    ''' </summary>
    <VSEditor("tblEvent", "Tags", MaxLength:=4000)>
    Public ReadOnly Property EventID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Dim eventLK = EventID_EventLK
            If eventLK Is Nothing Then
                Return Nothing
            End If
            Return eventLK.Tags
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback caption are both "Tags".
    ''' </summary>
    Public ReadOnly Property EventID_Tags_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Tags", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in View mode, empty or missing tags hide the field. A string of only
    ''' spaces is not equal to "", so it still shows.
    ''' </summary>
    Public ReadOnly Property EventID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If EventID_Tags = "" Then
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
    ''' Caption for the archive field. The user override key "EventID_Archive" follows the same
    ''' naming scheme as the other event fields.
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("EventID_Archive", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' The Notspecified branch does not test a value and returns True in every ViewMode, so only an
    ''' explicit Hide or an unknown enum value hides it.
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Archive")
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
    ''' First of the exam session fields. These read ExamSession_ExamSessionLK instead of the event
    ''' lookup, but keep the same design-mode and Nothing handling.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSession_ExamSessionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionDsc Value)"
            End If
            ' A local copy keeps one reference for both the Nothing test and the member access.
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.ExamSessionDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption is "Exam Session" while the language key is "ExamSessionDsc". The two
    ''' strings differ, so a change to one does not imply the other.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Text rule: hidden in View mode when the description is Nothing or "", otherwise governed by
    ''' UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This goes through ExamSession_ExamSessionDsc again, so a missing exam
                        ' session lookup makes this True and hides the field.
                        If ExamSession_ExamSessionDsc = "" Then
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
    ''' Session code text. MaxLength 30 is attribute metadata, and the getter returns the lookup
    ''' value as is.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
    Public ReadOnly Property ExamSession_ExamSessionCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionCode Value)"
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.ExamSessionCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for the session code, under the user key "ExamSession_ExamSessionCode" or the
    ''' language key "ExamSessionCode".
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionCode_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionCode", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same empty-text rule as the description: in View mode a blank or missing code hides the
    ''' field unless the user hook says Show.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ExamSession_ExamSessionCode = "" Then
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
    ''' Non-nullable Guid. In design mode it returns a parsed Guid. With no lookup, it returns
    ''' Guid's default value instead of an empty nullable.
    ''' </summary>
    <VSEditor("tblExamSession", "ServiceType")>
    Public ReadOnly Property ExamSession_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                ' Nothing converted to a Guid structure gives its default value, so callers get a
                ' Guid, never a null, even without a lookup.
                Return Nothing
            End If
            Return examSessionLK.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Caption for the service type, falling back to the "ServiceType" language key.
    ''' </summary>
    Public ReadOnly Property ExamSession_ServiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ServiceType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' No View-mode emptiness test is applied to this non-nullable Guid. Notspecified always shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property ExamSession_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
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
    ''' Start date of the exam session. A missing lookup gives Date.MinValue through Return Nothing,
    ''' as with EventID_PaymentDueBy.
    ''' </summary>
    <VSEditor("tblExamSession", "StartDate")>
    Public ReadOnly Property ExamSession_StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Formatting follows EventID_PaymentDueBy_Formatted: a user formatter first, then "dd-MMM-yy"
    ''' in CurrentUICulture. A missing date is rendered as Date.MinValue.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("ExamSession_StartDate", formattedValue) Then
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_StartDate)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the session start date, using the "StartDate" language key as the fallback.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_StartDate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the start date is Date.MinValue, unless UserCodeCheckVisibility
    ''' returns Show.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Date.MinValue is how both "no exam session lookup" and an unset date
                        ' reach this point.
                        If ExamSession_StartDate = Date.MinValue Then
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
    ''' End date of the exam session. Its design-mode and missing-lookup results match
    ''' ExamSession_StartDate.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")>
    Public ReadOnly Property ExamSession_EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.EndDate
        End Get
    End Property

    ''' <summary>
    ''' Uses the same format string and culture as the start date, so both dates display in matching
    ''' form unless a user formatter overrides one of them.
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("ExamSession_EndDate", formattedValue) Then
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_EndDate)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the session end date, under the user key "ExamSession_EndDate".
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_EndDate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same date rule as the start date: an unset or missing end date is hidden only in View mode
    ''' with no user decision.
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ExamSession_EndDate = Date.MinValue Then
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
    ''' Non-nullable Guid from the exam session lookup. With no lookup it returns Guid's default
    ''' value, not Nothing.
    ''' </summary>
    <VSEditor("tblExamSession", "AcademicYear")>
    Public ReadOnly Property ExamSession_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' Caption for the academic year, with "AcademicYear" as the language key.
    ''' </summary>
    Public ReadOnly Property ExamSession_AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_AcademicYear", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Like ExamSession_ServiceType, it has no emptiness test, so Notspecified shows it in all
    ''' modes.
    ''' </summary>
    Public ReadOnly Property ExamSession_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_AcademicYear")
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
    ''' Long description text. MaxLength 10000 is metadata only, and the getter returns the full
    ''' lookup string.
    ''' </summary>
    <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.FullDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption is "Full", which differs from the language key "FullDsc".
    ''' </summary>
    Public ReadOnly Property ExamSession_FullDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_FullDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden while viewing if the full description is Nothing or "". Editing modes always show it
    ''' when no user decision exists.
    ''' </summary>
    Public ReadOnly Property ExamSession_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ExamSession_FullDsc = "" Then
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
    ''' Audience text from the exam session lookup, with the same 10000 MaxLength metadata as
    ''' FullDsc.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.Audience
        End Get
    End Property

    ''' <summary>
    ''' Caption for the audience text, using the same string for the language key and the fallback.
    ''' </summary>
    Public ReadOnly Property ExamSession_Audience_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_Audience", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' An empty or missing audience text hides the field in View mode when UserCodeCheckVisibility
    ''' returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ExamSession_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ExamSession_Audience = "" Then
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
    ''' Nullable Guid from the exam session lookup. With no lookup it gives HasValue False, and the
    ''' lookup's own empty value passes through unchanged.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivitySection")>
    Public ReadOnly Property ExamSession_ActivitySection As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed Guid, so the visibility getter sees HasValue True in
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            ' Nothing here becomes an empty Nullable(Of Guid), which is the case the visibility
            ' getter hides in View mode.
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.ActivitySection
        End Get
    End Property

    ''' <summary>
    ''' Caption for the activity section, falling back to the "ActivitySection" language key.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivitySection_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ActivitySection", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' For this nullable field, visibility in View mode depends on HasValue rather than on
    ''' comparing against a fixed value.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' False both when the exam session lookup is missing and when the section
                        ' itself is empty. Either way the field is hidden while viewing.
                        If Not ExamSession_ActivitySection.HasValue Then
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
    ''' Same nullable Guid pattern as ExamSession_ActivitySection, reading ActivityLevel from the
    ''' exam session lookup.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>
    Public ReadOnly Property ExamSession_ActivityLevel As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.ActivityLevel
        End Get
    End Property

    ''' <summary>
    ''' Caption for the activity level, resolved by the user hook first and then by XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivityLevel_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ActivityLevel", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show wins. Otherwise the field is hidden in View mode only when
    ''' ExamSession_ActivityLevel has no value.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ExamSession_ActivityLevel.HasValue Then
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
    ''' Text from the exam session lookup, with MaxLength 10000 as attribute metadata only. It
    ''' returns Nothing when there is no lookup.
    ''' </summary>
    <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            End If
            ' Reads ExamSession_ExamSessionLK once into a local, as the other exam session getters
            ' do, before the Nothing check.
            Dim examSessionLK = ExamSession_ExamSessionLK
            If examSessionLK Is Nothing Then
                Return Nothing
            End If
            Return examSessionLK.MinimumRequirements
        End Get
    End Property

#End Region

#End Region

End Class
