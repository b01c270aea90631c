' Exposes read-only, display-ready fields of the event linked to a consultation service-type
' record. Each value is read through EventID_EventLK with a null-conditional access, so a missing
' linked event yields Nothing or a type default instead of an exception. Most fields come as a set
' of properties: the value itself, a _Label caption, sometimes a _Formatted text, and a _Visible
' flag. Labels and formatted text first give UserGetLabelDsc or UserGetFormattedValue a chance to
' supply the result, and fall back to a language-table caption or a built-in format only when that
' call returns False. Visibility first asks UserCodeCheckVisibility, and only when it answers
' Notspecified does the property apply its own default, which for most fields hides empty values
' in Edit view mode. When Bootstrapper.IsDesignMode is set, the value getters return fixed
' placeholders so a designer has something to render without a loaded event.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading


Partial Public Class ConsultationEventServiceTypeViewModel

#Region "EventID Properties"
    ''' <summary>
    ''' Editor metadata pairs the property with the VenueDsc column of tblEvent and records 255 as
    ''' its maximum length.
    ''' </summary>
    <VSEditorAttribute("tblEvent", "VenueDsc", MaxLength:=255)>
    Public ReadOnly Property EventID_VenueDsc As String
        Get
            ' The design-time check runs before anything else, so the designer gets visible sample
            ' text and never depends on the linked event.
            If Bootstrapper.IsDesignMode Then
                Return "(VenueDsc Value)"
            End If

            ' The ?. operator gives Nothing when no linked event is loaded, so callers must accept
            ' a Nothing string. EventID_VenueDsc_Visible treats that the same as an empty string.
            Return EventID_EventLK?.VenueDsc
        End Get
    End Property

    Public ReadOnly Property EventID_VenueDsc_Label As String
        Get
            Dim sLabel As String = ""

            ' UserGetLabelDsc receives the property key and sLabel. When it returns True, whatever
            ' sLabel then holds is returned unchanged. On False, the caption comes from
            ' XperiosLanguage under the VenueDsc key, with "Venue" passed alongside it.
            If UserGetLabelDsc("EventID_VenueDsc", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
        Get

            ' Resolution order: a user-code rule wins outright, with Hide giving False and Show
            ' giving True. Notspecified falls through to the view-mode default below. Any other
            ' enum value hides the field.
            Select Case UserCodeCheckVisibility("EventID_VenueDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' In VB a String compared with "" is also equal when it is Nothing. In
                            ' Edit mode this hides the field both when the linked event is missing
                            ' and when its VenueDsc is empty. In other modes the inner Select does
                            ' nothing and execution reaches Return True.
                            If EventID_VenueDsc = "" Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            ' Reached only from the Notspecified branch, after the Edit-mode test did not hide the
            ' field.
            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "VenueRoom")>
    Public ReadOnly Property EventID_VenueRoom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid as the sample value instead of reading
                ' the linked event.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Kept nullable, so "no room set" and "no linked event" both arrive as a Guid? without
            ' a value. EventID_VenueRoom_Visible tests that through HasValue.
            Return EventID_EventLK?.VenueRoom
        End Get
    End Property

    Public ReadOnly Property EventID_VenueRoom_Label As String
        Get
            Dim sLabel As String = ""

            ' Uses the same override-then-language pattern as the venue label, keyed on
            ' EventID_VenueRoom with the VenueRoom resource key.
            If UserGetLabelDsc("EventID_VenueRoom", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' HasValue is False both when the event has no room and when
                            ' EventID_EventLK is Nothing, so either case hides the field in Edit
                            ' mode.
                            If EventID_VenueRoom.HasValue = False Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "StartDate")>
    Public ReadOnly Property EventID_StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' If(x, Date.MinValue) turns the nullable result of ?. into a plain Date. A missing
            ' event therefore reads as Date.MinValue rather than Nothing, and callers cannot tell
            ' the two apart.
            Return If(EventID_EventLK?.StartDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property EventID_StartDate_Formatted As String
        Get
            Dim sValue As String = ""

            ' A user formatter gets the first chance. When it returns True, its text in sValue is
            ' used and the built-in pattern is skipped.
            If UserGetFormattedValue("EventID_StartDate", sValue) = False Then
                ' The pattern gives a two-digit day, the short month name and a two-digit year,
                ' joined by hyphens. The month name comes from the current thread's UI culture.
                ' With no linked event, this formats Date.MinValue rather than returning an empty
                ' string.
                sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_StartDate)

            End If

            Return sValue
        End Get
    End Property

    Public ReadOnly Property EventID_StartDate_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_StartDate", sLabel) = False Then
                ' Caption falls back to the language table under the StartDate key when user code
                ' supplies none.
                sLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' Comparing a Date with Nothing compares it with Date.MinValue, the
                            ' same value the getter substitutes for a missing event. A missing or
                            ' unset start date therefore hides the field in Edit mode.
                            If EventID_StartDate = Nothing Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "EndDate")>
    Public ReadOnly Property EventID_EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Same nullable-to-Date.MinValue conversion as the start date, so a missing event and
            ' an unset end date look identical downstream.
            Return If(EventID_EventLK?.EndDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Formatted As String
        Get
            Dim sValue As String = ""

            If UserGetFormattedValue("EventID_EndDate", sValue) = False Then
                ' Same UI-culture pattern as the start date, so both dates render consistently. A
                ' user formatter for EventID_EndDate takes precedence when it returns True.
                sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_EndDate)

            End If

            Return sValue
        End Get
    End Property

    Public ReadOnly Property EventID_EndDate_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_EndDate", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' Date.MinValue equals Nothing for a Date, so in Edit mode the end
                            ' date hides whenever the getter fell back to its default.
                            If EventID_EndDate = Nothing Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Non-nullable Guid: a missing event or an unset year yields Guid.Empty rather than
            ' Nothing.
            Return If(EventID_EventLK?.AcademicYear, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property EventID_AcademicYear_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_AcademicYear", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return sLabel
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
                    ' The Edit case is empty, so under Notspecified this field shows in every view
                    ' mode, even when the getter returned Guid.Empty.
                    Select Case ViewMode
                        Case EditViewMode.Edit
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' The column holds a single-character code, which EventID_Frequency_Formatted translates into
    ''' a word.
    ''' </summary>
    <VSEditorAttribute("tblEvent", "Frequency", MaxLength:=1)>
    Public ReadOnly Property EventID_Frequency As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "B" so the formatted property shows one of its known words
                ' in the designer.
                Return "B"
            End If

            Return EventID_EventLK?.Frequency
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Formatted As String
        Get
            Dim sValue As String = ""

            If UserGetFormattedValue("EventID_Frequency", sValue) = False Then
                ' A missing code returns "" at once, before any matching is tried.
                If EventID_Frequency Is Nothing Then Return ""

                ' Maps each single-letter code to a fixed English word, e.g. "W" gives "Weekly"
                ' and "T" gives "Termly". Any other value gives "". These literals are returned
                ' directly rather than looked up through XperiosLanguage, and sValue is not used
                ' on this path.
                Select Case EventID_Frequency
                    Case "B"
                        Return "BiWeekly"
                    Case "D"
                        Return "Daily"
                    Case "M"
                        Return "Monthly"
                    Case "T"
                        Return "Termly"
                    Case "W"
                        Return "Weekly"
                    Case Else
                        Return ""
                End Select

            End If

            ' Reached only when UserGetFormattedValue returned True, because every branch of the
            ' built-in mapping returns early.
            Return sValue
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_Frequency", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' A Nothing or empty code hides the field in Edit mode, matching the
                            ' other text fields.
                            If EventID_Frequency = "" Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_BiWeekly_Visible As Boolean
        Get

            ' Visibility of the BiWeekly option alone. Unlike the field-level flags, there is no
            ' view-mode default. Notspecified leaves the Select with no action and reaches Return
            ' True, so the option shows unless user code hides it.
            Select Case UserCodeCheckVisibility("EventID_Frequency_BiWeekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Daily_Visible As Boolean
        Get

            ' Same option-level rule for Daily: only an explicit Hide, or an unexpected enum
            ' value, removes it.
            Select Case UserCodeCheckVisibility("EventID_Frequency_Daily")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Monthly_Visible As Boolean
        Get

            ' Same option-level rule for Monthly, keyed on EventID_Frequency_Monthly so user code
            ' can hide this one choice independently.
            Select Case UserCodeCheckVisibility("EventID_Frequency_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Termly_Visible As Boolean
        Get

            ' Same option-level rule for Termly. The key string must match what user code checks,
            ' so renaming it changes which rule applies.
            Select Case UserCodeCheckVisibility("EventID_Frequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property EventID_Frequency_Weekly_Visible As Boolean
        Get

            ' Same option-level rule for Weekly, with Notspecified leading to Return True.
            Select Case UserCodeCheckVisibility("EventID_Frequency_Weekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Long free-text column, recorded with a maximum length of 10000.
    ''' </summary>
    <VSEditorAttribute("tblEvent", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            End If

            ' Returns Nothing when no event is linked. Design mode never reaches this line.
            Return EventID_EventLK?.FullDsc
        End Get
    End Property

    Public ReadOnly Property EventID_FullDsc_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_FullDsc", sLabel) = False Then
                ' The language lookup uses the FullDsc key, with "Full" passed alongside it.
                sLabel = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' The empty-or-Nothing test hides an unset description in Edit mode
                            ' only. Other modes show it even when empty.
                            If EventID_FullDsc = "" Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "Audience", MaxLength:=10000)>
    Public ReadOnly Property EventID_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            End If

            ' Same null-conditional read as the other text fields, with Nothing for a missing
            ' event.
            Return EventID_EventLK?.Audience
        End Get
    End Property

    Public ReadOnly Property EventID_Audience_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_Audience", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' In Edit mode, an audience text that is Nothing or "" hides the
                            ' field.
                            If EventID_Audience = "" Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "ActivitySection")>
    Public ReadOnly Property EventID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nullable like VenueRoom, so an unset section and a missing event both give a Guid?
            ' without a value.
            Return EventID_EventLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property EventID_ActivitySection_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_ActivitySection", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' HasValue is the Nothing test for a Guid?. Either an unset section or
                            ' a missing event hides the field in Edit mode.
                            If EventID_ActivitySection.HasValue = False Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "ActivityLevel")>
    Public ReadOnly Property EventID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nullable Guid read straight from the linked event, with no default substituted.
            Return EventID_EventLK?.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property EventID_ActivityLevel_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_ActivityLevel", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If

            Return sLabel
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
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' Edit mode hides the level when the Guid? has no value, for the same
                            ' two reasons as ActivitySection.
                            If EventID_ActivityLevel.HasValue = False Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Short code column, recorded with a maximum length of 30.
    ''' </summary>
    <VSEditorAttribute("tblEvent", "EventCode", MaxLength:=30)>
    Public ReadOnly Property EventID_EventCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EventCode Value)"
            End If

            ' Nothing when no event is linked. The visibility test below treats that like "".
            Return EventID_EventLK?.EventCode
        End Get
    End Property

    Public ReadOnly Property EventID_EventCode_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_EventCode", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("EventCode", "Event Code")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_EventCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_EventCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' A blank or missing event code hides the field in Edit mode.
                            If EventID_EventCode = "" Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property EventID_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            End If

            ' Long text column sharing the 10000 limit of the other descriptive fields. It gives
            ' Nothing for a missing event.
            Return EventID_EventLK?.MinimumRequirements
        End Get
    End Property

    Public ReadOnly Property EventID_MinimumRequirements_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_MinimumRequirements", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_MinimumRequirements_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' Uses the same empty-string rule as the other text fields, which
                            ' covers Nothing as well.
                            If EventID_MinimumRequirements = "" Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property EventID_Instructions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            End If

            ' Reads Instructions from the linked event, giving Nothing when there is none.
            Return EventID_EventLK?.Instructions
        End Get
    End Property

    Public ReadOnly Property EventID_Instructions_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_Instructions", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_Instructions_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' In Edit mode the field hides when the instructions are Nothing or
                            ' empty.
                            If EventID_Instructions = "" Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "AgeFrom")>
    Public ReadOnly Property EventID_AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The value is a Byte, so it lies in 0 to 255. A missing event yields 0 through the If
            ' fallback. The getter does not distinguish 0 from "no event".
            Return If(EventID_EventLK?.AgeFrom, 0)
        End Get
    End Property

    Public ReadOnly Property EventID_AgeFrom_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_AgeFrom", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_AgeFrom_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Edit case is empty, so under Notspecified the field always shows,
                    ' including when the age is 0.
                    Select Case ViewMode
                        Case EditViewMode.Edit
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "AgeTo")>
    Public ReadOnly Property EventID_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Same Byte fallback as AgeFrom, so a missing event reads as 0. Nothing here checks
            ' AgeTo against AgeFrom.
            Return If(EventID_EventLK?.AgeTo, 0)
        End Get
    End Property

    Public ReadOnly Property EventID_AgeTo_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_AgeTo", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_AgeTo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with AgeFrom, there is no Edit-mode emptiness test, so Notspecified
                    ' always shows the field.
                    Select Case ViewMode
                        Case EditViewMode.Edit
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "ServiceType")>
    Public ReadOnly Property EventID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Non-nullable Guid, with Guid.Empty substituted for a missing event.
            Return If(EventID_EventLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property EventID_ServiceType_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_ServiceType", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_ServiceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty Edit case means the service type shows under Notspecified in every
                    ' view mode.
                    Select Case ViewMode
                        Case EditViewMode.Edit
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "Cost")>
    Public ReadOnly Property EventID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If

            ' The If fallback gives 0 for a missing event, so a zero cost and no linked event read
            ' the same.
            Return If(EventID_EventLK?.Cost, 0)
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Formatted As String
        Get
            Dim sValue As String = ""

            If UserGetFormattedValue("EventID_Cost", sValue) = False Then
                ' {0:c} with no format provider uses the thread's current culture, not the UI
                ' culture used by the date fields. For example, 12.5 shows as "£12.50" under en-GB
                ' and as "$12.50" under en-US.
                sValue = String.Format("{0:c}", EventID_Cost)

            End If

            Return sValue
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_Cost", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' Comparing a Decimal with Nothing compares it with 0. In Edit mode a
                            ' zero cost is hidden exactly like a missing event: 0D hides the
                            ' field, while 0.01D shows it.
                            If EventID_Cost = Nothing Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "Deposit")>
    Public ReadOnly Property EventID_Deposit As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If

            ' Same zero fallback as Cost, so an event with no deposit and a missing event both
            ' read as 0.
            Return If(EventID_EventLK?.Deposit, 0)
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Formatted As String
        Get
            Dim sValue As String = ""

            If UserGetFormattedValue("EventID_Deposit", sValue) = False Then
                ' Uses the current-culture currency format, like Cost. A user formatter keyed on
                ' EventID_Deposit overrides it when it returns True.
                sValue = String.Format("{0:c}", EventID_Deposit)

            End If

            Return sValue
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("EventID_Deposit", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EventID_Deposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EditViewMode.Edit
                            ' A deposit of 0 equals Nothing for a Decimal, so a zero deposit hides
                            ' in Edit mode.
                            If EventID_Deposit = Nothing Then Return False
                        Case Else

                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditorAttribute("tblEvent", "LeadDelegateCost")>
    Public ReadOnly Property EventID_LeadDelegateCost As Decimal
        Get
            ' Design mode returns 1D, matching the placeholder used by the other money fields.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If

            ' Same nullable-to-zero conversion as Cost and Deposit, so a missing event reads as 0.
            Return If(EventID_EventLK?.LeadDelegateCost, 0)
        End Get
    End Property

#End Region

End Class
