' Exposes fields of the audition and event records behind this view model's two lookups
' (Audition_AuditionLK and EventID_EventLK) as read-only properties. Each field has a value
' property, a _Label and usually a _Visible companion, and some also have a _Formatted companion.
' A value property returns a placeholder in design mode. Otherwise it reads its lookup and returns
' a default when the lookup is Nothing. The companions first ask a user hook (UserGetLabelDsc,
' UserGetFormattedValue or UserCodeCheckVisibility) and fall back to built-in rules only when the
' hook declines. In ItemTemplate mode several _Visible properties test the value property, so the
' default a value property returns on a missing lookup decides whether the field is hidden.
' Nothing is cached; every property is worked out again on each read.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiscountCodeViewModel

#Region "LookupModels"

#Region "Audition"

#End Region

#Region "LookupReference"

    ''' <summary>
    ''' Visibility of the audition's RequestExperience field. The hook's answer wins. When the hook
    ''' answers Notspecified, every view mode yields True, so the field shows unless the hook hides
    ''' it or returns a value other than the three handled here.
    ''' </summary>
    Public ReadOnly Property Audition_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_RequestExperience")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so ViewMode has no effect on this field. The
                    ' split has the same shape as the sibling properties whose ItemTemplate branch
                    ' tests the field's value.
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate, CoreEnums.ViewModeEnum.RecordTemplate, CoreEnums.ViewModeEnum.TreeItemTemplate
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value not listed above hides the field, so an
                ' unrecognised hook result means hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries the table name tblAudition and the column name RequestReason.
    ''' The Label and Visible companions below address the hooks with the key
    ''' Audition_RequestReason.
    ''' </summary>
    <VSEditor("tblAudition", "RequestReason")>
    Public ReadOnly Property Audition_RequestReason As Boolean
        Get
            ' In design mode the lookup is never touched and a fixed placeholder is returned. For
            ' this flag the placeholder is False.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup is read once into a local, so the null check and the field read see the
            ' same object even if the lookup property builds its result on each access.
            Dim Lookup = Me.Audition_AuditionLK
            ' With no lookup loaded the flag reads False, the same as a stored False. Callers
            ' therefore cannot tell a missing audition from one whose RequestReason is False.
            If (Lookup Is Nothing) Then Return False

            Return Lookup.RequestReason
        End Get
    End Property

    ''' <summary>
    ''' Uses the label from the UserGetLabelDsc hook when the hook returns True. Otherwise it asks
    ''' XperiosLanguage with the column name as the key and a spaced display text as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Audition_RequestReason_Label As String
        Get
            ' Starts as an empty string, which is what is returned if the hook reports True
            ' without putting any text in label.
            Dim label As String = ""

            If Not UserGetLabelDsc("Audition_RequestReason", label) Then
                label = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property Audition_RequestReason_Visible As Boolean
        Get
            ' The hook key is the property name without its _Visible suffix, the same key the
            ' _Label property passes for this field.
            Select Case UserCodeCheckVisibility("Audition_RequestReason")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only case that falls back to the built-in ViewMode rule.
                ' Hide and Show from the hook are final.
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate, CoreEnums.ViewModeEnum.RecordTemplate, CoreEnums.ViewModeEnum.TreeItemTemplate
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date is a value type, so a missing lookup is reported as Date.MinValue rather than Nothing.
    ''' Audition_OpenDate_Visible treats that value as empty, while Audition_OpenDate_Formatted
    ''' renders it as ordinary text.
    ''' </summary>
    <VSEditor("tblAudition", "OpenDate")>
    Public ReadOnly Property Audition_OpenDate As Date
        Get
            ' The string literal is converted implicitly to Date on return. The design-time value
            ' is therefore a real date, not Date.MinValue, and design-time visibility shows the
            ' field.
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Dim Lookup = Me.Audition_AuditionLK
            If (Lookup Is Nothing) Then Return Date.MinValue

            Return Lookup.OpenDate
        End Get
    End Property

    ''' <summary>
    ''' Uses the UserGetFormattedValue hook's text when the hook returns True. Otherwise it renders
    ''' the date with CurrentUICulture in the dd-MMM-yy pattern: a two-digit day, the culture's
    ''' abbreviated month name and a two-digit year, joined by hyphens. A 7th day therefore starts
    ''' as 07.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Audition_OpenDate", formatted) Then
                ' There is no HasValue guard because a Date is never Nothing. A missing lookup
                ' still produces text, namely Date.MinValue in this pattern, so a caller that
                ' needs a blank must check the Visible property or the value itself.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Audition_OpenDate)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-language-table fallback as the other labels, with the key OpenDate and the
    ''' fallback text Open Date.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_OpenDate", label) Then
                label = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the flag fields, ItemTemplate mode hides this field when the date equals
    ''' Date.MinValue. That covers both a missing lookup and a stored minimum date. RecordTemplate
    ''' and TreeItemTemplate fall to Case Else and show the field.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_OpenDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' The comparison with Date.MinValue is exact, so any other date, even
                            ' one a moment later, shows the field.
                            If Me.Audition_OpenDate = Date.MinValue Then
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
    ''' Same pattern as Audition_OpenDate, reading CloseDate from the audition lookup. A missing
    ''' lookup also gives Date.MinValue here.
    ''' </summary>
    <VSEditor("tblAudition", "CloseDate")>
    Public ReadOnly Property Audition_CloseDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Dim Lookup = Me.Audition_AuditionLK
            If (Lookup Is Nothing) Then Return Date.MinValue

            Return Lookup.CloseDate
        End Get
    End Property

    Public ReadOnly Property Audition_CloseDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Audition_CloseDate", formatted) Then
                ' Uses the same culture-dependent dd-MMM-yy rendering as the open date, so both
                ' audition dates appear in the same form.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Audition_CloseDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Audition_CloseDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_CloseDate", label) Then
                label = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' ItemTemplate mode hides the close date only when it is exactly Date.MinValue. Every other
    ''' view mode shows it when the hook answers Notspecified.
    ''' </summary>
    Public ReadOnly Property Audition_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CloseDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            If Me.Audition_CloseDate = Date.MinValue Then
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
    ''' This field is nullable, so a missing lookup returns Nothing (no value) instead of
    ''' Date.MinValue. The Formatted and Visible companions test HasValue rather than comparing
    ''' against a sentinel date.
    ''' </summary>
    <VSEditor("tblAudition", "CourseStartDate")>
    Public ReadOnly Property Audition_CourseStartDate As Date?
        Get
            ' The placeholder string is converted to Date and then wrapped as a Date? with a
            ' value. In design mode HasValue is therefore True.
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Dim Lookup = Me.Audition_AuditionLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.CourseStartDate
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string, not formatted Date.MinValue text, when there is no course start
    ''' date. This differs from the non-nullable audition dates above.
    ''' </summary>
    Public ReadOnly Property Audition_CourseStartDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Audition_CourseStartDate", formatted) Then
                ' Formats only when a value exists, so a missing lookup or a null column leaves
                ' formatted empty. Boxing a Date? that has a value boxes the underlying Date, and
                ' the dd-MMM-yy pattern then applies as it does for the other dates.
                If (Me.Audition_CourseStartDate.HasValue) Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Audition_CourseStartDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Audition_CourseStartDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_CourseStartDate", label) Then
                label = XperiosLanguage.GetLanguageString("CourseStartDate", "Course Start Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property Audition_CourseStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CourseStartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' ItemTemplate mode hides the field only when HasValue is False. Any
                            ' stored date shows it, Date.MinValue included.
                            If Not Me.Audition_CourseStartDate.HasValue Then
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
    ''' Nullable Guid. A missing lookup returns Nothing, which the Visible companion reads as having
    ''' no value.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionResultForm")>
    Public ReadOnly Property Audition_AuditionResultForm As Guid?
        Get
            ' The design-time placeholder is a parsed Guid, so HasValue is True in design mode and
            ' the field counts as present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim Lookup = Me.Audition_AuditionLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.AuditionResultForm
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionResultForm_Label As String
        Get
            Dim label As String = ""

            ' The key passed to the label hook is Audition_AuditionResultForm. The language key is
            ' just the column name AuditionResultForm.
            If Not UserGetLabelDsc("Audition_AuditionResultForm", label) Then
                label = XperiosLanguage.GetLanguageString("AuditionResultForm", "Audition Result Form")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionResultForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionResultForm")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' ItemTemplate mode hides the field when no Guid is present. A present
                            ' Guid of any value shows it.
                            If Not Me.Audition_AuditionResultForm.HasValue Then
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
    ''' A Boolean field read from the audition lookup. As with RequestReason, a missing lookup and a
    ''' stored False both read as False.
    ''' </summary>
    <VSEditor("tblAudition", "ImageExists")>
    Public ReadOnly Property Audition_ImageExists As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim Lookup = Me.Audition_AuditionLK
            If (Lookup Is Nothing) Then Return False

            Return Lookup.ImageExists
        End Get
    End Property

    Public ReadOnly Property Audition_ImageExists_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("Audition_ImageExists", label) Then
                label = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property Audition_ImageExists_Visible As Boolean
        Get
            ' No value test is made here: under Notspecified the flag shows in every view mode,
            ' whether it is True or False.
            Select Case UserCodeCheckVisibility("Audition_ImageExists")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate, CoreEnums.ViewModeEnum.RecordTemplate, CoreEnums.ViewModeEnum.TreeItemTemplate
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives a MaxLength of 4000. This getter neither trims nor checks the length,
    ''' and returns Nothing when the lookup is missing.
    ''' </summary>
    <VSEditor("tblAudition", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Audition_Tags As String
        Get
            ' The design-time placeholder is a non-empty string, so in design mode the
            ' ItemTemplate test below shows the field.
            If Bootstrapper.IsDesignMode Then Return ("(Tags Value)")
            Dim Lookup = Me.Audition_AuditionLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.Tags
        End Get
    End Property

    Public ReadOnly Property Audition_Tags_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("Audition_Tags", label) Then
                label = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property Audition_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Tags")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' In Visual Basic, comparing a String to "" with = treats Nothing as
                            ' equal to the empty string. This hides the field in ItemTemplate mode
                            ' both when the lookup is missing and when Tags is blank.
                            ' Whitespace-only tags are not equal to "" and still show.
                            If Me.Audition_Tags = "" Then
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
    ''' Archive has a label and a visibility rule. The label follows the same
    ''' hook-then-language-table fallback as the other labels, with the key Archive.
    ''' </summary>
    Public ReadOnly Property Audition_Archive_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("Audition_Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property Audition_Archive_Visible As Boolean
        Get
            ' Under Notspecified, Archive shows in every view mode. The rule has no value test.
            Select Case UserCodeCheckVisibility("Audition_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate, CoreEnums.ViewModeEnum.RecordTemplate, CoreEnums.ViewModeEnum.TreeItemTemplate
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LookupModels"

#Region "EventID"

    ''' <summary>
    ''' The event fields follow the audition pattern but read from EventID_EventLK. This attribute
    ''' names tblEvent, the column EventDsc and a 100-character limit.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(EventDsc Value)")
            ' The event lookup is captured once per getter, just as the audition lookup is above.
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.EventDsc
        End Get
    End Property

    Public ReadOnly Property EventID_EventDsc_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_EventDsc", label) Then
                ' The language key keeps the column name EventDsc while the fallback text is
                ' Event, so the displayed label does not match the key word for word.
                label = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' Nothing and "" compare as equal, so in ItemTemplate mode the event
                            ' description is hidden both when the event lookup is missing and when
                            ' the description is empty.
                            If Me.EventID_EventDsc = "" Then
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
    ''' Non-nullable Guid. Return Nothing converts to the default Guid value, so a missing lookup
    ''' yields that default rather than a null, and HasValue cannot be used to detect it.
    ''' </summary>
    <VSEditor("tblEvent", "CentreID")>
    Public ReadOnly Property EventID_CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.CentreID
        End Get
    End Property

    Public ReadOnly Property EventID_CentreID_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_CentreID", label) Then
                label = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_CentreID_Visible As Boolean
        Get
            ' With no HasValue to test, CentreID is shown in every view mode under Notspecified,
            ' whether or not the event lookup exists.
            Select Case UserCodeCheckVisibility("EventID_CentreID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate, CoreEnums.ViewModeEnum.RecordTemplate, CoreEnums.ViewModeEnum.TreeItemTemplate
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This column has a MaxLength of 255. A missing lookup returns Nothing, and the Visible rule
    ''' below treats that the same as an empty string.
    ''' </summary>
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public ReadOnly Property EventID_VenueDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(VenueDsc Value)")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.VenueDsc
        End Get
    End Property

    Public ReadOnly Property EventID_VenueDsc_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_VenueDsc", label) Then
                ' The language key VenueDsc falls back to the text Venue.
                label = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' ItemTemplate mode hides the venue when it is Nothing or empty. Any
                            ' other text, including spaces, shows it.
                            If Me.EventID_VenueDsc = "" Then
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
    ''' Nullable Guid, unlike CentreID. A missing lookup gives a Guid? without a value, which lets
    ''' the Visible rule below hide the field.
    ''' </summary>
    <VSEditor("tblEvent", "VenueRoom")>
    Public ReadOnly Property EventID_VenueRoom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.VenueRoom
        End Get
    End Property

    Public ReadOnly Property EventID_VenueRoom_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_VenueRoom", label) Then
                label = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueRoom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' ItemTemplate mode hides the room only when there is no Guid. The
                            ' other view modes show it.
                            If Not Me.EventID_VenueRoom.HasValue Then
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
    ''' The event start date uses the same non-nullable convention as the audition dates: a missing
    ''' lookup gives Date.MinValue.
    ''' </summary>
    <VSEditor("tblEvent", "StartDate")>
    Public ReadOnly Property EventID_StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Date.MinValue

            Return Lookup.StartDate
        End Get
    End Property

    Public ReadOnly Property EventID_StartDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("EventID_StartDate", formatted) Then
                ' Rendered in the current UI culture as dd-MMM-yy, so a missing event lookup
                ' prints Date.MinValue in that pattern rather than a blank.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_StartDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property EventID_StartDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EventID_StartDate", label) Then
                label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_StartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' ItemTemplate mode hides the start date only when it is exactly
                            ' Date.MinValue.
                            If Me.EventID_StartDate = Date.MinValue Then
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
    ''' The end date comes from the same lookup instance pattern. A missing lookup also gives
    ''' Date.MinValue here, so the Formatted and Visible companions behave as they do for the start
    ''' date.
    ''' </summary>
    <VSEditor("tblEvent", "EndDate")>
    Public ReadOnly Property EventID_EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Date.MinValue

            Return Lookup.EndDate
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("EventID_EndDate", formatted) Then
                ' Same pattern and culture as the start date, so the two event dates line up in
                ' display.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_EndDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EventID_EndDate", label) Then
                label = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EndDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' ItemTemplate mode hides the end date only when it is exactly
                            ' Date.MinValue.
                            If Me.EventID_EndDate = Date.MinValue Then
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
    ''' Non-nullable Guid like CentreID. A missing lookup gives the default Guid, and the Visible
    ''' rule below makes no value test.
    ''' </summary>
    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.AcademicYear
        End Get
    End Property

    Public ReadOnly Property EventID_AcademicYear_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_AcademicYear", label) Then
                label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate, CoreEnums.ViewModeEnum.RecordTemplate, CoreEnums.ViewModeEnum.TreeItemTemplate
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A single-character code column (MaxLength 1). The design-time placeholder B maps to BiWeekly
    ''' in the formatted companion.
    ''' </summary>
    <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
    Public ReadOnly Property EventID_Frequency As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("B")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.Frequency
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored code to fixed English text: B gives BiWeekly, D gives Daily, M gives
    ''' Monthly, T gives Termly and W gives Weekly. Any other string, a longer one included, gives
    ''' an empty string. Unlike the labels, these texts are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Formatted() As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("EventID_Frequency", formatted) Then
                ' A Nothing code returns "" at once, skipping the Select. When the hook declines,
                ' a missing event lookup therefore shows as blank.
                If (Me.EventID_Frequency Is Nothing) Then Return ""
                Select Case Me.EventID_Frequency
                    Case "B"
                        formatted = "BiWeekly"
                    Case "D"
                        formatted = "Daily"
                    Case "M"
                        formatted = "Monthly"
                    Case "T"
                        formatted = "Termly"
                    Case "W"
                        formatted = "Weekly"
                    ' An unknown code blanks the text rather than showing the raw letter.
                    Case Else
                        formatted = ""
                End Select
            End If

            Return formatted
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_Frequency", label) Then
                label = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' The raw code is tested here, not the formatted text. An unknown
                            ' non-empty code therefore still shows the field in ItemTemplate mode
                            ' even though its formatted text is empty.
                            If Me.EventID_Frequency = "" Then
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
    ''' Visibility of the BiWeekly choice within the frequency field. These option properties depend
    ''' only on the hook, with no ViewMode or value test, so Notspecified always shows the option.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_BiWeekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_BiWeekly")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The option keys append the display word to EventID_Frequency, not the code letter, so the
    ''' hook sees EventID_Frequency_Daily rather than a key ending in D.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Daily_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Daily")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the Monthly choice. Only Hide, or a result outside the three handled
    ''' values, removes it.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Monthly")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the Termly choice, keyed EventID_Frequency_Termly.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Termly")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The five option properties match one-to-one the five codes mapped in
    ''' EventID_Frequency_Formatted.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Weekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Weekly")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A long text column with a MaxLength of 10000. It returns Nothing when the event lookup is
    ''' missing and is not truncated here.
    ''' </summary>
    <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(FullDsc Value)")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.FullDsc
        End Get
    End Property

    Public ReadOnly Property EventID_FullDsc_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_FullDsc", label) Then
                ' The language key FullDsc falls back to the text Full.
                label = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property EventID_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_FullDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.ViewModeEnum.ItemTemplate
                            ' ItemTemplate mode hides the full description when it is Nothing or
                            ' empty, by the same String equality rule as the other text fields.
                            If Me.EventID_FullDsc = "" Then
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
    ''' Another 10000-character text column from the event lookup. It returns Nothing when the
    ''' lookup is missing.
    ''' </summary>
    <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public ReadOnly Property EventID_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(Audience Value)")
            Dim Lookup = Me.EventID_EventLK
            If (Lookup Is Nothing) Then Return Nothing

            Return Lookup.Audience
        End Get
    End Property

    Public ReadOnly Property EventID_Audience_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("EventID_Audience", label) Then
                ' The key and the fallback text are both Audience, so the label reads the same
                ' whether or not the language table has an entry.
                label = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If

            Return label
        End Get
    End Property

#End Region

#End Region

End Class
