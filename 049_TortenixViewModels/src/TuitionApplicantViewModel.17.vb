' Tuition applicant view model logic that resolves the applicant's leave-reason id to a lookup
' entry and derives its display text, label and visibility from that entry. It also provides a
' design-time instance, a billing collection loaded once, and an edit flag that re-notifies
' dependent visibility bindings. Most pupil-activity members prefer data from
' LKTuitionApplicantViewModel and fall back to this item's own fields. Two async readers fetch XML
' through TuitionApplicantProxy and bracket each fetch with Reading flags on ItemModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Properties"

#Region "LK"

#Region "LeaveReason"
  ''' <summary>
  ''' Resolves LeaveReason to a lookup entry. If the parent record card is exactly a
  ''' LeaveReasonViewModel (GetType Is does not match subclasses), that card's own lookup is
  ''' returned without checking the id. Otherwise the list comes from ParentCollection.LeaveReasonLK
  ''' when the item belongs to a collection, or from this item's LeaveReasonLK when it does not. If
  ''' that list is Nothing, the result is Nothing.
  ''' </summary>
  Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Get
      If LeaveReason IsNot Nothing Then
        If ParentCollection IsNot Nothing Then
          If ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LeaveReasonViewModel) Then
            Dim rc As LeaveReasonViewModel = CType(ParentCollection.ParentRecordCardViewModel, LeaveReasonViewModel)
            Return rc.LKLeaveReasonViewModel
          ElseIf ParentCollection.LeaveReasonLK Is Nothing Then
            ' if parentcollection then dont use meLeaveReasonLK
            Return Nothing
          End If
        ElseIf LeaveReasonLK Is Nothing Then
          Return Nothing
        End If
        ' The cache is reused while its ID still equals LeaveReason. For example, if the cached
        ' entry has ID A and LeaveReason is changed to B, the list is searched linearly for B.
        If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
          If ParentCollection IsNot Nothing Then
            For Each lk In ParentCollection.LeaveReasonLK
              If lk.ID = LeaveReason Then
                m_LeaveReason_LeaveReasonLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk In LeaveReasonLK
              If lk.ID = LeaveReason Then
                m_LeaveReason_LeaveReasonLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_LeaveReason_LeaveReasonLK
      End If
      Return Nothing
    End Get
    Set(ByVal value As LKLeaveReasonViewModel)
      ' Assigning an entry stores it as the cache and copies its ID into LeaveReason when the two
      ' differ. The parent collection is marked modified when Attached; otherwise this item is.
      ' Assigning Nothing only clears the cache and leaves LeaveReason unchanged.
      m_LeaveReason_LeaveReasonLK = value
      If m_LeaveReason_LeaveReasonLK IsNot Nothing Then
        If LeaveReason <> m_LeaveReason_LeaveReasonLK.ID Or LeaveReason Is Nothing Then
          LeaveReason = m_LeaveReason_LeaveReasonLK.ID
          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property LeaveReason_DisplayName As String
    Get
      ' The designer gets placeholder text. At run time the value comes from the resolved lookup
      ' entry, or is Nothing when there is none.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      Dim lk As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
      If lk IsNot Nothing Then
        Return lk.DisplayName
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Bound to column LeaveReasonDsc of tblLeaveReason with a 30-character limit.
  ''' </summary>
  <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)> _
  Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
    Get
      ' use design mode text for longest enumerator item
      If Bootstrapper.isDesignMode Then
        Return "(LeaveReasonDsc Value)"
      End If
      Dim lk As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
      If lk IsNot Nothing Then
        Return lk.LeaveReasonDsc
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
    Get
      Dim formattedValue As String = ""
      ' In this class UserGetLabelDsc always returns False, so the label always comes from
      ' GetTextString with the default "Leave Reason".
      If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", formattedValue) Then
        formattedValue = GetTextString("LeaveReasonDsc", "Leave Reason")
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
    Get
      ' No hides the field, Yes shows it, and any unlisted value hides it. With InUse the field is
      ' hidden only in ReadWrite mode when the description is empty. For example, with InUse,
      ' ReadWrite and no matching lookup entry, the description is Nothing, which VB treats as
      ' equal to "", so the field is hidden.
      Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.InUse
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadWrite Then
            If LeaveReason_LeaveReasonDsc = "" Then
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
  ''' Bound to the Archive column of tblLeaveReason. Nothing converts to False for a Boolean, so
  ''' design mode and a missing lookup entry both read as False.
  ''' </summary>
  <VSEditor("tblLeaveReason", "Archive")> _
  Public ReadOnly Property LeaveReason_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return Nothing
      End If
      Dim lk As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
      If lk IsNot Nothing Then
        Return lk.Archive
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property LeaveReason_Archive_Label As String
    Get
      Dim formattedValue As String = ""
      If Not UserGetLabelDsc("LeaveReason_Archive", formattedValue) Then
        formattedValue = GetTextString("Archive", "Archive")
      End If
      Return formattedValue
    End Get
  End Property

  Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
    Get
      ' Under InUse this field is shown in every view mode, unlike the description above.
      Select Case UserCodeCheckVisibility("LeaveReason_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.InUse
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadWrite Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#End Region

#Region "Design Time Data"

  ''' <summary>
  ''' Builds a design-time instance with a fresh collection, the flag True, and an empty
  ''' TuitionApplicantModel as its item model.
  ''' </summary>
  Public Shared ReadOnly Property TuitionApplicantViewModel_DesignMode As TuitionApplicantViewModel
    Get
      Dim vm As New TuitionApplicantViewModel(New TuitionApplicantViewModelCollection, True)
      Dim em As New TuitionApplicantModel
      vm.ItemModelBase = CType(em, IBaseModel)
      Return vm
    End Get
  End Property

#End Region

#Region "Bindings"

  Public Property TuitionBillingViewModelCollection As TuitionBillingViewModelCollection
    Get
      Return m_TuitionBillingViewModelCollection
    End Get
    Set(value As TuitionBillingViewModelCollection)
      ' Listeners are notified only when ChangePropertyValue reports that the stored value
      ' changed.
      If ChangePropertyValue(Of TuitionBillingViewModelCollection)(m_TuitionBillingViewModelCollection, value) Then
        RaisePropertyChanged("TuitionBillingViewModelCollection")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Loads this tuition's billings once, as HireViewModel.LoadLookupHireBillingAsync does for a
  ''' hire: the collection is assigned before the fetch, so a later call returns early even if
  ''' this fetch failed.
  ''' </summary>
  Public Async Function LoadLookupTuitionBillingAsync() As Task(Of ServerReplyContext)
    ' Any existing collection ends the call at once with an empty reply, so the server is not
    ' queried again.
    If TuitionBillingViewModelCollection IsNot Nothing Then Return New ServerReplyContext
    ' The collection is linked to the parent record card, the parent container and this item, so
    ' ParentCollection must be set before this call.
    TuitionBillingViewModelCollection = New TuitionBillingViewModelCollection(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel, Me, True)
    ' Billings are fetched by this applicant's TuitionApplicant id.
    Dim oServerReply As ServerReplyContext = Await TuitionBillingViewModelCollection.GetItemsByTuitionApplicant(TuitionApplicant)
    ' On failure the error is shown to the user, and the reply is still returned so the caller can
    ' inspect Success.
    If Not oServerReply.Success Then
      BaseViewModel.DisplayErrorMessage("Load Tuition Billing", oServerReply.ErrorContext, Nothing)
    End If
    Return oServerReply
  End Function

  Public ReadOnly Property ShowDebtor As Boolean
    Get
      ' ActivityDebtor reads the Debtor of LKTuitionApplicantViewModel, so the debtor is shown
      ' only when that lookup holds one.
      Return (ActivityDebtor.HasValue)
    End Get
  End Property

  Public Property TuitionIsExpanded As Boolean
    Get
      Return m_TuitionIsExpanded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_TuitionIsExpanded, value) Then
        RaisePropertyChanged("TuitionIsExpanded")
      End If
    End Set
  End Property

  Public Property EditTuition As Boolean
    Get
      Return m_EditTuition
    End Get
    Set(value As Boolean)
      ' When the flag flips, every field visibility that depends on it is re-raised. The parent
      ' record card then refreshes its toolbar, which requires ParentCollection and its record
      ' card to be set.
      If Me.ChangePropertyValue(Of Boolean)(m_EditTuition, value) Then
        RaisePropertyChanged("EditTuition")
        RaisePropertyChanged("Status_Visible")
        RaisePropertyChanged("Subject_Visible")
        RaisePropertyChanged("Part_Visible")
        RaisePropertyChanged("StartDate_Visible")
        RaisePropertyChanged("FinishDate_Visible")
        RaisePropertyChanged("LeaveReason_Visible")
        RaisePropertyChanged("ChargePeriod_Visible")
        RaisePropertyChanged("InitialDiscount_Visible")
        RaisePropertyChanged("Remission_Visible")
        RaisePropertyChanged("Bursary1_Visible")
        RaisePropertyChanged("Bursary2_Visible")
        RaisePropertyChanged("Notes_Visible")
        ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
      End If
    End Set
  End Property

#End Region

#Region "UI Specific Properties (Labels etc)"

  Public ReadOnly Property Tuition_Header As Object
    Get
      Return "Tuition"
    End Get
  End Property

  Public ReadOnly Property RequestDetail_Label As String
    Get
      Return Language.GetLanguageString("RequestDetail_Label", "Request Detail")
    End Get
  End Property

  Public ReadOnly Property Teacher_Label As String
    Get
      Return Language.GetLanguageString("Teacher_Label", "Teacher")
    End Get
  End Property

  Public ReadOnly Property Start_Label As String
    Get
      Return Language.GetLanguageString("Start_Label", "Start")
    End Get
  End Property

  Public ReadOnly Property Name_Label As String
    Get
      Return Language.GetLanguageString("Name_Label", "Name")
    End Get
  End Property

  Public ReadOnly Property DOB_Label As String
    Get
      Return Language.GetLanguageString("DOB_Label", "DOB")
    End Get
  End Property

#End Region

#Region "IPupilActivity"

#Region "Details"

  Public Overrides ReadOnly Property FirstName As String
    Get
      ' Uses the lookup's name when a lookup exists, otherwise the name held for PupilID. LastName
      ' follows the same rule.
      If LKTuitionApplicantViewModel Is Nothing Then
        Return PupilID_FirstName
      End If
      Return LKTuitionApplicantViewModel.FirstName
    End Get
  End Property

  Public Overrides ReadOnly Property LastName As String
    Get
      If LKTuitionApplicantViewModel Is Nothing Then
        Return PupilID_LastName
      End If
      Return LKTuitionApplicantViewModel.LastName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDsc As String
    Get
      ' The description comes straight from the lookup's ActivityPlanDsc.
      Return LKTuitionApplicantViewModel.ActivityPlanDsc
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityTransValue As Decimal
    Get
      ' Tuition reports zero for both the transaction value and the balance.
      Return 0D
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityBalance As Decimal
    Get
      Return 0D
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDate As Date?
    Get
      ' The lookup's StartDate takes precedence over this item's own StartDate.
      If LKTuitionApplicantViewModel IsNot Nothing Then
        Return LKTuitionApplicantViewModel.StartDate
      End If
      Return StartDate
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityStatusDsc As String
    Get

      ' Maps status codes to descriptions: A gives Waiting, T gives InTuition and C gives
      ' Cancelled. Any other code, including Nothing, gives an empty string.
      Select Case Status
        Case "A"
          Return "Waiting"
        Case "T"
          Return "InTuition"
        Case "C"
          Return "Cancelled"
        Case Else
          Return ""
      End Select

    End Get
  End Property

  Public Overrides ReadOnly Property ActivityType As String
    Get
      Return "Tuition"
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityRef As String
    Get
      ' The activity reference is this applicant's ApplicationRef.
      Return ApplicationRef
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    Get
      Return LKTuitionApplicantViewModel.ServiceTypeCategory
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityServiceType As Guid
    Get
      Return LKTuitionApplicantViewModel.ServiceType
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityPupilID As Guid
    Get
      Return PupilID
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor As System.Nullable(Of System.Guid)
    Get
      Return LKTuitionApplicantViewModel.Debtor
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Individual As Boolean
    Get
      Return Debtor_Individual

    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Title As String
    Get
      Return Debtor_Title

    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_FirstName As String
    Get
      Return Debtor_FirstName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_LastName As String
    Get
      Return Debtor_LastName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_ContactName As String
    Get
      Return Debtor_ContactName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Email As String
    Get
      Return Debtor_Email
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityBooker As System.Nullable(Of Guid)
    Get
      Return Booker
    End Get
  End Property

  ''' <summary>
  ''' The activity entry id is the TuitionApplicant key, which is also the key used to load billings
  ''' and XML.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityEntryID As Guid
    Get
      Return TuitionApplicant
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityInvoiceTransID As System.Nullable(Of Guid)
    Get
      ' Without a lookup there is no invoice transaction to report.
      If LKTuitionApplicantViewModel IsNot Nothing Then
        Return LKTuitionApplicantViewModel.InvoiceTransID
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDepositInvoiceTransID As System.Nullable(Of Guid)
    Get
      ' Tuition has no deposit invoice, so this is always Nothing.
      Return Nothing
    End Get
  End Property

#Region "Change Properties"

  Public Overrides Property ActivityStatus As String
    Get
      Return Status
    End Get
    Set(value As String)
      ' Status is passed ByRef, so VB writes the new value back through the property. The lookup
      ' model's Status is updated too, keeping both copies in step, and ActivityStatusDsc is
      ' re-raised because it is derived from Status.
      If ChangePropertyValue(Of String)(Status, value) Then
        LKTuitionApplicantViewModel.LKTuitionApplicantModel.Status = value
        RaisePropertyChanged("ActivityStatus")
        RaisePropertyChanged("ActivityStatusDsc")
      End If
    End Set
  End Property

  Public Overrides Property ActivityLeaveReason As System.Nullable(Of Guid)
    Get
      Return LeaveReason
    End Get
    Set(ByVal value As System.Nullable(Of Guid))
      ' Changing LeaveReason makes the cached lookup entry stale, so LeaveReason_LeaveReasonLK
      ' searches again on its next read.
      If ChangePropertyValue(Of System.Nullable(Of Guid))(LeaveReason, value) Then
        RaisePropertyChanged("ActivityLeaveReason")
      End If
    End Set
  End Property

  Public Overrides Property ActivityLeaveReasonInfo As String
    Get
      ' Always reads as an empty string; the setter discards any value.
      Return ""
    End Get
    Set(ByVal value As String)

    End Set
  End Property

  Public Overrides Property ActivityFinishDate As System.Nullable(Of DateTime)
    Get
      Return FinishDate
    End Get
    Set(ByVal value As System.Nullable(Of DateTime))
      ' Writes through to FinishDate and notifies only when the value actually changes.
      If ChangePropertyValue(Of System.Nullable(Of DateTime))(FinishDate, value) Then
        RaisePropertyChanged("ActivityFinishDate")
      End If
    End Set
  End Property

#End Region

#End Region

#End Region

#Region "IPupilActivityUI"

  Public ReadOnly Property Pupil_Header As String
    Get
      Return Language.GetLanguageString("Pupil_Header", "Pupil Details")
    End Get
  End Property

  Public ReadOnly Property Membership_Header As String
    Get
      Return Language.GetLanguageString("Membership_Header", "Membership")
    End Get
  End Property

  Public ReadOnly Property Billing_Header As String
    Get
      ' Reads the Finance_Header language key, defaulting to "Finance".
      Return Language.GetLanguageString("Finance_Header", "Finance")
    End Get
  End Property

#End Region

#Region "Additional Fields"

  Public Overrides ReadOnly Property ActivityLeaveRequestDate As Date
    Get
      ' Returns Nothing, which for a Date is that type's default value.
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityLeaveRequestInfo As String
    Get
      Return ""
    End Get
  End Property

#End Region


#Region "XXAdd Pupil Activity Methods"

  Public Overrides Sub SetPupilActivityParentCurrentViewModel()

    ' Makes this item the collection's current item, skipping the assignment when it already is,
    ' and then re-raises SummaryVisible.
    If ParentCollection.CurrentListViewModel IsNot Me Then
      ParentCollection.CurrentListViewModel = Me
    End If
    RaisePropertyChanged("SummaryVisible")
  End Sub
#End Region


#Region "User Code"

  Public Overrides Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
    ' No property names are handled, so the result is always False and callers use their default
    ' labels.
    Select Case PropertyName
    End Select
    Return False
  End Function

  Public Overrides Function UserGetFormattedValue(ByVal propertyName As String, ByRef FormattedValue As String) As Boolean

    ' No property names are handled, so this always returns False.
    Select Case propertyName

    End Select
    Return False

  End Function

  Public Overrides Sub InitialiseViewModel()
    ' Delegates setup to the shared pupil-activity initialisation, passing the owning collection.
    PupilActivityViewModelInitialisation(ParentCollection)
    Return
  End Sub

  Private Sub PupilViewModelPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    ' Only a change to ContactConsentViewModelCollection is forwarded, as a change to
    ' PupilConsentDetails_Visible.
    Select Case e.PropertyName
      Case "ContactConsentViewModelCollection"
        RaisePropertyChanged("PupilConsentDetails_Visible")
    End Select
    Return
  End Sub

#End Region

#Region "Methods"


  ''' <summary>
  ''' As an Async Sub, this cannot be awaited by callers. The AdditionalInformationXML_Reading flag
  ''' is set for the duration of the fetch.
  ''' </summary>
  Private Async Sub ReadAdditionalInformationXML()

    ItemModel.AdditionalInformationXML_Reading = True

    Dim proxy As New TuitionApplicantProxy

    Dim reply = Await proxy.GetTuitionApplicantAdditionalInformationXMLAsync(TuitionApplicant, False)

    If reply.Success Then
      ' On success the Read flag is set and the XML stored, then the raw, visibility and formatted
      ' properties are re-raised because each depends on the stored XML.
      ItemModel.AdditionalInformationXML_Read = True
      ItemModel.AdditionalInformationXML = reply.ReplyObject
      RaisePropertyChanged("AdditionalInformationXML")
      RaisePropertyChanged("AdditionalInformationXML_Visible")
      RaisePropertyChanged("AdditionalInformationXML_Formatted")
      PropertyModified(Of String)("AdditionalInformationXML", "", False)
    Else
      BaseViewModel.DisplayErrorMessage("Get TuitionApplicant AdditionalInformationXML", reply.ErrorContext, Nothing)
    End If

    ' The Reading flag is cleared on both paths, while AdditionalInformationXML_Read stays False
    ' after a failed fetch.
    ItemModel.AdditionalInformationXML_Reading = False

  End Sub

  ''' <summary>
  ''' Follows the same Reading, Read and notify sequence as ReadAdditionalInformationXML, but for
  ''' the hire XML.
  ''' </summary>
  Private Async Sub ReadHireInformationXML()

    ItemModel.HireInformationXML_Reading = True

    Dim proxy As New TuitionApplicantProxy

    Dim reply = Await proxy.GetTuitionApplicantHireInformationXMLAsync(TuitionApplicant, False)

    If reply.Success Then
      ItemModel.HireInformationXML_Read = True
      ItemModel.HireInformationXML = reply.ReplyObject
      RaisePropertyChanged("HireInformationXML")
      RaisePropertyChanged("HireInformationXML_Visible")
      RaisePropertyChanged("HireInformationXML_Formatted")
      PropertyModified(Of String)("HireInformationXML", "", False)
    Else
      BaseViewModel.DisplayErrorMessage("Get TuitionApplicant HireInformationXML", reply.ErrorContext, Nothing)
    End If

    ' The Reading flag is reset on success and failure alike, and HireInformationXML_Read is set
    ' only on success.
    ItemModel.HireInformationXML_Reading = False

  End Sub

#End Region

End Class
