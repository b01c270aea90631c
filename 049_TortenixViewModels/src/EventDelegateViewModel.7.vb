' Exposes the fields of the event that a delegate record points at as read-only, display-ready
' properties, each read through the null-safe lookup object EventID_EventLK. Each field usually
' comes as a group: a value getter, a caption from the Label property, a show/hide flag from the
' Visible property, and for dates, money and the frequency code a display string from the
' Formatted property. Label, Formatted and Visible first ask a per-field hook keyed by the
' "EventID_<Field>" string, and fall back to built-in text, formats and rules only when the hook
' does not take over. In design mode the value getters return fixed sample values instead of
' touching the lookup, so a designer can render the bindings without loaded data. Nothing here
' writes back to the event; changing a value means changing EventID_EventLK itself.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

#Region "LookupEditors"
  ''' <summary>
  ''' Caption for the event description editor; every Label property in this region repeats this
  ''' two-step lookup with its own key.
  ''' </summary>
  Public ReadOnly Property EventID_EventDsc_Label As String
    Get
      Dim result As String = ""
      ' The hook fills result by reference and returns True when it supplies a caption, which is
      ' then used as is; otherwise GetTextString resolves the text key "EventDsc" and is given
      ' "Event" as its default text.
      If Not UserGetLabelDsc("EventID_EventDsc", result) Then result = EnsembleViewModel.GetTextString("EventDsc", "Event")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Decides whether the event description editor is shown; the same three-way rule recurs for
  ''' every Visible property in this region.
  ''' </summary>
  Public ReadOnly Property EventID_EventDsc_Visible As Boolean
    Get
      ' The hook's verdict wins outright for UserHide and UserShow; only UserBypass falls through
      ' to the built-in rule below.
      Select Case UserCodeCheckVisibility("EventID_EventDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          ' Under the built-in rule, an empty field is hidden only while a new record is being
          ' created; in every other view mode the field is always shown.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' VB's string equality treats Nothing as equal to "", so a missing description and an
            ' empty one both hide the editor here.
            If EventID_EventDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' Reached only when the hook returns a value outside the three handled cases, so any such
      ' value hides the editor.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The attribute tags the property with the tblEvent column it mirrors; the getter reads that
  ''' value from the looked-up event.
  ''' </summary>
  <VSEditor("tblEvent", "CentreID")>
  Public ReadOnly Property EventID_CentreID As Guid
    Get
      ' Design mode returns a fixed placeholder so a designer can bind to the property without a
      ' real lookup.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' With no lookup loaded, ?. yields a null Guid? and If substitutes Guid.Empty, so callers
        ' always get a non-nullable value.
        Return If(EventID_EventLK?.CentreID, Guid.Empty)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_CentreID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_CentreID", result) Then result = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_CentreID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_CentreID")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        ' Under UserBypass both branches return True, so the centre ID is shown in every view
        ' mode, unlike the description fields that hide when empty on create.
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Maxlength:=255 on the attribute is metadata only; the getter itself does not trim or check
  ''' length.
  ''' </summary>
  <VSEditor("tblEvent", "VenueDsc", Maxlength:=255)>
  Public ReadOnly Property EventID_VenueDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VenueDsc Value)"
      Else
        ' No fallback is applied, so this returns Nothing when no event is looked up or the venue
        ' text is null.
        Return EventID_EventLK?.VenueDsc
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_VenueDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_VenueDsc", result) Then result = EnsembleViewModel.GetTextString("VenueDsc", "Venue")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_VenueDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Nothing and "" compare equal in VB, so on create the venue editor stays hidden both
            ' before an event is picked and when the picked event has no venue.
            If EventID_VenueDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid, so an event without a venue room comes through as Nothing rather than a default
  ''' value.
  ''' </summary>
  <VSEditor("tblEvent", "VenueRoom")>
  Public ReadOnly Property EventID_VenueRoom As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Both a missing lookup and a null column end up as Nothing here, and the Visible check
        ' below cannot tell them apart.
        Return EventID_EventLK?.VenueRoom
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_VenueRoom_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_VenueRoom", result) Then result = EnsembleViewModel.GetTextString("VenueRoom", "Venue Room")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_VenueRoom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_VenueRoom")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' A reference-style Is Nothing test, since the value is a Guid?; the design-mode
            ' placeholder is not Nothing, so the editor shows in the designer.
            If EventID_VenueRoom Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Non-nullable DateTime, so a missing lookup must be mapped to a concrete date value.
  ''' </summary>
  <VSEditor("tblEvent", "StartDate")>
  Public ReadOnly Property EventID_StartDate As DateTime
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' DateTime.MinValue stands in for "no event", which the Visible rule below detects through
        ' its comparison with Nothing.
        Return If(EventID_EventLK?.StartDate, DateTime.MinValue)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_StartDate_Formatted As String
    Get
      Dim result As String = ""
      ' Used only when the hook declines. The UI culture picks the month abbreviation, and the
      ' pattern gives a two-digit day, an abbreviated month and a two-digit year; with no lookup
      ' the minimum date is formatted rather than a blank.
      If Not UserGetFormattedValue("EventID_StartDate", result) Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_StartDate)
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_StartDate_Label As String
    Get
      Dim result As String = ""
      ' Same caption pattern; the key "StartDate" falls back to "Start Date".
      If Not UserGetLabelDsc("EventID_StartDate", result) Then result = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' For a DateTime, Nothing means DateTime.MinValue, so this is True exactly when the
            ' getter fell back because no event is loaded or the stored date is that minimum.
            If EventID_StartDate = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblEvent", "EndDate")>
  Public ReadOnly Property EventID_EndDate As DateTime
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' Same MinValue fallback as the start date, which keeps the create-mode hiding rule
        ' consistent between the two dates.
        Return If(EventID_EventLK?.EndDate, DateTime.MinValue)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_EndDate_Formatted As String
    Get
      Dim result As String = ""
      ' Formatted the same way as the start date, using the current UI culture and the same date
      ' pattern.
      If Not UserGetFormattedValue("EventID_EndDate", result) Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_EndDate)
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_EndDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_EndDate", result) Then result = EnsembleViewModel.GetTextString("EndDate", "End Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' True only for DateTime.MinValue, so the end date is hidden on create until an event
            ' supplies a real date.
            If EventID_EndDate = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Single-character frequency code (Maxlength:=1); the design-mode sample "B" exercises a known
  ''' branch of the formatter below.
  ''' </summary>
  <VSEditor("tblEvent", "Frequency", Maxlength:=1)>
  Public ReadOnly Property EventID_Frequency As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "B"
      Else
        ' Returns the raw code or Nothing; turning the code into words is the job of the Formatted
        ' property.
        Return EventID_EventLK?.Frequency
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_Frequency_Formatted As String
    Get
      Dim result As String = ""
      ' If the hook does not format the frequency, the code is spelled out by the built-in table
      ' below.
      If Not UserGetFormattedValue("EventID_Frequency", result) Then
        ' Nothing is handled before the Select Case so a missing lookup yields an empty string.
        If EventID_Frequency Is Nothing Then
          result = ""
        Else
          ' Maps the code to a word; for example the design-mode code "B" becomes "BiWeekly" and
          ' "T" becomes "Termly". Matching is exact and case-sensitive under the default Option
          ' Compare Binary.
          Select Case EventID_Frequency
            Case "B"
              result = "BiWeekly"
            Case "D"
              result = "Daily"
            Case "M"
              result = "Monthly"
            Case "T"
              result = "Termly"
            Case "W"
              result = "Weekly"
            ' Any code not listed, including a lowercase one, renders blank instead of failing.
            Case Else
              result = ""
          End Select
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Frequency_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_Frequency", result) Then result = EnsembleViewModel.GetTextString("Frequency", "Frequency")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Frequency_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Frequency")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Tests the raw code, not the formatted text, so an unrecognised code that formats to
            ' "" still shows the editor on create.
            If EventID_Frequency = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Long free-text description (Maxlength:=10000); Nothing when no event is looked up.
  ''' </summary>
  <VSEditor("tblEvent", "FullDsc", Maxlength:=10000)>
  Public ReadOnly Property EventID_FullDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FullDsc Value)"
      Else
        Return EventID_EventLK?.FullDsc
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_FullDsc_Label As String
    Get
      Dim result As String = ""
      ' The fallback caption for key "FullDsc" is "Full", not the column name.
      If Not UserGetLabelDsc("EventID_FullDsc", result) Then result = EnsembleViewModel.GetTextString("FullDsc", "Full")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Empty or Nothing text hides this editor only while creating a record.
            If EventID_FullDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Free-text audience field read straight from the lookup, with no fallback for a missing event.
  ''' </summary>
  <VSEditor("tblEvent", "Audience", Maxlength:=10000)>
  Public ReadOnly Property EventID_Audience As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Audience Value)"
      Else
        Return EventID_EventLK?.Audience
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_Audience_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_Audience", result) Then result = EnsembleViewModel.GetTextString("Audience", "Audience")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Audience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Audience")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Same create-mode rule: hidden until the chosen event has audience text.
            If EventID_Audience = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid section reference; Nothing when the event has none or no event is loaded.
  ''' </summary>
  <VSEditor("tblEvent", "ActivitySection")>
  Public ReadOnly Property EventID_ActivitySection As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return EventID_EventLK?.ActivitySection
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_ActivitySection_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_ActivitySection", result) Then result = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_ActivitySection_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ActivitySection")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Uses Is Nothing because the value is Guid?, mirroring the venue room check.
            If EventID_ActivitySection Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid level reference, handled exactly like the activity section.
  ''' </summary>
  <VSEditor("tblEvent", "ActivityLevel")>
  Public ReadOnly Property EventID_ActivityLevel As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return EventID_EventLK?.ActivityLevel
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_ActivityLevel_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_ActivityLevel", result) Then result = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_ActivityLevel_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ActivityLevel")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Hidden on create only when there is no level value; design mode supplies a non-null
            ' placeholder, so it shows there.
            If EventID_ActivityLevel Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Event code, declared with Maxlength:=30 on the attribute; returned as stored or Nothing.
  ''' </summary>
  <VSEditor("tblEvent", "EventCode", Maxlength:=30)>
  Public ReadOnly Property EventID_EventCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EventCode Value)"
      Else
        Return EventID_EventLK?.EventCode
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_EventCode_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_EventCode", result) Then result = EnsembleViewModel.GetTextString("EventCode", "Event Code")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_EventCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EventCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' An event whose code is empty or missing keeps this editor hidden on create.
            If EventID_EventCode = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Long free-text requirements field; no fallback is applied when no event is loaded.
  ''' </summary>
  <VSEditor("tblEvent", "MinimumRequirements", Maxlength:=10000)>
  Public ReadOnly Property EventID_MinimumRequirements As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MinimumRequirements Value)"
      Else
        Return EventID_EventLK?.MinimumRequirements
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_MinimumRequirements_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_MinimumRequirements", result) Then result = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_MinimumRequirements_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_MinimumRequirements")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Same empty-string test as the other text fields, with Nothing counted as empty.
            If EventID_MinimumRequirements = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Long free-text instructions field passed through from the lookup.
  ''' </summary>
  <VSEditor("tblEvent", "Instructions", Maxlength:=10000)>
  Public ReadOnly Property EventID_Instructions As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Instructions Value)"
      Else
        Return EventID_EventLK?.Instructions
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_Instructions_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_Instructions", result) Then result = EnsembleViewModel.GetTextString("Instructions", "Instructions")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Instructions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Instructions")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Hidden on create when the instructions are Nothing or "".
            If EventID_Instructions = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Byte lower age bound; design mode returns 1 as a sample.
  ''' </summary>
  <VSEditor("tblEvent", "AgeFrom")>
  Public ReadOnly Property EventID_AgeFrom As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' Falls back to 0 when no event is loaded, which reads the same as an event whose stored
        ' lower bound is 0.
        Return If(EventID_EventLK?.AgeFrom, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_AgeFrom_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_AgeFrom", result) Then result = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_AgeFrom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_AgeFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        ' No empty check here; under UserBypass the lower age bound is shown in every view mode,
        ' even when it is 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Byte upper age bound with the same fallback and design-mode value as the lower bound.
  ''' </summary>
  <VSEditor("tblEvent", "AgeTo")>
  Public ReadOnly Property EventID_AgeTo As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return If(EventID_EventLK?.AgeTo, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_AgeTo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_AgeTo", result) Then result = EnsembleViewModel.GetTextString("AgeTo", "Age To")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_AgeTo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_AgeTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          ' Shown in every view mode under UserBypass, just like the lower age bound.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Non-nullable Guid service type; the If maps a missing lookup to Guid.Empty.
  ''' </summary>
  <VSEditor("tblEvent", "ServiceType")>
  Public ReadOnly Property EventID_ServiceType As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return If(EventID_EventLK?.ServiceType, Guid.Empty)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_ServiceType_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_ServiceType", result) Then result = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          ' Both branches return True, so the service type is never hidden by the built-in rule.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Decimal cost; design mode returns 1 so the currency formatting can be previewed.
  ''' </summary>
  <VSEditor("tblEvent", "Cost")>
  Public ReadOnly Property EventID_Cost As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' Falls back to 0 when no event is loaded, so a free event and a missing event give the
        ' same value.
        Return If(EventID_EventLK?.Cost, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_Cost_Formatted As String
    Get
      Dim result As String = ""
      ' Unlike the dates, "{0:c}" is formatted without a culture argument, so it follows the
      ' thread's current culture, not the UI culture; for example 12.5 under an en-GB culture
      ' becomes "£12.50".
      If Not UserGetFormattedValue("EventID_Cost", result) Then result = String.Format("{0:c}", EventID_Cost)
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Cost_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_Cost", result) Then result = EnsembleViewModel.GetTextString("Cost", "Cost")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' For a Decimal, Nothing is 0, so on create the cost is hidden both when no event is
            ' loaded and when the event's cost is exactly zero.
            If EventID_Cost = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Decimal deposit with a 0 fallback, handled the same way as the cost.
  ''' </summary>
  <VSEditor("tblEvent", "Deposit")>
  Public ReadOnly Property EventID_Deposit As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return If(EventID_EventLK?.Deposit, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_Deposit_Formatted As String
    Get
      Dim result As String = ""
      ' Currency-formatted with the current culture when the hook does not supply its own text.
      If Not UserGetFormattedValue("EventID_Deposit", result) Then result = String.Format("{0:c}", EventID_Deposit)
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Deposit_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_Deposit", result) Then result = EnsembleViewModel.GetTextString("Deposit", "Deposit")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Deposit_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Deposit")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' A zero deposit counts as empty, so it hides the editor on create just like a missing
            ' event.
            If EventID_Deposit = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Decimal lead delegate cost, read from the looked-up event with a 0 fallback.
  ''' </summary>
  <VSEditor("tblEvent", "LeadDelegateCost")>
  Public ReadOnly Property EventID_LeadDelegateCost As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return If(EventID_EventLK?.LeadDelegateCost, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property EventID_LeadDelegateCost_Formatted As String
    Get
      Dim result As String = ""
      ' Same currency formatting as the cost and deposit, using the current culture rather than
      ' the UI culture.
      If Not UserGetFormattedValue("EventID_LeadDelegateCost", result) Then result = String.Format("{0:c}", EventID_LeadDelegateCost)
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_LeadDelegateCost_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_LeadDelegateCost", result) Then result = EnsembleViewModel.GetTextString("LeadDelegateCost", "Lead Delegate Cost")
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_LeadDelegateCost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_LeadDelegateCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserBypass
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
            ' Zero counts as empty here too, so a lead delegate cost of 0 is hidden while
            ' creating.
            If EventID_LeadDelegateCost = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' Reached only for a hook result outside the three handled cases, which hides the lead
      ' delegate cost.
      Return False
    End Get
  End Property

#End Region

End Class
