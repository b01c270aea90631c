' Adds lookup-backed fields for an interest source and an additional information form to the event
' delegate view model, along with the pupil-activity overrides that its base class expects. Each
' lookup getter turns a key value (InterestSource or AdditionalInformationForm) into a lookup view
' model and caches it in a backing field. The description, CSS, archive and display-name
' properties all read through that getter. Label and visibility properties go through
' UserGetLabelDsc and UserCodeCheckVisibility, which this class overrides at the end. The
' Activity* overrides read either the linked LKEventDelegateViewModel row or this record's own
' fields.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Resolves the InterestSource key to its lookup view model and caches the match in
  ''' m_InterestSource_InterestSourceLK, so repeated reads skip the list scan until the key changes.
  ''' </summary>
  Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Get

      ' When no interest source key is set, the getter skips every lookup and returns Nothing at
      ' the end.
      If Not InterestSource Is Nothing Then
        ' This is an exact-type match, so a subclass of InterestSourceViewModel as the parent card
        ' does not take the shortcut. It falls through to the list search instead.
        If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(InterestSourceViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, InterestSourceViewModel).LKInterestSourceViewModel
        End If

        ' With no lookup list to search, Exit Property returns the default Nothing and leaves the
        ' cached value untouched. The list comes from the parent collection when there is one,
        ' otherwise from this instance.
        If Not ParentCollection Is Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then Exit Property
        If ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then Exit Property


        ' The cache counts only while its ID still matches the key. For example, a cached row with
        ' ID A and InterestSource now B sets searchLK back to True and forces a rescan.
        Dim searchLK As Boolean = True
        If Not m_InterestSource_InterestSourceLK Is Nothing Then
          searchLK = False
          If m_InterestSource_InterestSourceLK.ID <> InterestSource Then
            searchLK = True
          End If
        End If

        If searchLK Then
          ' Clearing first means a key with no matching row yields Nothing rather than the
          ' previous, stale row.
          m_InterestSource_InterestSourceLK = Nothing
          If Not ParentCollection Is Nothing Then
            For Each lk In ParentCollection.InterestSourceLK
              If lk.ID = InterestSource Then
                m_InterestSource_InterestSourceLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk In InterestSourceLK
              If lk.ID = InterestSource Then
                m_InterestSource_InterestSourceLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_InterestSource_InterestSourceLK
      End If
      Return Nothing
    End Get

    Set(value As LKInterestSourceViewModel)
      ' The cache is always replaced, even with Nothing. InterestSource and the modified flag
      ' change only when a non-null row carries a different ID, so assigning the row that already
      ' matches the key marks nothing as modified.
      m_InterestSource_InterestSourceLK = value
      If Not m_InterestSource_InterestSourceLK Is Nothing _
         AndAlso (InterestSource Is Nothing OrElse InterestSource <> m_InterestSource_InterestSourceLK.ID) _
         Then
        InterestSource = m_InterestSource_InterestSourceLK.ID
        ' An attached item records the change on its parent collection, and a detached one records
        ' it on itself.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set

  End Property

  Public ReadOnly Property InterestSource_DisplayName As String
    Get
      ' In the designer a placeholder is returned, so no lookup is attempted.
      If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim lkvm = InterestSource_InterestSourceLK
      If lkvm Is Nothing Then Return Nothing
      Return lkvm.DisplayName
    End Get

  End Property


  <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)> _
  Public ReadOnly Property InterestSource_InterestSourceDsc As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(InterestSourceDsc Value)"
      Dim lkvm = InterestSource_InterestSourceLK
      If lkvm Is Nothing Then Return Nothing
      Return lkvm.InterestSourceDsc
    End Get

  End Property

  Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      ' No label names from this file are handled by the UserGetLabelDsc override below, so the
      ' text comes from GetTextString with "Interest Source" as its fallback.
      If Me.UserGetLabelDsc("InterestSource_InterestSourceDsc", LabelDsc) = False Then
        LabelDsc = EnsembleViewModel.GetTextString("InterestSourceDsc", "Interest Source")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
    Get
      ' With the override below, every name except "GoodsValue" yields CheckNullEmpty. The
      ' CoreCode and Visible branches therefore matter only when UserCodeCheckVisibility returns
      ' those values.
      Select Case Me.UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.CoreCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckNullEmpty
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string equality treats Nothing as equal to "", so a missing lookup hides the
            ' field in view mode just as an empty description does.
            If Me.InterestSource_InterestSourceDsc = "" Then Return False
            Return True
          End If
          ' Outside view mode the field stays visible so it can be filled in, even when it is
          ' empty.
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property


  <VSEditor("tblInterestSource", "Archive")> _
  Public ReadOnly Property InterestSource_Archive As Boolean
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
      Dim lkvm = InterestSource_InterestSourceLK
      ' Nothing converted to Boolean is False, so a missing lookup reads as not archived.
      If lkvm Is Nothing Then Return Nothing
      Return lkvm.Archive
    End Get

  End Property

  Public ReadOnly Property InterestSource_Archive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Me.UserGetLabelDsc("InterestSource_Archive", LabelDsc) = False Then
        LabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property InterestSource_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InterestSource_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.CoreCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        ' Both branches return True, so the archive flag is shown in every view mode under
        ' CheckNullEmpty.
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckNullEmpty
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property


  ''' <summary>
  ''' Follows the same resolve-and-cache pattern as InterestSource_InterestSourceLK, but for the
  ''' AdditionalInformationForm key and the TortenixFormLK lists.
  ''' </summary>
  Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Get

      If Not AdditionalInformationForm Is Nothing Then
        ' Same exact-type shortcut as for the interest source: a parent TortenixFormViewModel
        ' card supplies its own lookup directly.
        If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(TortenixFormViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
        End If

        ' If the relevant TortenixFormLK list is missing, the getter returns Nothing without
        ' touching the cache.
        If Not ParentCollection Is Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then Exit Property
        If ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then Exit Property


        ' The cached form row is reused only while its ID equals AdditionalInformationForm, and
        ' any mismatch triggers a fresh scan.
        Dim searchLK As Boolean = True
        If Not m_AdditionalInformationForm_TortenixFormLK Is Nothing Then
          searchLK = False
          If m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
            searchLK = True
          End If
        End If

        If searchLK Then
          m_AdditionalInformationForm_TortenixFormLK = Nothing
          If Not ParentCollection Is Nothing Then
            For Each lk In ParentCollection.TortenixFormLK
              If lk.ID = AdditionalInformationForm Then
                m_AdditionalInformationForm_TortenixFormLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk In TortenixFormLK
              If lk.ID = AdditionalInformationForm Then
                m_AdditionalInformationForm_TortenixFormLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_AdditionalInformationForm_TortenixFormLK
      End If
      Return Nothing
    End Get

    Set(value As LKTortenixFormViewModel)
      ' Setting a form row with a new ID writes that ID into AdditionalInformationForm and flags
      ' the record or its attached parent collection as modified. Setting Nothing only clears the
      ' cache.
      m_AdditionalInformationForm_TortenixFormLK = value
      If Not m_AdditionalInformationForm_TortenixFormLK Is Nothing _
         AndAlso (AdditionalInformationForm Is Nothing OrElse AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID) _
         Then
        AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set

  End Property

  Public ReadOnly Property AdditionalInformationForm_DisplayName As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim lkvm = AdditionalInformationForm_TortenixFormLK
      If lkvm Is Nothing Then Return Nothing
      Return lkvm.DisplayName
    End Get

  End Property


  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)> _
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(TortenixFormDsc Value)"
      Dim lkvm = AdditionalInformationForm_TortenixFormLK
      If lkvm Is Nothing Then Return Nothing
      Return lkvm.TortenixFormDsc
    End Get

  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", LabelDsc) = False Then
        LabelDsc = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.CoreCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckNullEmpty
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" both hide the description in view mode, so an unresolved form looks
            ' the same as a blank one.
            If Me.AdditionalInformationForm_TortenixFormDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property


  ''' <summary>
  ''' This reads the form's CSS text through the cached lookup. It is Nothing whenever the form key
  ''' or its lookup row cannot be resolved.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)> _
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(TortenixFormCSS Value)"
      Dim lkvm = AdditionalInformationForm_TortenixFormLK
      If lkvm Is Nothing Then Return Nothing
      Return lkvm.TortenixFormCSS
    End Get

  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
    Get
      Dim LabelDsc As String = ""
      If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", LabelDsc) = False Then
        LabelDsc = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
        Case TortenixCoreEnums.CheckVisibilityEnum.CoreCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckNullEmpty
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.AdditionalInformationForm_TortenixFormCSS = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property


  <VSEditor("tblTortenixForm", "Archive")> _
  Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
      Dim lkvm = AdditionalInformationForm_TortenixFormLK
      ' Returns False when no form row resolves.
      If lkvm Is Nothing Then Return Nothing
      Return lkvm.Archive
    End Get

  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Me.UserGetLabelDsc("AdditionalInformationForm_Archive", LabelDsc) = False Then
        LabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.CoreCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckNullEmpty
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property


  ''' <summary>
  ''' Builds a design-time instance around a new, empty collection and a blank EventDelegateModel,
  ''' so that bindings have a model to read.
  ''' </summary>
  Public Shared ReadOnly Property EventDelegateViewModel_DesignMode As EventDelegateViewModel
    Get
      Dim DesignVM As New EventDelegateViewModel(New EventDelegateViewModelCollection, True)
      Dim DesignModel As New EventDelegateModel
      DesignVM.ItemModelBase = DesignModel
      Return DesignVM
    End Get
  End Property


  Public ReadOnly Property EventChange_Header As String
    Get
      Return Language.GetLanguageString("EventChange_Header", "Event Change/Finish Details")
    End Get
  End Property

  ''' <summary>
  ''' Deposit detail is shown only when a deposit invoice transaction ID is present. ShowFeeDetail
  ''' applies the same test to InvoiceTransID.
  ''' </summary>
  Public ReadOnly Property ShowDepositDetail As Boolean
    Get
      Return Me.DepositInvoiceTransID.HasValue
    End Get
  End Property

  Public ReadOnly Property ShowFeeDetail As Boolean
    Get
      Return Me.InvoiceTransID.HasValue
    End Get
  End Property

  ''' <summary>
  ''' Prefers the linked lookup row's name. If there is no lookup row, it falls back to the pupil
  ''' fields on this record.
  ''' </summary>
  Public Overrides ReadOnly Property FirstName As String
    Get
      If LKEventDelegateViewModel Is Nothing Then Return Me.PupilID_FirstName Else Return LKEventDelegateViewModel.FirstName
    End Get
  End Property

  Public Overrides ReadOnly Property LastName As String
    Get
      If LKEventDelegateViewModel Is Nothing Then Return Me.PupilID_LastName Else Return LKEventDelegateViewModel.LastName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDsc As String
    Get
      ' A parent view that is itself an event shows the event description straight from this
      ' record, ignoring any lookup row.
      If ParentCollection.ParentViewIsEvent Then Return Me.EventID_EventDsc
      If LKEventDelegateViewModel Is Nothing Then Return Me.EventID_DisplayName Else Return LKEventDelegateViewModel.EventDsc
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityTransValue As Decimal
    Get
      If Not LKEventDelegateViewModel Is Nothing Then Return LKEventDelegateViewModel.TransValue
      ' The value comes from the lookup row first, then from the current invoice in
      ' DLInvoiceViewModelCollection. Otherwise Nothing converts to Decimal 0.
      If Not DLInvoiceViewModelCollection Is Nothing AndAlso Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then Return DLInvoiceViewModelCollection.CurrentListViewModel.TransValue
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityBalance As Decimal
    Get
      ' Balance is the transaction value minus the amount paid. For example, TransValue 120 and
      ' PaidValue 45 give 75. Without a lookup row or a current invoice, the result is 0.
      If Not LKEventDelegateViewModel Is Nothing Then Return (LKEventDelegateViewModel.TransValue - LKEventDelegateViewModel.PaidValue)
      If Not DLInvoiceViewModelCollection Is Nothing AndAlso Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then Return (DLInvoiceViewModelCollection.CurrentListViewModel.TransValue - DLInvoiceViewModelCollection.CurrentListViewModel.PaidValue)
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Uses this record's ApplicationDateTime unless a lookup row is linked, in which case the
  ''' lookup's date wins.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityDate As Date?
    Get
      If LKEventDelegateViewModel Is Nothing Then
        Return ApplicationDateTime
      Else
        Return LKEventDelegateViewModel.ApplicationDateTime
      End If
    End Get
  End Property

  ''' <summary>
  ''' With no item model loaded, the status text comes from the lookup row. Otherwise it comes from
  ''' this record's own formatted status.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityStatusDsc As String
    Get
      If ItemModel Is Nothing Then
        Return LKEventDelegateViewModel.Status_Formatted
      Else
        Return Me.Status_Formatted
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityType As String
    Get
      Return "Event"
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityRef As String
    Get
      If ItemModel Is Nothing Then
        Return LKEventDelegateViewModel.ApplicationRef
      Else
        Return Me.ApplicationRef
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    Get
      Return ServiceTypeModel.ServiceTypeCategoryEnum.Event
    End Get
  End Property

  ''' <summary>
  ''' Always read from the lookup row; there is no fallback to this record.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityServiceType As Guid
    Get
      Return LKEventDelegateViewModel.ServiceType
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityPupilID As Guid
    Get
      Return Me.PupilID
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor As Guid?
    Get
      Return Me.Debtor
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Individual As Boolean
    Get
      Return Me.Debtor_Individual
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Title As String
    Get
      Return Me.Debtor_Title
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_FirstName As String
    Get
      Return Me.Debtor_FirstName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_LastName As String
    Get
      Return Me.Debtor_LastName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_ContactName As String
    Get
      Return Me.Debtor_ContactName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Email As String
    Get
      Return Me.Debtor_Email
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityBooker As Guid?
    Get
      Return Me.Booker
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityEntryID As Guid
    Get
      Return Me.EventDelegate
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityInvoiceTransID As Guid?
    Get
      Return Me.InvoiceTransID
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDepositInvoiceTransID As Guid?
    Get
      Return Me.DepositInvoiceTransID
    End Get
  End Property

  Public Overrides Property ActivityStatus As String
    Get
      Return Me.Status
    End Get
    Set(value As String)
      ' A status change is copied into the lookup row's model too, so both stay in step. Both
      ' ActivityStatus and ActivityStatusDsc are raised because the formatted text depends on the
      ' raw status.
      If ChangePropertyValue(Status, value, "") Then
        LKEventDelegateViewModel.LKEventDelegateModel.Status = value
        RaisePropertyChanged("ActivityStatus")
        RaisePropertyChanged("ActivityStatusDsc")
      End If
    End Set
  End Property

  Public Overrides Property ActivityLeaveReason As Guid?
    Get
      Return Me.LeaveReason
    End Get
    Set(value As Guid?)
      ' A notification is raised only when ChangePropertyValue reports that LeaveReason actually
      ' changed. The same pattern applies to the info and finish-date setters below.
      If ChangePropertyValue(Me.LeaveReason, value, "") Then RaisePropertyChanged("ActivityLeaveReason")
    End Set
  End Property

  Public Overrides Property ActivityLeaveReasonInfo As String
    Get
      Return Me.LeaveReasonInfo
    End Get
    Set(value As String)
      If ChangePropertyValue(Me.LeaveReasonInfo, value, "") Then RaisePropertyChanged("ActivityLeaveReasonInfo")
    End Set
  End Property

  Public Overrides Property ActivityFinishDate As Date?
    Get
      Return Me.FinishDate
    End Get
    Set(value As Date?)
      If ChangePropertyValue(Me.FinishDate, value, "") Then RaisePropertyChanged("ActivityFinishDate")
    End Set
  End Property

  Public Overrides ReadOnly Property ActivityLeaveRequestDate As Date
    Get
      ' The return type is non-nullable Date, so a missing request date becomes the default Date
      ' value rather than Nothing.
      If LeaveRequestDate.HasValue Then Return LeaveRequestDate Else Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityLeaveRequestInfo As String
    Get
      Return LeaveRequestInfo
    End Get
  End Property

  Public Overrides Sub SetPupilActivityParentCurrentViewModel()
    ' Assigns itself as the parent's current item only when it is not already current.
    If Not ParentCollection.CurrentListViewModel Is Me Then ParentCollection.CurrentListViewModel = Me
  End Sub

  ''' <summary>
  ''' Supplies custom labels for two properties and returns True for them. Any other name returns
  ''' False, so callers fall back to their default text.
  ''' </summary>
  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean

    Select Case PropertyName

      ' The discount amount is labelled with the chosen discount code's description rather than
      ' fixed text.
      Case "DiscountCodeAmt"
        FormattedValue = Me.DiscountCodeID_DiscountCodeDsc
        Return True

      Case "GoodsValue"
        FormattedValue = Language.GetLanguageString("GoodsValue_Label", "Nett Fee")
        Return True

    End Select
    Return False

  End Function

  ''' <summary>
  ''' No property has custom formatting here, so the method always returns False.
  ''' </summary>
  Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case propertyName
    End Select
    Return False
  End Function

  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
      Case "GoodsValue"
        ' GoodsValue is hidden when there is no discount amount. For example, DiscountCodeAmt 0
        ' gives CoreCode and DiscountCodeAmt 5 gives Visible.
        If Me.DiscountCodeAmt = 0 Then Return TortenixCoreEnums.CheckVisibilityEnum.CoreCode Else Return TortenixCoreEnums.CheckVisibilityEnum.Visible
      Case Else
    End Select
    ' Every other property defaults to CheckNullEmpty: in view mode the property getters above
    ' hide it when empty, and in other modes they show it.
    Return TortenixCoreEnums.CheckVisibilityEnum.CheckNullEmpty
  End Function

  Public Overrides Sub InitialiseViewModel()
    ' Initialisation is handed to the shared pupil-activity setup, which is passed this record's
    ' parent collection.
    PupilActivityViewModelInitialisation(Me.ParentCollection)
  End Sub


End Class
