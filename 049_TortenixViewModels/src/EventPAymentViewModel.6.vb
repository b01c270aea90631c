' Exposes the fields of a linked event delegate record as read-only properties on the payment view
' model, each with a label, a visibility flag and, for dates and the status code, formatted text.
' The EventDelegate key drives all of it. EventDelegate_EventDelegateLK returns a cached linked
' view model, and whenever the key is set but the cache is empty or holds another ID, it starts a
' background load through EnsureEventDelegate_EventDelegateLKLoaded. Every field property reads
' through that getter, so reading any of them can start a load and returns a default until the
' load ends. Labels and formatted values ask a user hook first and fall back to built-in text;
' visibility asks UserCodeCheckVisibility before applying a view-mode rule.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class EventPaymentViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Properties - Data "

#End Region 'Properties - Data

#Region " Properties - Linked Objects "

  ''' <summary>
  ''' Cached linked delegate view model kept in step with the EventDelegate key. The getter loads it
  ''' lazily, and the setter pushes the chosen record's ID back into the key and flags the change.
  ''' </summary>
  Public Property EventDelegate_EventDelegateLK As LKEventDelegateViewModel
    Get
      ' With no key set, no load starts and the getter returns whatever is cached. That may be
      ' Nothing, or a record that was assigned earlier.
      If EventDelegate <> Nothing Then
        ' A load is needed when nothing is cached or the cached ID no longer matches the key, for
        ' example after EventDelegate was changed directly rather than through this setter.
        If m_EventDelegate_EventDelegateLK Is Nothing OrElse m_EventDelegate_EventDelegateLK.ID <> EventDelegate Then
          ' The load runs on a pool thread, so its change notices are raised off the calling
          ' thread, and handlers that touch the UI have to marshal back themselves.
          Task.Run(Async Function()
                     ' The task is not awaited, so the getter returns the old cached value at
                     ' once. Each read made while the mismatch lasts queues another call here.
                     Await EnsureEventDelegate_EventDelegateLKLoaded()
                   End Function)
        End If
      End If
      ' Just after a key change this is still Nothing or the previous record, so every dependent
      ' property shows its default or the old values until the load replaces the cache.
      Return m_EventDelegate_EventDelegateLK
    End Get
    Set(ByVal value As LKEventDelegateViewModel)
      ' The cache is replaced even when value is Nothing. Clearing it this way leaves the key
      ' untouched, so the next read with a key set starts a fresh load.
      m_EventDelegate_EventDelegateLK = value

      If Not m_EventDelegate_EventDelegateLK Is Nothing Then
        ' Only a real change of key marks anything modified. Assigning a record whose ID already
        ' equals the key just refreshes the cache without flagging a change.
        If EventDelegate <> m_EventDelegate_EventDelegateLK.ID Then
          EventDelegate = m_EventDelegate_EventDelegateLK.ID

          ' An item attached to a parent collection reports the change on that collection; a
          ' detached item flags itself instead.
          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If

    End Set
  End Property

  Public ReadOnly Property EventDelegate_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' The null-conditional read gives Nothing while no linked record is cached, so bindings
        ' show an empty name rather than failing.
        Return EventDelegate_EventDelegateLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblEventDelegate", "EventID")>
  Public ReadOnly Property EventDelegate_EventID As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' If turns the Nothing produced by ?. into Guid.Empty, so callers cannot tell an unloaded
      ' record from one whose EventID is empty.
      Return If(EventDelegate_EventDelegateLK?.EventID, Guid.Empty)
    End Get
  End Property

  ''' <summary>
  ''' Text comes from UserGetLabelDsc when it returns True. Otherwise GetTextString is called with
  ''' the key "EventID" and "Event ID" as the fallback text. Every _Label property here follows this
  ''' pattern with its own key and fallback.
  ''' </summary>
  Public ReadOnly Property EventDelegate_EventID_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_EventID", label) Then
        label = EnsembleViewModel.GetTextString("EventID", "Event ID")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_EventID_Visible As Boolean
    Get
      ' Hidden and Visible from the hook win outright, and any other enum value hides the field.
      ' For this field LetPCADecide returns True in both view-only and other modes, so it shows
      ' even when the value is Guid.Empty.
      Select Case UserCodeCheckVisibility("EventDelegate_EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "PupilID")>
  Public ReadOnly Property EventDelegate_PupilID As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Same defaulting as EventID: a missing or not yet loaded record reads as Guid.Empty.
      Return If(EventDelegate_EventDelegateLK?.PupilID, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property EventDelegate_PupilID_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_PupilID", label) Then
        label = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_PupilID_Visible As Boolean
    Get
      ' Like EventID, this rule has no emptiness test, so under LetPCADecide the field stays
      ' visible while the record is still loading.
      Select Case UserCodeCheckVisibility("EventDelegate_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "Debtor")>
  Public ReadOnly Property EventDelegate_Debtor As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The debtor is held as a Guid key, and it defaults to Guid.Empty when no record is cached.
      Return If(EventDelegate_EventDelegateLK?.Debtor, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Debtor_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_Debtor", label) Then
        label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Debtor_Visible As Boolean
    Get
      ' Same rule as the other key fields: visible under LetPCADecide in every view mode.
      Select Case UserCodeCheckVisibility("EventDelegate_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "Booker")>
  Public ReadOnly Property EventDelegate_Booker As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Booker follows the same Guid.Empty defaulting as Debtor.
      Return If(EventDelegate_EventDelegateLK?.Booker, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Booker_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_Booker", label) Then
        label = EnsembleViewModel.GetTextString("Booker", "Booker")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Booker_Visible As Boolean
    Get
      ' As with Debtor, an empty Booker still shows under LetPCADecide.
      Select Case UserCodeCheckVisibility("EventDelegate_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Status is a single-letter code; EventDelegate_Status_Formatted turns it into display text.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
  Public ReadOnly Property EventDelegate_Status As String
    Get
      ' The placeholder "A" makes the designer show "Active" in the formatted property.
      If Bootstrapper.isDesignMode Then Return "A"
      ' No default is applied, so this is Nothing while the record is not loaded.
      Return EventDelegate_EventDelegateLK?.Status
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_Formatted As String
    Get
      Dim formattedvalue As String = ""

      ' When UserGetFormattedValue returns True, its text is kept and the built-in mapping is
      ' skipped entirely.
      If Not UserGetFormattedValue("EventDelegate_Status", formattedvalue) Then
        If EventDelegate_Status Is Nothing Then
          formattedvalue = ""
        Else
          ' For example, "W" gives "Waiting List". A code outside the nine listed, including "",
          ' gives an empty string, the same as Nothing.
          Select Case EventDelegate_Status
            Case "A" : formattedvalue = "Active"
            Case "C" : formattedvalue = "Cancelled"
            Case "E" : formattedvalue = "Evaluation Required"
            Case "I" : formattedvalue = "Invited from Waiting List"
            Case "M" : formattedvalue = "Modification Requested"
            Case "O" : formattedvalue = "OfferedPlace"
            Case "P" : formattedvalue = "Rejected - Pending Cancellation"
            Case "R" : formattedvalue = "RequestedCancellation"
            Case "W" : formattedvalue = "Waiting List"
            Case Else : formattedvalue = ""
          End Select
        End If
      End If

      Return formattedvalue
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_Status", label) Then
        label = EnsembleViewModel.GetTextString("Status", "Status")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' VB string equality treats Nothing as equal to "", so in view-only mode the status
            ' hides both when the code is blank and when the record has not loaded yet.
            If EventDelegate_Status = "" Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "StartDate")>
  Public ReadOnly Property EventDelegate_StartDate As Date
    Get
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
      ' A missing record becomes Date.MinValue, which the visibility rule below uses as its
      ' no-value marker.
      Return If(EventDelegate_EventDelegateLK?.StartDate, Date.MinValue)
    End Get
  End Property

  Public ReadOnly Property EventDelegate_StartDate_Formatted As String
    Get
      Dim formattedvalue As String = ""

      If Not UserGetFormattedValue("EventDelegate_StartDate", formattedvalue) Then
        ' The UI culture supplies the month abbreviation, so under an English culture 5 March 2024
        ' becomes "05-Mar-24". An unloaded record formats Date.MinValue as "01-Jan-01" rather than
        ' an empty string.
        formattedvalue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_StartDate)
      End If

      Return formattedvalue
    End Get
  End Property

  Public ReadOnly Property EventDelegate_StartDate_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_StartDate", label) Then
        label = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Comparing with Date.MinValue hides the date in view-only mode when the record is
            ' unloaded or the stored value is that minimum.
            If EventDelegate_StartDate = Date.MinValue Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "FinishDate")>
  Public ReadOnly Property EventDelegate_FinishDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
      ' The property is nullable, so no default is substituted and an unloaded record gives
      ' Nothing.
      Return EventDelegate_EventDelegateLK?.FinishDate
    End Get
  End Property

  Public ReadOnly Property EventDelegate_FinishDate_Formatted As String
    Get
      Dim formattedvalue As String = ""

      If Not UserGetFormattedValue("EventDelegate_FinishDate", formattedvalue) Then
        ' Only a present value is formatted. Boxing a Date? that has a value passes the underlying
        ' Date to String.Format, so the dd-MMM-yy pattern applies. Nothing leaves the empty
        ' string.
        If EventDelegate_FinishDate.HasValue Then formattedvalue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_FinishDate)
      End If

      Return formattedvalue
    End Get
  End Property

  Public ReadOnly Property EventDelegate_FinishDate_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_FinishDate", label) Then
        label = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_FinishDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Nullable dates are hidden in view-only mode by their HasValue test rather than by a
            ' sentinel date.
            If EventDelegate_FinishDate.HasValue = False Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "LeaveRequestDate")>
  Public ReadOnly Property EventDelegate_LeaveRequestDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
      ' Nothing while unloaded or when the record has no leave request date.
      Return EventDelegate_EventDelegateLK?.LeaveRequestDate
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestDate_Formatted As String
    Get
      Dim formattedvalue As String = ""

      If Not UserGetFormattedValue("EventDelegate_LeaveRequestDate", formattedvalue) Then
        ' Same date-only pattern and HasValue guard as FinishDate.
        If EventDelegate_LeaveRequestDate.HasValue Then formattedvalue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_LeaveRequestDate)
      End If

      Return formattedvalue
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestDate_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_LeaveRequestDate", label) Then
        label = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Hidden in view-only mode when no leave request date is recorded or the record is not
            ' loaded.
            If EventDelegate_LeaveRequestDate.HasValue = False Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)>
  Public ReadOnly Property EventDelegate_LeaveRequestInfo As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LeaveRequestInfo Value)"
      ' Free text that can be Nothing; the visibility rule below treats Nothing and "" alike.
      Return EventDelegate_EventDelegateLK?.LeaveRequestInfo
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestInfo_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_LeaveRequestInfo", label) Then
        label = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveRequestInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' As with Status, an unloaded record and a blank text both hide the field in view-only
            ' mode.
            If EventDelegate_LeaveRequestInfo = "" Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)>
  Public ReadOnly Property EventDelegate_LeaveReasonInfo As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LeaveReasonInfo Value)"
      ' Returns Nothing while the record is unloaded, with no default substituted.
      Return EventDelegate_EventDelegateLK?.LeaveReasonInfo
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveReasonInfo_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_LeaveReasonInfo", label) Then
        label = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveReasonInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveReasonInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Relies on the same Nothing-equals-"" comparison as LeaveRequestInfo.
            If EventDelegate_LeaveReasonInfo = "" Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "LeaveReason")>
  Public ReadOnly Property EventDelegate_LeaveReason As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Kept nullable: unlike the non-nullable Guid fields above, a missing record gives Nothing,
      ' and the HasValue test in the visibility rule relies on that.
      Return EventDelegate_EventDelegateLK?.LeaveReason
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveReason_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_LeaveReason", label) Then
        label = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_LeaveReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_LeaveReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Hides the reason in view-only mode when no reason key is set.
            If EventDelegate_LeaveReason.HasValue = False Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "ApplicationDateTime")>
  Public ReadOnly Property EventDelegate_ApplicationDateTime As Date
    Get
      If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
      ' Non-nullable, so an unloaded record yields Date.MinValue, the marker tested in the
      ' visibility rule.
      Return If(EventDelegate_EventDelegateLK?.ApplicationDateTime, Date.MinValue)
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ApplicationDateTime_Formatted As String
    Get
      Dim formattedvalue As String = ""

      If Not UserGetFormattedValue("EventDelegate_ApplicationDateTime", formattedvalue) Then
        ' Uses the same date-only pattern as the other dates, so the time part is dropped: 14:30
        ' on 5 March 2024 shows as "05-Mar-24" under an English culture.
        formattedvalue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ApplicationDateTime)
      End If

      Return formattedvalue
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ApplicationDateTime_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_ApplicationDateTime", label) Then
        label = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ApplicationDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Hidden in view-only mode only when the value equals Date.MinValue, which includes
            ' the unloaded case.
            If EventDelegate_ApplicationDateTime = Date.MinValue Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
  Public ReadOnly Property EventDelegate_ApplicationRef As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ApplicationRef Value)"
      ' Returns Nothing while unloaded; the visibility check counts that as blank.
      Return EventDelegate_EventDelegateLK?.ApplicationRef
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ApplicationRef_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_ApplicationRef", label) Then
        label = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_ApplicationRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' A Nothing or empty reference hides the field in view-only mode and leaves it shown
            ' in other modes.
            If EventDelegate_ApplicationRef = "" Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "DiscountCodeID")>
  Public ReadOnly Property EventDelegate_DiscountCodeID As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nullable key that passes Nothing through when no record is cached.
      Return EventDelegate_EventDelegateLK?.DiscountCodeID
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DiscountCodeID_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_DiscountCodeID", label) Then
        label = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_DiscountCodeID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_DiscountCodeID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Hidden in view-only mode when no discount code is linked.
            If EventDelegate_DiscountCodeID.HasValue = False Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "Bursary1")>
  Public ReadOnly Property EventDelegate_Bursary1 As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nullable key; Nothing when no bursary is linked or the record is unloaded.
      Return EventDelegate_EventDelegateLK?.Bursary1
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Bursary1_Label As String
    Get
      Dim label As String = ""

      If Not UserGetLabelDsc("EventDelegate_Bursary1", label) Then
        label = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
      End If

      Return label
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Bursary1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDelegate_Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.LetPCADecide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Hidden in view-only mode when no first bursary is set.
            If EventDelegate_Bursary1.HasValue = False Then Return False
            Return True
          End If

          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblEventDelegate", "Bursary2")>
  Public ReadOnly Property EventDelegate_Bursary2 As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Reads like Bursary1 and gives Nothing while the linked record is unloaded.
      Return EventDelegate_EventDelegateLK?.Bursary2
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Bursary2_Label As String
    Get
      Dim label As String = ""

      ' The label uses the key "Bursary2", with "Bursary 2" as the fallback text when the hook
      ' supplies none.
      If Not UserGetLabelDsc("EventDelegate_Bursary2", label) Then
        label = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
      End If

      Return label
    End Get
  End Property

#End Region 'Properties - Linked Objects

End Class
