' Exposes read-only display data for an activity plan's linked debtor contact and linked event,
' reading each field through the Debtor_DebtorLK or EventID_EventLK lookup with null-conditional
' access, so a missing lookup yields Nothing, False, Guid.Empty or Date.MinValue instead of
' throwing. Most fields come as a value getter plus _Label and _Visible companions, and the two
' dates and the frequency code add a _Formatted text. Labels and formatted text first ask the user
' hooks UserGetLabelDsc or UserGetFormattedValue and use built-in text only when the hook returns
' False. Visibility first asks UserCodeCheckVisibility and, on Notspecified, applies a default
' that in List view can hide an empty value. In design mode each value getter here returns a
' placeholder before touching any lookup, and nothing is cached, so each read repeats the work.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel

#Region "Properties"
    ''' <summary>
    ''' Resolution order shared by the _Visible properties: a user-code Hide or Show wins outright,
    ''' Notspecified falls through to a default, and any other enum value hides the field. The
    ''' user-code key is the property name without the _Visible suffix.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default hides an empty value only in List view. VB string equality
                    ' treats Nothing as equal to "", so a debtor lookup that is absent also hides
                    ' the field there. In any other view mode the field shows even when empty.
                    If ViewMode = ViewModeEnum.List Then
                        If Debtor_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If



                ' Reached only for an enum value other than Hide, Show or Notspecified; hiding is
                ' the fallback.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Read-only projection of the debtor's FinanceEmail; the attribute names tblContact, the
    ''' FinanceEmail column and a 100-character length, matching the metadata shape used on every
    ''' value getter here.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            ' In the designer a placeholder text is returned, so bound controls show sample
            ' content without a loaded debtor.
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"

            ' The ?. operator returns Nothing when Debtor_DebtorLK is Nothing, so callers receive
            ' Nothing rather than an exception.
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            ' strRes starts empty and is passed to UserGetLabelDsc, which can fill it; its Boolean
            ' result says whether a user label was supplied.
            Dim strRes As String = ""


            ' When no user label exists, the language lookup uses the bare column name as key and
            ' passes "Finance Email" as the default text; the user-code key keeps the Debtor_
            ' prefix.
            If Not UserGetLabelDsc("Debtor_FinanceEmail", strRes) Then
                strRes = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If

            Return strRes
        End Get
    End Property
    ''' <summary>
    ''' Follows the same order as Debtor_Email_Visible; the emptiness test reads
    ''' Debtor_FinanceEmail, so in design mode its non-empty placeholder makes the field show even
    ''' in List view.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Example: List view, debtor loaded but FinanceEmail is Nothing; Nothing =
                        ' "" is True, so False is returned and the field is hidden.
                        If Debtor_FinanceEmail = "" Then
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
    ''' Debtor's first mobile number, metadata limit 20 characters, read through the same debtor
    ''' lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            ' Placeholder for the designer, returned before the lookup is read.
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"

            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim strRes As String = ""


            ' Falls back to the language key Mobile1 with default text "Mobile 1" when the user
            ' label hook declines.
            If Not UserGetLabelDsc("Debtor_Mobile1", strRes) Then
                strRes = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get

            ' User code keyed "Debtor_Mobile1" decides first; Notspecified defers to the view-mode
            ' and emptiness default.
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' An absent debtor or a Nothing/"" number both hide the field in List
                        ' view, by VB's Nothing-equals-"" rule.
                        If Debtor_Mobile1 = "" Then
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
    ''' Debtor's first landline number, metadata limit 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"

            ' Nothing when the debtor lookup is absent, which the visibility test below treats as
            ' empty.
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("Debtor_LandLine1", strRes) Then
                strRes = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Same List-view rule: empty or Nothing hides, any text shows.
                        If Debtor_LandLine1 = "" Then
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
    ''' Nullable Guid projection; Nothing when the debtor lookup is absent.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            ' Design mode returns a Guid that has a value, so the Is Nothing test in the
            ' visibility getter sees it as present and shows the field.
            If Bootstrapper.IsDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))


            ' Passed through as a Guid?, so callers must handle Nothing.
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim strRes As String = ""


            ' The user key is Debtor_ZendevioContactID. The language key drops the prefix, so the
            ' translation is shared with any other ZendevioContactID label.
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", strRes) Then
                strRes = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get

            ' The user-code key matches the label's user key, Debtor_ZendevioContactID.
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Nullable fields test Is Nothing instead of comparing with "": any stored
                        ' value counts as present and shows, while an absent lookup or unset ID
                        ' hides the field in List view.
                        If Debtor_ZendevioContactID Is Nothing Then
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
    ''' Boolean projection of the debtor's communication block flag.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            ' False is the designer placeholder, the same value a missing lookup produces.
            If Bootstrapper.IsDesignMode Then Return False


            ' If() turns the Nothing from ?. into False, because the property is a non-nullable
            ' Boolean; a missing debtor therefore reads as not blocked.
            Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", strRes) Then
                ' Language key BlockAllCommunication, default text "Block All Communication".
                strRes = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so under Notspecified this field shows
                    ' in every view; a Boolean has no empty state for the List rule to test.
                    Select Case ViewMode
                        Case ViewModeEnum.List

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
    ''' Label for the debtor's Archive field; the language key Archive is shared with any other
    ''' Archive label.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("Debtor_Archive", strRes) Then
                strRes = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Debtor_Archive that never reads a value, so only the user-code hook can hide
    ''' it.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch under Notspecified returns True, whatever the view mode.
                    Select Case ViewMode
                        Case ViewModeEnum.List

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
    ''' Event fields follow the debtor pattern but read through EventID_EventLK; the attribute gives
    ''' tblEvent, EventDsc and a 100-character limit.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EventDsc Value)"

            ' Nothing when the event lookup is absent.
            Return EventID_EventLK?.EventDsc
        End Get
    End Property

    Public ReadOnly Property EventID_EventDsc_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_EventDsc", strRes) Then
                ' The language key is EventDsc but the default text is just "Event".
                strRes = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_EventDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' An absent event or an empty description hides this field in List view.
                        If EventID_EventDsc = "" Then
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
    ''' Non-nullable Guid projection of the event's CentreID.
    ''' </summary>
    <VSEditor("tblEvent", "CentreID")>
    Public ReadOnly Property EventID_CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' If() replaces the Nothing from a missing event lookup with Guid.Empty, so this
            ' getter never returns Nothing.
            Return If(EventID_EventLK?.CentreID, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property EventID_CentreID_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_CentreID", strRes) Then
                ' Language key CentreID, default text "Centre ID".
                strRes = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_CentreID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified this field shows in all view modes, so with a missing
                    ' event it shows with the substituted default.
                    Select Case ViewMode
                        Case ViewModeEnum.List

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
    ''' Venue description, metadata limit 255 characters.
    ''' </summary>
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public ReadOnly Property EventID_VenueDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VenueDsc Value)"

            Return EventID_EventLK?.VenueDsc
        End Get
    End Property

    Public ReadOnly Property EventID_VenueDsc_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_VenueDsc", strRes) Then
                ' Language key VenueDsc, default text "Venue".
                strRes = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_VenueDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' List view hides the field when the venue text is Nothing or "".
                        If EventID_VenueDsc = "" Then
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
    ''' Nullable Guid for the event's venue room; Nothing when the event lookup is absent.
    ''' </summary>
    <VSEditor("tblEvent", "VenueRoom")>
    Public ReadOnly Property EventID_VenueRoom As Guid?
        Get
            ' A placeholder with a value, so the visibility test below treats it as present in
            ' design mode.
            If Bootstrapper.IsDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))


            Return EventID_EventLK?.VenueRoom
        End Get
    End Property

    Public ReadOnly Property EventID_VenueRoom_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_VenueRoom", strRes) Then
                ' Language key VenueRoom, default text "Venue Room".
                strRes = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_VenueRoom_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Is Nothing hides the field in List view when there is no room or no
                        ' event.
                        If EventID_VenueRoom Is Nothing Then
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
    ''' Event start date as a non-nullable Date.
    ''' </summary>
    <VSEditor("tblEvent", "StartDate")>
    Public ReadOnly Property EventID_StartDate As Date
        Get
            ' CDate parses this placeholder with the current culture; it is only reached in design
            ' mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' A missing event lookup yields Date.MinValue, which is the value VB's Nothing denotes
            ' for Date.
            Return If(EventID_EventLK?.StartDate, Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the start date; a user hook can supply its own formatting.
    ''' </summary>
    Public ReadOnly Property EventID_StartDate_Formatted As String
        Get
            Dim strRes As String = ""


            ' UserGetFormattedValue fills strRes and returns True when user code provides the
            ' text; otherwise the built-in format is used.
            If Not UserGetFormattedValue("EventID_StartDate", strRes) Then
                ' Default format dd-MMM-yy under the current UI culture, so the month abbreviation
                ' follows the UI language. Date.MinValue from a missing event is formatted as an
                ' ordinary date, not as blank text.
                strRes = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_StartDate)
            End If

            Return strRes
        End Get
    End Property

    Public ReadOnly Property EventID_StartDate_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_StartDate", strRes) Then
                ' Language key StartDate, default text "Start Date".
                strRes = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_StartDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' For a Date, = Nothing compares with Date.MinValue, so a missing event,
                        ' which yields MinValue, hides the field in List view, while any real date
                        ' shows.
                        If EventID_StartDate = Nothing Then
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
    ''' Event end date, same shape as EventID_StartDate.
    ''' </summary>
    <VSEditor("tblEvent", "EndDate")>
    Public ReadOnly Property EventID_EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Date.MinValue when the event lookup is absent.
            Return If(EventID_EventLK?.EndDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Formatted As String
        Get
            Dim strRes As String = ""


            If Not UserGetFormattedValue("EventID_EndDate", strRes) Then
                ' Same dd-MMM-yy default under the current UI culture as the start date.
                strRes = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_EndDate)
            End If

            Return strRes
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_EndDate", strRes) Then
                ' Language key EndDate, default text "End Date".
                strRes = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_EndDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' MinValue counts as empty here, matching the start date rule.
                        If EventID_EndDate = Nothing Then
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
    ''' Non-nullable Guid for the event's academic year; Guid.Empty when the event lookup is absent.
    ''' </summary>
    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return If(EventID_EventLK?.AcademicYear, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property EventID_AcademicYear_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_AcademicYear", strRes) Then
                ' Language key AcademicYear, default text "Academic Year".
                strRes = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_AcademicYear_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shows in every view mode under Notspecified; no emptiness test is applied.
                    Select Case ViewMode
                        Case ViewModeEnum.List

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
    ''' One-character frequency code; the _Formatted property maps it to a name.
    ''' </summary>
    <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
    Public ReadOnly Property EventID_Frequency As String
        Get
            ' The designer placeholder is one of the codes the formatter maps, so design-time
            ' formatted text is a name rather than blank.
            If Bootstrapper.IsDesignMode Then Return "B"

            ' Nothing when the event lookup is absent.
            Return EventID_EventLK?.Frequency
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Formatted As String
        Get
            Dim strRes As String = ""


            ' When user code gives no formatted text, the code is mapped to a fixed English name;
            ' unlike the labels, these names are not looked up through XperiosLanguage.
            If Not UserGetFormattedValue("EventID_Frequency", strRes) Then
                ' Nothing is handled before the Select so that a missing event gives an empty
                ' string.
                If EventID_Frequency Is Nothing Then
                    strRes = ""
                Else
                    ' Example: "M" gives "Monthly" and "T" gives "Termly"; any code other than B,
                    ' D, M, T or W falls to Case Else and gives "".
                    Select Case EventID_Frequency
                        Case "B"
                            strRes = "BiWeekly"
                        Case "D"
                            strRes = "Daily"
                        Case "M"
                            strRes = "Monthly"
                        Case "T"
                            strRes = "Termly"
                        Case "W"
                            strRes = "Weekly"
                        Case Else
                            strRes = ""
                    End Select

                End If
            End If

            Return strRes
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_Frequency", strRes) Then
                ' Language key and default text are both "Frequency".
                strRes = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_Frequency_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Tests the raw code, not the formatted name: an unmapped code is
                        ' non-empty and still shows in List view with blank formatted text.
                        If EventID_Frequency = "" Then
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
    ''' Visibility for the BiWeekly option of the frequency field, keyed
    ''' "EventID_Frequency_BiWeekly"; it never reads the current value or the view mode.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_BiWeekly_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Frequency_BiWeekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option, so only a user-code Hide removes it.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Daily option; same rule, only the user-code hook can hide it.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Daily_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Frequency_Daily")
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
    ''' Monthly option; same hook-only rule.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Monthly_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Frequency_Monthly")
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
    ''' Termly option; same hook-only rule.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Termly_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Frequency_Termly")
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
    ''' Weekly option; same hook-only rule, with Case Else hiding on an unexpected enum value.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Weekly_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Frequency_Weekly")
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
    ''' Long event description with a 10000-character metadata limit.
    ''' </summary>
    <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FullDsc Value)"

            ' Nothing when the event lookup is absent.
            Return EventID_EventLK?.FullDsc
        End Get
    End Property

    Public ReadOnly Property EventID_FullDsc_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_FullDsc", strRes) Then
                ' The language key is FullDsc but the default text is just "Full".
                strRes = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_FullDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing text hides the field in List view.
                        If EventID_FullDsc = "" Then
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
    ''' Event audience text, metadata limit 10000 characters.
    ''' </summary>
    <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public ReadOnly Property EventID_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Audience Value)"

            Return EventID_EventLK?.Audience
        End Get
    End Property

    Public ReadOnly Property EventID_Audience_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_Audience", strRes) Then
                ' Language key and default text are both "Audience".
                strRes = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_Audience_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Same List-view emptiness rule as the other text fields.
                        If EventID_Audience = "" Then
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
    ''' Nullable Guid for the event's activity section; Nothing when the event lookup is absent.
    ''' </summary>
    <VSEditor("tblEvent", "ActivitySection")>
    Public ReadOnly Property EventID_ActivitySection As Guid?
        Get
            ' A placeholder with a value, so design-mode visibility treats it as present.
            If Bootstrapper.IsDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))


            Return EventID_EventLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property EventID_ActivitySection_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_ActivitySection", strRes) Then
                ' Language key ActivitySection, default text "Activity Section".
                strRes = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_ActivitySection_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Is Nothing hides the field in List view for a missing section or event.
                        If EventID_ActivitySection Is Nothing Then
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
    ''' Nullable Guid for the event's activity level, read the same way as the activity section.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityLevel")>
    Public ReadOnly Property EventID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))


            Return EventID_EventLK?.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property EventID_ActivityLevel_Label As String
        Get
            Dim strRes As String = ""


            If Not UserGetLabelDsc("EventID_ActivityLevel", strRes) Then
                ' Language key ActivityLevel, default text "Activity Level".
                strRes = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If

            Return strRes
        End Get
    End Property
    Public ReadOnly Property EventID_ActivityLevel_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Hidden in List view when no level is set or the event lookup is absent;
                        ' shown in every other view mode.
                        If EventID_ActivityLevel Is Nothing Then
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


End Class
