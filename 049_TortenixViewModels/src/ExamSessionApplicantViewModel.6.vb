' Supplies the lookup lists and exam-session details for an applicant view model. Most lookup-list
' properties read from the parent collection when the view belongs to one, and from their own
' backing field otherwise. The matching Available properties first ask GetAvailableLK and
' otherwise return the unarchived entries. The exam session part resolves the ExamSession ID to an
' LKExamSessionViewModel and caches that entry. Read-only properties then expose the entry's
' fields, each with label text, optional date formatting and a visibility flag driven by
' UserCodeCheckVisibility and ViewMode. In design mode the value getters return fixed
' placeholders, so the designer needs no data.
Imports Tortenix.Core.ViewModels

Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel

#Region " LookupLists"

#Region " DiscountCodeLK"

  ''' <summary>
  ''' Get the AvailableDiscountCode list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Get
      ' GetAvailableLK takes priority: when it returns a sequence, that sequence is copied with
      ' ToList and returned as it is, without the Archive filter applied below. The fallback is
      ' used only when it returns Nothing.
      Dim returnValue As IEnumerable(Of LKDiscountCodeViewModel) = GetAvailableLK(Of LKDiscountCodeViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If DiscountCodeLK IsNot Nothing Then
        ' Fallback drops archived entries: a list of five codes with two marked Archive gives a
        ' new three-item list. ToList builds a fresh list on every read, so editing the result
        ' never changes DiscountCodeLK itself.
        Return DiscountCodeLK.Where(Function(l) Not l.Archive).ToList
      End If

      ' Returns Nothing rather than an empty list when neither source exists, so any binding or
      ' caller must handle a null list.
      Return Nothing
    End Get
  End Property

#End Region

#Region " BursaryLK"

  ''' <summary>
  ''' When the view sits in a ParentCollection, every read comes from the collection's shared list
  ''' and m_BursaryLK is ignored. Lookup data is therefore held once per collection, not once per
  ''' applicant.
  ''' </summary>
  Public Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.BursaryLK
      End If
      Return m_BursaryLK
    End Get
    Set(value As List(Of LKBursaryViewModel))
      ' The setter always targets m_BursaryLK, even for a view in a collection, and in that case
      ' the getter keeps returning the collection's list. Change notification is raised for
      ' "Bursary", and only when ChangePropertyValue reports that the field changed.
      If ChangePropertyValue(Of List(Of LKBursaryViewModel))(m_BursaryLK, value, "") Then
        RaisePropertyChanged("Bursary")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableBursary list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      ' Same order as the discount codes: an override from GetAvailableLK wins, and archived
      ' bursaries are filtered out only in the fallback path.
      Dim returnValue As IEnumerable(Of LKBursaryViewModel) = GetAvailableLK(Of LKBursaryViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If BursaryLK IsNot Nothing Then
        Return BursaryLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " VATCodeLK"

  ''' <summary>
  ''' Follows the BursaryLK pattern: the parent collection's VAT code list is shared when attached,
  ''' and the local field is used when detached.
  ''' </summary>
  Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.VATCodeLK
      End If
      Return m_VATCodeLK
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      ' Notifies "VATCode" rather than the list property's own name, and only after an actual
      ' change.
      If ChangePropertyValue(Of List(Of LKVATCodeViewModel))(m_VATCodeLK, value, "") Then
        RaisePropertyChanged("VATCode")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableVATCode list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      ' An override list from GetAvailableLK is returned unfiltered; otherwise VAT codes with
      ' Archive set are excluded.
      Dim returnValue As IEnumerable(Of LKVATCodeViewModel) = GetAvailableLK(Of LKVATCodeViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If VATCodeLK IsNot Nothing Then
        Return VATCodeLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " InterestSourceLK"

  ''' <summary>
  ''' Shared from the collection when attached, so every applicant in one collection sees the same
  ''' interest source entries.
  ''' </summary>
  Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.InterestSourceLK
      End If
      Return m_InterestSourceLK
    End Get
    Set(value As List(Of LKInterestSourceViewModel))
      ' Raises "InterestSource" only when ChangePropertyValue reports that m_InterestSourceLK
      ' changed.
      If ChangePropertyValue(Of List(Of LKInterestSourceViewModel))(m_InterestSourceLK, value, "") Then
        RaisePropertyChanged("InterestSource")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableInterestSource list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      ' Nothing from GetAvailableLK moves to the Archive-filtered copy of InterestSourceLK, and
      ' Nothing comes back if that list is missing too.
      Dim returnValue As IEnumerable(Of LKInterestSourceViewModel) = GetAvailableLK(Of LKInterestSourceViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If InterestSourceLK IsNot Nothing Then
        Return InterestSourceLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " TortenixFormLK"

  ''' <summary>
  ''' Reads route to ParentCollection.TortenixFormLK whenever a collection is set, regardless of
  ''' what was assigned locally.
  ''' </summary>
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.TortenixFormLK
      End If
      Return m_TortenixFormLK
    End Get
    Set(value As List(Of LKTortenixFormViewModel))
      ' A change notifies "TortenixForm", and assigning the same list reference raises nothing.
      If ChangePropertyValue(Of List(Of LKTortenixFormViewModel))(m_TortenixFormLK, value, "") Then
        RaisePropertyChanged("TortenixForm")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableTortenixForm list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      ' Override first, then unarchived TortenixFormLK entries, then Nothing.
      Dim returnValue As IEnumerable(Of LKTortenixFormViewModel) = GetAvailableLK(Of LKTortenixFormViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If TortenixFormLK IsNot Nothing Then
        Return TortenixFormLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " LeaveReasonLK"

  ''' <summary>
  ''' Collection-level list when attached, local field when detached.
  ''' </summary>
  Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.LeaveReasonLK
      End If
      Return m_LeaveReasonLK
    End Get
    Set(value As List(Of LKLeaveReasonViewModel))
      ' Notification goes out as "LeaveReason", only on a real change.
      If ChangePropertyValue(Of List(Of LKLeaveReasonViewModel))(m_LeaveReasonLK, value, "") Then
        RaisePropertyChanged("LeaveReason")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableLeaveReason list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Get
      ' Archived leave reasons are hidden only in the fallback path; an override list from
      ' GetAvailableLK is passed through whole.
      Dim returnValue As IEnumerable(Of LKLeaveReasonViewModel) = GetAvailableLK(Of LKLeaveReasonViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If LeaveReasonLK IsNot Nothing Then
        Return LeaveReasonLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " ExamBoardCentreLK"

  ''' <summary>
  ''' Exam board centres come from the parent collection when there is one.
  ''' </summary>
  Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ExamBoardCentreLK
      End If
      Return m_ExamBoardCentreLK
    End Get
    Set(value As List(Of LKExamBoardCentreViewModel))
      ' Raises "ExamBoardCentre" after m_ExamBoardCentreLK actually changes.
      If ChangePropertyValue(Of List(Of LKExamBoardCentreViewModel))(m_ExamBoardCentreLK, value, "") Then
        RaisePropertyChanged("ExamBoardCentre")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableExamBoardCentre list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      ' Same three-step resolution: override, unarchived copy of ExamBoardCentreLK, or Nothing.
      Dim returnValue As IEnumerable(Of LKExamBoardCentreViewModel) = GetAvailableLK(Of LKExamBoardCentreViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If ExamBoardCentreLK IsNot Nothing Then
        Return ExamBoardCentreLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " ExamBoardGradeLK"

  ''' <summary>
  ''' Collection list when attached; m_ExamBoardGradeLK when detached.
  ''' </summary>
  Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ExamBoardGradeLK
      End If
      Return m_ExamBoardGradeLK
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      ' Notifies "ExamBoardGrade" only when ChangePropertyValue reports a change.
      If ChangePropertyValue(Of List(Of LKExamBoardGradeViewModel))(m_ExamBoardGradeLK, value, "") Then
        RaisePropertyChanged("ExamBoardGrade")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableExamBoardGrade list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      ' An override from GetAvailableLK is returned unfiltered; otherwise grades with Archive set
      ' are removed.
      Dim returnValue As IEnumerable(Of LKExamBoardGradeViewModel) = GetAvailableLK(Of LKExamBoardGradeViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If ExamBoardGradeLK IsNot Nothing Then
        Return ExamBoardGradeLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " SubjectLK"

  ''' <summary>
  ''' Subjects are shared through the parent collection when attached.
  ''' </summary>
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.SubjectLK
      End If
      Return m_SubjectLK
    End Get
    Set(value As List(Of LKSubjectViewModel))
      ' Raises "Subject" only on a real change of m_SubjectLK.
      If ChangePropertyValue(Of List(Of LKSubjectViewModel))(m_SubjectLK, value, "") Then
        RaisePropertyChanged("Subject")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableSubject list.
  ''' If the view is part of a collection refer to the collection.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      ' Override first, then the unarchived subjects, then Nothing.
      Dim returnValue As IEnumerable(Of LKSubjectViewModel) = GetAvailableLK(Of LKSubjectViewModel)()
      If returnValue IsNot Nothing Then Return returnValue.ToList

      If SubjectLK IsNot Nothing Then
        Return SubjectLK.Where(Function(l) Not l.Archive).ToList
      End If

      Return Nothing
    End Get
  End Property

#End Region

#Region " ContactTagLK"

  ''' <summary>
  ''' Reads defer to the collection in the same way as the other lists.
  ''' </summary>
  Public Property ContactTagLK As List(Of LKContactTagViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ContactTagLK
      End If
      Return m_ContactTagLK
    End Get
    Set(value As List(Of LKContactTagViewModel))
      ' Unlike the other list setters, this assigns the field directly and raises no change
      ' notification, so bound controls are not told about a new list.
      m_ContactTagLK = value
    End Set
  End Property

  ''' <summary>
  ''' Get the AvailableContactTag list.
  ''' </summary>
  Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
    Get
      ' When attached, this defers entirely to the collection's own AvailableContactTagLK and
      ' never calls GetAvailableLK, so any GetAvailableLK override does not apply to contact tags.
      ' When detached, it filters archived tags from the local list.
      If ParentCollection IsNot Nothing Then Return ParentCollection.AvailableContactTagLK
      If ContactTagLK Is Nothing Then Return Nothing
      Return ContactTagLK.Where(Function(l) Not l.Archive).ToList
    End Get
  End Property

#End Region

#End Region

#Region " Fields "

#Region " ExamSession_ExamSessionLK "

  ''' <summary>
  ''' Returns the <see cref="LKExamSessionViewModel">LKExamSessionViewModel</see> instance 
  ''' referred to by the ExamSession Property.
  ''' </summary>
  Public Property ExamSession_ExamSessionLK As LKExamSessionViewModel
    Get
      ' When the collection's parent record card is exactly an ExamSessionViewModel, that record's
      ' own LK view model is returned, and the cache and ID search are skipped. The check uses
      ' GetType Is, so a subclass of ExamSessionViewModel does not take this path.
      If (ParentCollection IsNot Nothing) AndAlso (ParentCollection.ParentRecordCardViewModel IsNot Nothing) AndAlso (ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamSessionViewModel)) Then
        Return DirectCast(ParentCollection.ParentRecordCardViewModel, ExamSessionViewModel).LKExamSessionViewModel
      End If
      ' In a collection that has no exam session list, Nothing is returned and the cached entry is
      ' left as it was.
      If (ParentCollection IsNot Nothing) AndAlso (ParentCollection.ExamSessionLK Is Nothing) Then
        Return Nothing
      End If
      ' A detached view without its own ExamSessionLK returns Nothing for the same reason.
      If (ParentCollection Is Nothing) AndAlso (ExamSessionLK Is Nothing) Then Return Nothing

      ' The cached entry is reused until its ID no longer equals ExamSession, so changing
      ' ExamSession makes the next read search again. If no entry in the list has that ID, the
      ' field is cleared and Nothing is returned.
      If (m_ExamSession_ExamSessionLK Is Nothing) OrElse (m_ExamSession_ExamSessionLK.ID <> ExamSession) Then
        m_ExamSession_ExamSessionLK = Nothing
        If ParentCollection IsNot Nothing Then
          ' The search stops at the first entry whose ID matches ExamSession, so if the list holds
          ' duplicate IDs, the earliest one wins.
          For Each _test As LKExamSessionViewModel In ParentCollection.ExamSessionLK
            If _test.ID = ExamSession Then
              m_ExamSession_ExamSessionLK = _test
              Exit For
            End If
          Next
        Else
          For Each _test As LKExamSessionViewModel In ExamSessionLK
            If _test.ID = ExamSession Then
              m_ExamSession_ExamSessionLK = _test
              Exit For
            End If
          Next
        End If
      End If

      Return m_ExamSession_ExamSessionLK
    End Get
    Set(value As LKExamSessionViewModel)
      ' Assigning Nothing clears the cache but leaves the ExamSession ID unchanged. The next read
      ' then searches again and may return the same entry as before.
      m_ExamSession_ExamSessionLK = value
      If (m_ExamSession_ExamSessionLK IsNot Nothing) AndAlso (ExamSession <> m_ExamSession_ExamSessionLK.ID) Then
        ExamSession = m_ExamSession_ExamSessionLK.ID
        ' The modified flag is set only when the ID actually changes. An attached view marks its
        ' collection as modified, and a detached view marks itself.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ExamSession_DisplayName As String
    Get
      ' The designer shows a fixed placeholder instead of resolving a lookup.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      ' Without a resolved exam session this and the value properties below return Nothing, which
      ' each Dynamic visibility check treats as empty.
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      Return ExamSession_ExamSessionLK.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' The description of the examination session e.g. May 2023
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
  Public ReadOnly Property ExamSession_ExamSessionDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ExamSessionDsc Value)"
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      Return ExamSession_ExamSessionLK.ExamSessionDsc
    End Get
  End Property

  Public ReadOnly Property ExamSession_ExamSessionDsc_Label As String
    Get
      Dim returnValue As String = ""
      ' A user-supplied label from UserGetLabelDsc wins. Otherwise the text comes from
      ' GetTextString under the key "ExamSessionDsc", with "Exam Session" as its default.
      If Not UserGetLabelDsc("ExamSession_ExamSessionDsc", returnValue) Then
        returnValue = EnsembleViewModel.GetTextString("ExamSessionDsc", "Exam Session")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Should the ExamSession label be visible?
  ''' </summary>
  Public ReadOnly Property ExamSession_ExamSessionDsc_Visible As Boolean
    Get
      ' Inactive hides, Active shows, and any unlisted value hides. Dynamic hides the field only
      ' in DisplayMode and only when it is empty; in VB a Nothing string compares equal to "", so
      ' an unresolved session also hides it.
      Select Case UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Inactive
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Active
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            If (ExamSession_ExamSessionDsc = "") Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Short term description of the examination session.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
  Public ReadOnly Property ExamSession_ExamSessionCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ExamSessionCode Value)"
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      Return ExamSession_ExamSessionLK.ExamSessionCode
    End Get
  End Property

  Public ReadOnly Property ExamSession_ExamSessionCode_Label As String
    Get
      Dim returnValue As String = ""
      ' Label override first, then the "ExamSessionCode" text entry with "Exam Session Code" as
      ' its default.
      If Not UserGetLabelDsc("ExamSession_ExamSessionCode", returnValue) Then
        returnValue = EnsembleViewModel.GetTextString("ExamSessionCode", "Exam Session Code")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Should the ExamSessionCode label be visible?
  ''' </summary>
  Public ReadOnly Property ExamSession_ExamSessionCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_ExamSessionCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Inactive
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Active
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' In DisplayMode a blank or unresolved session code hides the field; in other view
            ' modes it stays visible.
            If (ExamSession_ExamSessionCode = "") Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Which service is being offered
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "ServiceType")>
  Public ReadOnly Property ExamSession_ServiceType As Guid
    Get
      ' The design-time value is a parsed fixed Guid.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Guid is a value type, so Nothing here yields the default Guid rather than a null, and
      ' callers cannot tell a missing session from that value.
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      Return ExamSession_ExamSessionLK.ServiceType
    End Get
  End Property

  Public ReadOnly Property ExamSession_ServiceType_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("ExamSession_ServiceType", returnValue) Then
        returnValue = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Should the ServiceType label be visible?
  ''' </summary>
  Public ReadOnly Property ExamSession_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Inactive
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Active
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          ' No emptiness test exists for ServiceType, so Dynamic always shows it, whatever the
          ' view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The expected start date for the examination session.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "StartDate")>
  Public ReadOnly Property ExamSession_StartDate As Date
    Get
      ' The string literal is converted to a Date when returned.
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      ' Nothing in a Date property yields Date.MinValue, which the StartDate visibility check
      ' below relies on.
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      Return ExamSession_ExamSessionLK.StartDate
    End Get
  End Property

  Public ReadOnly Property ExamSession_StartDate_Formatted As String
    Get
      Dim returnValue As String = ""
      If Not UserGetFormattedValue("ExamSession_StartDate", returnValue) Then
        ' Without a user format, the date is formatted as dd-MMM-yy in the current UI culture. An
        ' unresolved session formats Date.MinValue, which appears as 01-Jan-01 in an English
        ' culture rather than as a blank.
        returnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_StartDate)
      End If
      Return returnValue
    End Get
  End Property

  Public ReadOnly Property ExamSession_StartDate_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("ExamSession_StartDate", returnValue) Then
        ' Label override, otherwise the "StartDate" text entry defaulting to "Start Date".
        returnValue = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Should the StartDate label be visible?
  ''' </summary>
  Public ReadOnly Property ExamSession_StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Inactive
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Active
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Date.MinValue stands in for "no date", so in DisplayMode an unresolved session hides
            ' the start date.
            If (ExamSession_StartDate = Date.MinValue) Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The expected end date for the examination session.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "EndDate")>
  Public ReadOnly Property ExamSession_EndDate As Date
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      ' As with StartDate, a missing session yields Date.MinValue rather than a null.
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      Return ExamSession_ExamSessionLK.EndDate
    End Get
  End Property

  Public ReadOnly Property ExamSession_EndDate_Formatted As String
    Get
      Dim returnValue As String = ""
      If Not UserGetFormattedValue("ExamSession_EndDate", returnValue) Then
        ' Same dd-MMM-yy fallback in the UI culture; a user formatter registered under
        ' "ExamSession_EndDate" replaces it.
        returnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_EndDate)
      End If
      Return returnValue
    End Get
  End Property

  Public ReadOnly Property ExamSession_EndDate_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("ExamSession_EndDate", returnValue) Then
        returnValue = EnsembleViewModel.GetTextString("EndDate", "End Date")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Should the EndDate label be visible?
  ''' </summary>
  Public ReadOnly Property ExamSession_EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Inactive
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Active
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' Hidden in DisplayMode when the end date is Date.MinValue, which includes the
            ' unresolved case.
            If (ExamSession_EndDate = Date.MinValue) Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Full Text Description of the Exam Session.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
  Public ReadOnly Property ExamSession_FullDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(FullDsc Value)"
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      ' Full description text from the resolved session; the editor attribute caps it at 10000
      ' characters.
      Return ExamSession_ExamSessionLK.FullDsc
    End Get
  End Property

  Public ReadOnly Property ExamSession_FullDsc_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("ExamSession_FullDsc", returnValue) Then
        ' The default label is "Full", taken from the "FullDsc" text entry when no user label
        ' exists.
        returnValue = EnsembleViewModel.GetTextString("FullDsc", "Full")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Should the FullDsc label be visible?
  ''' </summary>
  Public ReadOnly Property ExamSession_FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Inactive
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Active
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' A blank or Nothing description hides the field in DisplayMode only.
            If (ExamSession_FullDsc = "") Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The intended audience for the Examination Session.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
  Public ReadOnly Property ExamSession_Audience As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Audience Value)"
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      ' Audience text comes from the resolved lookup entry.
      Return ExamSession_ExamSessionLK.Audience
    End Get
  End Property

  Public ReadOnly Property ExamSession_Audience_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("ExamSession_Audience", returnValue) Then
        returnValue = EnsembleViewModel.GetTextString("Audience", "Audience")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Should the Audience label be visible?
  ''' </summary>
  Public ReadOnly Property ExamSession_Audience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSession_Audience")
        Case TortenixCoreEnums.CheckVisibilityEnum.Inactive
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Active
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
            ' In DisplayMode, an empty Audience hides the field; edit modes keep it visible for
            ' input.
            If (ExamSession_Audience = "") Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Which activity department offers this Examination Session.
  ''' </summary>
  <Tortenix.Core.VSEditor("tblExamSession", "ActivitySection")>
  Public ReadOnly Property ExamSession_ActivitySection As Guid?
    Get
      ' The design-time placeholder is the same parsed fixed Guid as for ServiceType.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The type is Guid?, so Nothing here is a real null, unlike ServiceType, where it becomes a
      ' default Guid.
      If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
      Return ExamSession_ExamSessionLK.ActivitySection
    End Get
  End Property

  Public ReadOnly Property ExamSession_ActivitySection_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("ExamSession_ActivitySection", returnValue) Then
        ' A user label override wins; otherwise the "ActivitySection" text entry is used,
        ' defaulting to "Activity Section".
        returnValue = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
      End If
      Return returnValue
    End Get
  End Property

#End Region


#End Region

End Class
