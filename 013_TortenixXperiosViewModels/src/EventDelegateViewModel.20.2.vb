' Exposes, for binding, read-only fields from the event linked to this delegate and from its
' interest-source and leave-reason lookups, mostly as a value, a label and a visibility flag.
' Value getters return fixed placeholders in design mode and otherwise read through the lookup
' view model with ?., yielding Nothing when the lookup is absent. Lookup view models are resolved
' from the key fields InterestSource and LeaveReason against a list held by the parent collection,
' or by this instance when it has none, and are cached until the key no longer matches. Labels and
' visibility first ask user-code hooks and fall back to built-in text or rules only when those
' hooks give no answer.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Ccve = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum
Imports Vme = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum

Partial Public Class EventDelegateViewModel











  ''' <summary>
  ''' Only an explicit Hide, or a result outside the three handled values, hides this field;
  ''' Unspecified shows it in every view mode, unlike the text and key fields whose Unspecified case
  ''' also checks the value.
  ''' </summary>
  Public ReadOnly Property [EventID_RequestReason_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_RequestReason")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Design mode returns a fixed False so the view renders without a linked event; at run time the
  ''' flag comes from EventID_EventLK, guarded by ?. against a missing lookup.
  ''' </summary>
  <VSEditor("tblEvent", "ImageExists")>
  Public ReadOnly Property [EventID_ImageExists] As Boolean
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return EventID_EventLK?.ImageExists
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  ''' <summary>
  ''' UserGetLabelDsc gets the first chance to supply the caption through result; only when it
  ''' returns False is the localized ImageExists string used, with the English text as the fallback.
  ''' </summary>
  Public ReadOnly Property [EventID_ImageExists_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_ImageExists", result) Then
        result = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [EventID_ImageExists_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ImageExists")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Typed Guid? so that no lookup, or an event with no discipline, surfaces as Nothing, which the
  ''' visibility rule for this field tests.
  ''' </summary>
  <VSEditor("tblEvent", "ReportDiscipline")>
  Public ReadOnly Property [EventID_ReportDiscipline] As Guid?
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return EventID_EventLK?.ReportDiscipline
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [EventID_ReportDiscipline_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_ReportDiscipline", result) Then
        result = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Unlike the plain Boolean fields, the Unspecified case here depends on both mode and value.
  ''' </summary>
  Public ReadOnly Property [EventID_ReportDiscipline_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ReportDiscipline")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          ' Outside View mode the field is always shown so it can be filled; in View mode it is
          ' shown only when a discipline exists, e.g. ViewMode = View with
          ' EventID_ReportDiscipline = Nothing gives False.
          If Me.ViewMode <> Vme.View OrElse EventID_ReportDiscipline IsNot Nothing Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The MaxLength of 256 is declared on the attribute only; this getter passes the stored text
  ''' through unchanged.
  ''' </summary>
  <VSEditor("tblEvent", "ExperienceQuestion", MaxLength:=256)>
  Public ReadOnly Property [EventID_ExperienceQuestion] As String
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return "(ExperienceQuestion Value)"
      Else
        Return EventID_EventLK?.ExperienceQuestion
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [EventID_ExperienceQuestion_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_ExperienceQuestion", result) Then
        result = XperiosLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [EventID_ExperienceQuestion_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ExperienceQuestion")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          ' VB string comparison treats Nothing as equal to "", so a missing lookup and an empty
          ' question both count as blank: in View mode either hides the field, while in any other
          ' mode it stays visible.
          If Me.ViewMode <> Vme.View OrElse EventID_ExperienceQuestion <> "" Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as ExperienceQuestion: placeholder text in design mode, otherwise the lookup's
  ''' value or Nothing.
  ''' </summary>
  <VSEditor("tblEvent", "ReasonQuestion", MaxLength:=256)>
  Public ReadOnly Property [EventID_ReasonQuestion] As String
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return "(ReasonQuestion Value)"
      Else
        Return EventID_EventLK?.ReasonQuestion
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [EventID_ReasonQuestion_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_ReasonQuestion", result) Then
        result = XperiosLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [EventID_ReasonQuestion_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ReasonQuestion")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          ' Blank here means Nothing or "", as for ExperienceQuestion; a question of only spaces
          ' is not blank and stays visible in View mode.
          If Me.ViewMode <> Vme.View OrElse EventID_ReasonQuestion <> "" Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Tags may hold up to 4000 characters per the attribute; the value is returned as stored.
  ''' </summary>
  <VSEditor("tblEvent", "Tags", MaxLength:=4000)>
  Public ReadOnly Property [EventID_Tags] As String
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return "(Tags Value)"
      Else
        Return EventID_EventLK?.Tags
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [EventID_Tags_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_Tags", result) Then
        result = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [EventID_Tags_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Tags")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          ' In View mode, Tags = Nothing or "" gives False; any other text, or any other mode,
          ' gives True.
          If Me.ViewMode <> Vme.View OrElse EventID_Tags <> "" Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Read-only mirror of the linked event's Archive flag; design mode shows False.
  ''' </summary>
  <VSEditor("tblEvent", "Archive")>
  Public ReadOnly Property [EventID_Archive] As Boolean
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return EventID_EventLK?.Archive
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [EventID_Archive_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("EventID_Archive", result) Then
        result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Like ImageExists, Archive is shown on Unspecified regardless of view mode or value.
  ''' </summary>
  Public ReadOnly Property [EventID_Archive_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Archive")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Resolves the lookup view model for the InterestSource key; each guard below returns early, so
  ''' their order decides which source wins.
  ''' </summary>
  Public Property [InterestSource_InterestSourceLK] As LKInterestSourceViewModel
    Get
      '///<AutoGenStart>
      If InterestSource Is Nothing Then Return Nothing
      ' When this collection belongs to an InterestSourceViewModel, that owner's own lookup view
      ' model is returned directly, skipping the search and leaving the cache untouched.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(InterestSourceViewModel) Then Return DirectCast(ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
      ' With a parent collection but no lookup list on it, there is nothing to search, so Nothing
      ' is returned rather than falling back to this instance's list.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then Return Nothing
      If ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then Return Nothing
      ' The cached item is reused while its ID still equals the key; a key change, or an empty
      ' cache, forces a fresh linear search.
      If m_InterestSource_InterestSourceLK Is Nothing OrElse m_InterestSource_InterestSourceLK.ID <> InterestSource Then
        ' Cleared first so that a key with no matching item leaves Nothing instead of the previous
        ' item.
        m_InterestSource_InterestSourceLK = Nothing
        If ParentCollection IsNot Nothing Then
          For Each Item In ParentCollection.InterestSourceLK
            If Item.ID = InterestSource Then
              m_InterestSource_InterestSourceLK = Item
              Exit For
            End If
          Next
        Else
          ' Detached instances search their own InterestSourceLK list, assumed filled when the
          ' earlier guard passed.
          For Each Item In InterestSourceLK
            If Item.ID = InterestSource Then
              m_InterestSource_InterestSourceLK = Item
              Exit For
            End If
          Next
        End If
      End If
      Return m_InterestSource_InterestSourceLK
      '///<AutoGenEnd>
    End Get
    Set(Value As LKInterestSourceViewModel)
      '///<AutoGenStart>
      m_InterestSource_InterestSourceLK = Value
      ' The Is Nothing test is needed because comparing a Nothing key with <> yields Nothing, not
      ' True; with it, a first assignment always copies the ID. Setting Nothing only clears the
      ' cache and leaves the key as it was.
      If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso (InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse InterestSource Is Nothing) Then
        InterestSource = m_InterestSource_InterestSourceLK.ID
        ' An attached item reports the change on its parent collection; a detached one flags
        ' itself, so save logic must look in the matching place.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
      '///<AutoGenEnd>
    End Set
  End Property

  ''' <summary>
  ''' Each read goes through InterestSource_InterestSourceLK, so it triggers the key check and a
  ''' search whenever the cache is stale.
  ''' </summary>
  Public ReadOnly Property [InterestSource_DisplayName] As String
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      Else
        Return InterestSource_InterestSourceLK?.DisplayName
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  ''' <summary>
  ''' Description of the resolved interest source; Nothing when the key is Nothing or matches no
  ''' item.
  ''' </summary>
  <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
  Public ReadOnly Property [InterestSource_InterestSourceDsc] As String
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return "(InterestSourceDsc Value)"
      Else
        Return InterestSource_InterestSourceLK?.InterestSourceDsc
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [InterestSource_InterestSourceDsc_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("InterestSource_InterestSourceDsc", result) Then
        result = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [InterestSource_InterestSourceDsc_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          ' In View mode the field hides when no interest source resolves or its description is
          ' blank, e.g. an unmatched key gives Nothing, which compares equal to "".
          If Me.ViewMode <> Vme.View OrElse InterestSource_InterestSourceDsc <> "" Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblInterestSource", "Archive")>
  Public ReadOnly Property [InterestSource_Archive] As Boolean
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' Shows the referenced interest source's own Archive flag, not the event's.
        Return InterestSource_InterestSourceLK?.Archive
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [InterestSource_Archive_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("InterestSource_Archive", result) Then
        result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Shown on Unspecified in every mode, like the other Boolean flags.
  ''' </summary>
  Public ReadOnly Property [InterestSource_Archive_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("InterestSource_Archive")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same resolution and caching as InterestSource_InterestSourceLK, keyed on LeaveReason and
  ''' shortcut when the collection's owner is a LeaveReasonViewModel.
  ''' </summary>
  Public Property [LeaveReason_LeaveReasonLK] As LKLeaveReasonViewModel
    Get
      '///<AutoGenStart>
      If LeaveReason Is Nothing Then Return Nothing
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel) Then Return DirectCast(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
      If ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then Return Nothing
      If ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then Return Nothing
      ' A stale cache is detected by ID mismatch; e.g. after LeaveReason changes from one ID to
      ' another, the next read discards the cached item and searches again.
      If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
        m_LeaveReason_LeaveReasonLK = Nothing
        If ParentCollection IsNot Nothing Then
          For Each Item In ParentCollection.LeaveReasonLK
            If Item.ID = LeaveReason Then
              m_LeaveReason_LeaveReasonLK = Item
              Exit For
            End If
          Next
        Else
          For Each Item In LeaveReasonLK
            If Item.ID = LeaveReason Then
              m_LeaveReason_LeaveReasonLK = Item
              Exit For
            End If
          Next
        End If
      End If
      Return m_LeaveReason_LeaveReasonLK
      '///<AutoGenEnd>
    End Get
    Set(Value As LKLeaveReasonViewModel)
      '///<AutoGenStart>
      m_LeaveReason_LeaveReasonLK = Value
      ' As for InterestSource, the Is Nothing check makes assigning a lookup to an unset key copy
      ' its ID and mark the change.
      If m_LeaveReason_LeaveReasonLK IsNot Nothing AndAlso (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing) Then
        LeaveReason = m_LeaveReason_LeaveReasonLK.ID
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
      '///<AutoGenEnd>
    End Set
  End Property

  ''' <summary>
  ''' DisplayName of the resolved leave reason, Nothing when no reason is set or found.
  ''' </summary>
  Public ReadOnly Property [LeaveReason_DisplayName] As String
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      Else
        Return LeaveReason_LeaveReasonLK?.DisplayName
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  ''' <summary>
  ''' Description is limited to 30 characters per the attribute; the getter does not check it.
  ''' </summary>
  <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
  Public ReadOnly Property [LeaveReason_LeaveReasonDsc] As String
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return "(LeaveReasonDsc Value)"
      Else
        Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [LeaveReason_LeaveReasonDsc_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", result) Then
        result = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property [LeaveReason_LeaveReasonDsc_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          ' Visible outside View mode, or in View mode only when a leave reason with non-blank
          ' description resolves.
          If Me.ViewMode <> Vme.View OrElse LeaveReason_LeaveReasonDsc <> "" Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblLeaveReason", "ApplyToTuition")>
  Public ReadOnly Property [LeaveReason_ApplyToTuition] As Boolean
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' Read from the resolved leave reason, so it changes when the LeaveReason key changes.
        Return LeaveReason_LeaveReasonLK?.ApplyToTuition
      End If
      '///<AutoGenEnd>
    End Get
  End Property

  Public ReadOnly Property [LeaveReason_ApplyToTuition_Label] As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("LeaveReason_ApplyToTuition", result) Then
        result = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Shown on Unspecified in every mode.
  ''' </summary>
  Public ReadOnly Property [LeaveReason_ApplyToTuition_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
        Case Ccve.Hide
          Return False
        Case Ccve.Show
          Return True
        Case Ccve.Unspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Design mode returns False; otherwise the flag comes from the resolved leave reason.
  ''' </summary>
  <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
  Public ReadOnly Property [LeaveReason_ApplyToGroupMemberships] As Boolean
    Get
      '///<AutoGenStart>
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Return LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships
      End If
      '///<AutoGenEnd>
    End Get
  End Property

End Class
