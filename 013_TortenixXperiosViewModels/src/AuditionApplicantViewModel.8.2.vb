Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy

#Region "partial class ActivityParticipationViewModel"
Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "EvidenceRequired = No (enum ActivityEvidenceRequiredEnum)"
  Public ReadOnly Property Audition_EvidenceRequired_No_Visible As Boolean
    Get
      Dim result As Boolean = False
      ' Hidden gives False, and both Visible and Auto give True. Any other value leaves the
      ' initial False. There is no ViewMode check here, so this option never depends on data.
      Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_No")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          result = True
      End Select
      Return result
    End Get
  End Property
#End Region

#Region "EvidenceRequired = With Application (enum ActivityEvidenceRequiredEnum)"
  Public ReadOnly Property Audition_EvidenceRequired_WithApplication_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_WithApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          result = True
      End Select
      Return result
    End Get
  End Property
#End Region

#Region "EvidenceDsc (ls 1, 10000)"

#Region "EvidenceDsc Related Properties"

  <VSEditor("tblAudition", "EvidenceDsc", maxLength:=10000)>
  Public ReadOnly Property Audition_EvidenceDsc As String
    Get
      ' In design mode fixed sample text is returned, and Audition_AuditionLK is never read.
      If Bootstrapper.IsDesignMode Then
        Return "(EvidenceDsc Value)"
      Else
        Return Audition_AuditionLK?.EvidenceDsc
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_EvidenceDsc_Label As String
    Get
      Dim result As String = ""
      ' The language lookup is the fallback, used only when UserGetLabelDsc returns False.
      ' Otherwise the label it supplied is kept.
      If UserGetLabelDsc(NameOf(Audition_EvidenceDsc), result) = False Then
        result = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_EvidenceDsc_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_EvidenceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' Under Auto, only Read mode hides the field when it is empty. Every other view mode
          ' shows it so the value can be entered.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              ' In Visual Basic, comparing a string with "" is also True for Nothing. The field is
              ' hidden in Read mode whether the text is missing or empty.
              If Audition_EvidenceDsc = "" Then result = False Else result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "RequestExperience (bit)"

#Region "RequestExperience Related Properties"

  <VSEditor("tblAudition", "RequestExperience")>
  Public ReadOnly Property Audition_RequestExperience As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' When the lookup is Nothing, the result converts to False, the same value design mode
        ' returns.
        Return Audition_AuditionLK?.RequestExperience
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_RequestExperience_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_RequestExperience), result) = False Then
        result = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_RequestExperience_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_RequestExperience")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' Both branches give True: a Boolean has no empty state, so under Auto the field is
          ' shown in every view mode.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "RequestReason (longstring)"

#Region "RequestReason Related Properties"

  <VSEditor("tblAudition", "RequestReason")>
  Public ReadOnly Property Audition_RequestReason As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return Audition_AuditionLK?.RequestReason
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_RequestReason_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_RequestReason), result) = False Then
        result = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_RequestReason_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_RequestReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "OpenDate (date)"

#Region "OpenDate Related Properties"

  <VSEditor("tblAudition", "OpenDate")>
  Public ReadOnly Property Audition_OpenDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' When Audition_AuditionLK is Nothing, the result converts to the default Date. The
        ' Read-mode visibility check compares against that default.
        Return Audition_AuditionLK?.OpenDate
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_OpenDate_Formatted As String
    Get
      Dim result As String = ""
      ' The built-in format is used only when UserGetFormattedValue returns False. Otherwise the
      ' text it supplied is returned unchanged.
      If UserGetFormattedValue(NameOf(Audition_OpenDate), result) = False Then
        ' Uses CurrentUICulture rather than CurrentCulture, so the month abbreviation follows the
        ' interface language. The pattern gives a two-digit day, an abbreviated month name and a
        ' two-digit year.
        result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_OpenDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_OpenDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_OpenDate), result) = False Then
        result = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_OpenDate_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_OpenDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              ' The comparison with Nothing matches the default Date, so a missing lookup or an
              ' unset date hides the field in Read mode.
              If Audition_OpenDate = Nothing Then result = False Else result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#Region "OpenDate Related Methods"

#End Region

#End Region

#Region "CloseDate (date)"

#Region "CloseDate Related Properties"

  <VSEditor("tblAudition", "CloseDate")>
  Public ReadOnly Property Audition_CloseDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return Audition_AuditionLK?.CloseDate
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_CloseDate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue(NameOf(Audition_CloseDate), result) = False Then
        result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CloseDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_CloseDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_CloseDate), result) = False Then
        result = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_CloseDate_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_CloseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              If Audition_CloseDate = Nothing Then result = False Else result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#Region "CloseDate Related Methods"

#End Region

#End Region

#Region "CourseStartDate (date?)"

#Region "CourseStartDate Related Properties"

  <VSEditor("tblAudition", "CourseStartDate")>
  Public ReadOnly Property Audition_CourseStartDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' The property is nullable, so a missing lookup stays Nothing instead of becoming the
        ' default Date.
        Return Audition_AuditionLK?.CourseStartDate
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_CourseStartDate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue(NameOf(Audition_CourseStartDate), result) = False Then
        ' With no value the result stays an empty string, since only the HasValue branch formats.
        If Audition_CourseStartDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CourseStartDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_CourseStartDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_CourseStartDate), result) = False Then
        result = XperiosLanguage.GetLanguageString("CourseStartDate", "Course Start Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_CourseStartDate_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_CourseStartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              ' Nullable, so emptiness is tested with HasValue instead of comparing with Nothing.
              If Audition_CourseStartDate.HasValue = False Then result = False Else result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#Region "CourseStartDate Related Methods"

#End Region

#End Region

#Region "AuditionResultForm (guid?)"
  <VSEditor("tblAudition", "AuditionResultForm")>
  Public ReadOnly Property Audition_AuditionResultForm() As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return Audition_AuditionLK?.AuditionResultForm
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_AuditionResultForm_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_AuditionResultForm), result) = False Then
        result = XperiosLanguage.GetLanguageString("AuditionResultForm", "Audition Result Form")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_AuditionResultForm_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_AuditionResultForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              ' Hidden in Read mode when no result form is linked or the lookup is not loaded.
              If Audition_AuditionResultForm.HasValue = False Then result = False Else result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property
#End Region

#Region "ImageExists (bit)"
  <VSEditor("tblAudition", "ImageExists")>
  Public ReadOnly Property Audition_ImageExists() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' Reads False both when the lookup is missing and when the stored flag is False.
        Return Audition_AuditionLK?.ImageExists
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_ImageExists_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_ImageExists), result) = False Then
        result = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_ImageExists_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_ImageExists")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property
#End Region

#Region "Tags (ls 1, 4000)"

#Region "Tags Related Properties"


  <VSEditor("tblAudition", "Tags", maxLength:=4000)>
  Public ReadOnly Property Audition_Tags As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Tags Value)"
      Else
        Return Audition_AuditionLK?.Tags
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_Tags_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_Tags), result) = False Then
        result = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_Tags_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              ' Hidden in Read mode both when Tags is Nothing and when it is empty, as with
              ' EvidenceDsc.
              If Audition_Tags = "" Then result = False Else result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "Archive (bit)"

#Region "Archive Related Properties"

  <VSEditor("tblAudition", "Archive")>
  Public ReadOnly Property Audition_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' False when the lookup is missing, so an unloaded audition reads as not archived.
        Return Audition_AuditionLK?.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Audition_Archive_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(Audition_Archive), result) = False Then
        result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Audition_Archive_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("Audition_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#End Region

End Class
#End Region


#Region "LKAuditionTimeSlotViewModel"
Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel
#Region "AuditionTimeSlot LK related Properties"
  ''' <summary>
  ''' This is the awaitable counterpart to the getter's background load. It loads only when nothing
  ''' is cached and a slot is set. An existing lookup for a different ID is left as is, and the
  ''' getter replaces it on a later read.
  ''' </summary>
  Public Async Function EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync() As Task
    If m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then
      If Me.AuditionTimeSlot Is Nothing = False Then
        m_AuditionTimeSlot_AuditionTimeSlotLK = Await EnsureAuditionTimeSlotLK()
      End If
    End If
  End Function

  Public Property AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel
    Get
      ' With no slot selected the cache is cleared, so the derived slot properties fall back to
      ' their empty values instead of showing the last slot.
      If Me.AuditionTimeSlot Is Nothing Then
        m_AuditionTimeSlot_AuditionTimeSlotLK = Nothing
      ElseIf m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing OrElse m_AuditionTimeSlot_AuditionTimeSlotLK.ID <> Me.AuditionTimeSlot Then
        ' The load runs on a background task and is not awaited, so this read returns whatever the
        ' field held before: Nothing on first use, or the lookup for the previous slot after
        ' AuditionTimeSlot changes. Only a later read sees the loaded value. Each read made while
        ' the cache is still missing or mismatched starts another load.
        System.Threading.Tasks.Task.Run(Async Function() As Task
                                          m_AuditionTimeSlot_AuditionTimeSlotLK = Await EnsureAuditionTimeSlotLK()
                                        End Function)
      End If
      Return m_AuditionTimeSlot_AuditionTimeSlotLK
    End Get
    Set(ByVal value As LKAuditionTimeSlotViewModel)
      m_AuditionTimeSlot_AuditionTimeSlotLK = value
      ' Assigning Nothing only clears the cache. AuditionTimeSlot and the Modified flags keep
      ' their values.
      If m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Exit Property
      ' A slot with no current value counts as modified, because the Is Nothing test covers the
      ' case where the comparison alone gives no True.
      Dim isModified As Boolean? = AuditionTimeSlot <> m_AuditionTimeSlot_AuditionTimeSlotLK.ID OrElse AuditionTimeSlot Is Nothing
      ' A Nothing result from the comparison is treated as False here, so nothing is written or
      ' flagged.
      If isModified Then
        Me.AuditionTimeSlot = m_AuditionTimeSlot_AuditionTimeSlotLK.ID
        ' While attached, the change is flagged on ParentCollection instead of on this item. Only
        ' one of the two Modified flags is set per assignment.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Reading this goes through the lookup getter, so it can start the background load described
  ''' there.
  ''' </summary>
  Public ReadOnly Property AuditionTimeSlot_DisplayName As String
    Get
      ' In design mode the lookup is never touched, so no background load starts.
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      Else
        ' Gives Nothing, not an empty string, while the lookup is not loaded.
        Return AuditionTimeSlot_AuditionTimeSlotLK?.DisplayName
      End If
    End Get
  End Property
#Region "Audition (uniqueidentifier)"

#Region "Audition Related Properties"

  <VSEditor("tblAuditionTimeSlot", "Audition")>
  Public ReadOnly Property AuditionTimeSlot_Audition As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return AuditionTimeSlot_AuditionTimeSlotLK?.Audition
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_Audition_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(AuditionTimeSlot_Audition), result) = False Then
        result = XperiosLanguage.GetLanguageString("Audition", "Audition")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_Audition_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("AuditionTimeSlot_Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#Region "Audition Related Methods"

#End Region

#End Region

#Region "SlotTime (date)"

#Region "SlotTime Related Properties"

  <VSEditor("tblAuditionTimeSlot", "SlotTime")>
  Public ReadOnly Property AuditionTimeSlot_SlotTime As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' When the lookup is Nothing, the null-propagated result converts to the default Date
        ' rather than raising an error.
        Return AuditionTimeSlot_AuditionTimeSlotLK?.SlotTime
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_SlotTime_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue(NameOf(AuditionTimeSlot_SlotTime), result) = False Then
        ' The pattern has no time part, so the time of day in SlotTime is not shown unless
        ' UserGetFormattedValue supplies its own text.
        result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionTimeSlot_SlotTime)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_SlotTime_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(AuditionTimeSlot_SlotTime), result) = False Then
        result = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_SlotTime_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("AuditionTimeSlot_SlotTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              ' SlotTime becomes the default Date when the lookup is not loaded yet. That includes
              ' the first read, when the getter has only just started its background load, so in
              ' Read mode the slot time stays hidden until a later read.
              If AuditionTimeSlot_SlotTime = Nothing Then result = False Else result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#Region "SlotTime Related Methods"

#End Region

#End Region

#Region "AvailableSpaces (tinyint)"

#Region "AvailableSpaces Related Properties"

  <VSEditor("tblAuditionTimeSlot", "AvailableSpaces")>
  Public ReadOnly Property AuditionTimeSlot_AvailableSpaces As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' When the lookup is Nothing, this converts to 0. In Read mode it is still shown, so 0
        ' appears in place of an unknown count.
        Return AuditionTimeSlot_AuditionTimeSlotLK?.AvailableSpaces
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(AuditionTimeSlot_AvailableSpaces), result) = False Then
        result = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("AuditionTimeSlot_AvailableSpaces")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "AllocatedSpaces (tinyint)"

#Region "AllocatedSpaces Related Properties"

  <VSEditor("tblAuditionTimeSlot", "AllocatedSpaces")>
  Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' Shows 0 when the lookup is not loaded, as with AvailableSpaces.
        Return AuditionTimeSlot_AuditionTimeSlotLK?.AllocatedSpaces
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(AuditionTimeSlot_AllocatedSpaces), result) = False Then
        result = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Visible As Boolean
    Get
      Dim result As Boolean = False
      Select Case UserCodeCheckVisibility("AuditionTimeSlot_AllocatedSpaces")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          result = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          result = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              result = True
            Case Else
              result = True
          End Select
      End Select
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "Duration (int)"

#Region "Duration Related Properties"

  <VSEditor("tblAuditionTimeSlot", "Duration")>
  Public ReadOnly Property AuditionTimeSlot_Duration As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' Gives 0 when the lookup is not loaded.
        Return AuditionTimeSlot_AuditionTimeSlotLK?.Duration
      End If
    End Get
  End Property

  Public ReadOnly Property AuditionTimeSlot_Duration_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc(NameOf(AuditionTimeSlot_Duration), result) = False Then
        result = XperiosLanguage.GetLanguageString("Duration", "Duration")
      End If
      Return result
    End Get
  End Property

#End Region

#Region "Duration Related Methods"

#End Region

#End Region
#End Region
End Class
#End Region
