' Presents a hire record as a pupil activity, mapping each activity property the base class asks
' for onto hire fields. Where a linked LKHireViewModel is present, name, status, date, service
' type and group description come from it; otherwise the view model's own pupil and status fields
' are used. EditHire drives UserCodeCheckVisibility, which decides whether the twelve editable
' fields are shown. GetItem loads the hire through HireProxy, replaces ItemModel and rebuilds
' linked tables, while ReadAdditionalInformationXML fetches the additional information XML in a
' separate server call.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

#Region " Constructors "

#End Region

#Region " Property definitions "

  Public Property EditHire As Boolean
    Get
      Return m_EditHire
    End Get
    Set(value As Boolean)
      ' ChangePropertyValue returns True only when the stored value actually changes, so the
      ' notifications below fire once per real toggle. Each listed _Visible name is re-raised
      ' because UserCodeCheckVisibility answers from EditHire, and bindings would otherwise keep
      ' the old visibility.
      If ChangePropertyValue(Of Boolean)(m_EditHire, value) Then
        RaisePropertyChanged(NameOf(EditHire))
        RaisePropertyChanged(NameOf(Status_Visible))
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
        ' The owning record card's toolbar is rebuilt after every real change of EditHire.
        ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
      End If
    End Set
  End Property

#End Region

#Region " Calculated Properties "

  Public Overrides ReadOnly Property FirstName As String
    Get
      ' With no linked hire view model, the pupil's own name fields are used instead.
      If LKHireViewModel Is Nothing Then
        Return PupilID_FirstName
      Else
        Return LKHireViewModel.FirstName
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property LastName As String
    Get
      If LKHireViewModel Is Nothing Then
        Return PupilID_LastName
      Else
        Return LKHireViewModel.LastName
      End If
    End Get
  End Property

#End Region

#Region " Pupil Activity Definitions "

  ''' <summary>
  ''' Returns the activity dsc, used to display the
  ''' activity dsc in list controls
  ''' </summary>
  Public Overrides ReadOnly Property ActivityDsc As String
    Get
      ' In the hire view the description is left blank; in any other view it comes from the linked
      ' hire, which must then be set.
      If ParentCollection.ParentViewIsHire() Then
        Return ""
      Else
        Return LKHireViewModel.ResourceGroupDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' A hire carries no transaction value or balance in the activity list, so both are fixed at
  ''' zero.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityTransValue As Decimal
    Get
      Return 0D
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityBalance As Decimal
    Get
      Return 0.0D
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDate As Date?
    Get
      ' The activity date is the linked hire's accepted date, so LKHireViewModel must be set
      ' before this is read.
      Return LKHireViewModel.AcceptedDate
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityStatusDsc As String
    Get
      ' The linked hire's formatted status is preferred, because ActivityStatus writes through to
      ' it and it is the copy kept in step.
      If Not LKHireViewModel Is Nothing Then
        Return LKHireViewModel.Status_Formatted
      Else
        Return Status_Formatted
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityType As String
    Get
      Return "Hire"
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityRef As String
    Get
      Return ""
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    Get
      Return ServiceTypeModel.ServiceTypeCategoryEnum.Hire
    End Get
  End Property

  ''' <summary>
  ''' The servicetype of the activity (if available)
  ''' </summary>
  Public Overrides ReadOnly Property ActivityServiceType As Guid
    Get
      ' The service type is taken from the linked hire, so this also requires LKHireViewModel to
      ' be set.
      Return LKHireViewModel.ServiceType
    End Get

  End Property

  Public Overrides ReadOnly Property ActivityPupilID As Guid
    Get
      Return PupilID
    End Get
  End Property

  ''' <summary>
  ''' The debtor of a hire is its hirer, and every ActivityDebtor property below mirrors the
  ''' matching HirerID field.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityDebtor As Guid?
    Get
      Return HirerID
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Individual As Boolean
    Get
      Return HirerID_Individual
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Title As String
    Get
      Return HirerID_Title
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_FirstName As String
    Get
      Return HirerID_FirstName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_LastName As String
    Get
      Return HirerID_LastName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_ContactName As String
    Get
      Return HirerID_ContactName
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDebtor_Email As String
    Get
      Return HirerID_Email
    End Get
  End Property


  Public Overrides ReadOnly Property ActivityBooker As Guid?
    Get
      Return Booker
    End Get
  End Property


  ''' <summary>
  ''' The hire's own ID identifies the activity entry.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityEntryID As Guid
    Get
      Return HireID
    End Get
  End Property

  ''' <summary>
  ''' No invoice or deposit invoice transaction is attached at this level, so both return Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityInvoiceTransID As Guid?
    Get
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityDepositInvoiceTransID As Guid?
    Get
      Return Nothing
    End Get
  End Property

  Public Overrides Property ActivityStatus As String
    Get
      Return Status
    End Get
    Set(value As String)
      ' The new status is stored locally and also written to the linked hire's model so both
      ' copies agree. ActivityStatusDsc is raised too, because it is derived from that status.
      If ChangePropertyValue(Of String)(Status, value) Then
        If LKHireViewModel IsNot Nothing Then
          LKHireViewModel.LKHireModel.Status = value
        End If
        RaisePropertyChanged(NameOf(ActivityStatus))
        RaisePropertyChanged(NameOf(ActivityStatusDsc))
      End If
    End Set
  End Property

  ''' <summary>
  ''' Leave reasons do not apply to hires, so the getter is empty and the setter discards the value.
  ''' </summary>
  Public Overrides Property ActivityLeaveReason As Guid?
    Get
      Return Nothing
    End Get
    Set
      '=== Do nothing
    End Set
  End Property

  Public Overrides Property ActivityLeaveReasonInfo As String
    Get
      Return ""
    End Get
    Set
      '=== Do nothing
    End Set
  End Property

  Public Overrides Property ActivityFinishDate As Date?
    Get
      ' A hire's finish date is its cancellation date, so setting ActivityFinishDate writes
      ' CancelledDate.
      Return CancelledDate
    End Get
    Set
      If ChangePropertyValue(Of Date?)(CancelledDate, value) Then
        RaisePropertyChanged(NameOf(ActivityFinishDate))
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property ActivityLeaveRequestDate As Date
    Get
      ' Nothing on a non-nullable Date yields the default Date value, not a null.
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityLeaveRequestInfo As String
    Get
      Return ""
    End Get
  End Property


#End Region

#Region "Public Overrides"

  Public Overrides Sub SetPupilActivityParentCurrentViewModel()
    ' The current list view model is only reassigned when it is not already this item.
    If ParentCollection.CurrentListViewModel IsNot Me Then
      ParentCollection.CurrentListViewModel = Me
    End If
  End Sub

  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    ' No property has a custom label, so every name returns False and FormattedValue is left
    ' untouched.
    Select Case PropertyName
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>
  ''' Every property name returns False here as well, so FormattedValue is never set.
  ''' </summary>
  Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case propertyName
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>
  ''' Hires have no lookup-derived values to compute, so this override does nothing.
  ''' </summary>
  Public Overrides Sub SetCalculatedLookupValues(ColumnList As String, LKBaseViewModel As Object)

  End Sub

  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
      ' The twelve edit fields follow EditHire: for example "Notes" is Standard when EditHire is
      ' True and Hidden when False. Any other name is always Hidden.
      Case "Status", "Subject", "Part", "StartDate", "FinishDate", "LeaveReason", "ChargePeriod", "InitialDiscount", "Remission", "Bursary1", "Bursary2", "Notes"
        If EditHire Then
          Return TortenixCoreEnums.CheckVisibilityEnum.Standard
        Else
          Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
        End If
      Case Else
        Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
    End Select
  End Function

  Public Overrides Sub InitialiseViewModel()

    ' Setup is delegated to the shared pupil activity initialisation, using this item's parent
    ' collection.
    PupilActivityViewModelInitialisation(ParentCollection)

  End Sub

  Private Sub PupilViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
    Select Case e.PropertyName
      ' A change to the consent collection is passed on as a change of
      ' PupilConsentDetails_Visible.
      Case Is = NameOf(ContactConsentViewModelCollection)
        RaisePropertyChanged("PupilConsentDetails_Visible")
      Case Else
    End Select
  End Sub

#End Region


#Region " Other methods "

  Private Async Sub ReadAdditionalInformationXML()

    ' The Reading flag is raised before the server call and cleared afterwards on both outcomes.
    ' Read is set only when the call succeeds.
    ItemModel.AdditionalInformationXML_Reading = True

    Dim Proxy As New HireProxy

    Dim sRC As ServerObjectReplyContext(Of String) = Await Proxy.GetHireAdditionalInformationXMLAsync(HireID)
    If sRC.Success Then
      ItemModel.AdditionalInformationXML_Read = True
      ItemModel.AdditionalInformationXML = sRC.ReplyObject
      RaisePropertyChanged(NameOf(AdditionalInformationXML))
      RaisePropertyChanged(NameOf(AdditionalInformationXML_Visible))
      RaisePropertyChanged(NameOf(AdditionalInformationXML_Formatted))
      ' The XML is reported to PropertyModified with False, after its bound properties have been
      ' raised.
      PropertyModified(NameOf(AdditionalInformationXML), "", False)
    Else
      ' On failure the XML stays unread and the server's error is shown to the user.
      DisplayErrorMessage("Get Hire AdditionalInformationXML", sRC.ErrorContext)
    End If

    ItemModel.AdditionalInformationXML_Reading = False

  End Sub

#End Region

#Region " Pupil Activity Commands "

  ''' <summary>
  ''' Note this GetItem method requires no ParentCollection definition
  ''' </summary>
  ''' <param name="ID"></param>
  ''' <param name="IncludeDependantsMask"></param>
  ''' <returns></returns>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' ID is assigned first because the parameterless overload reads Me.ID for the server request.
    Me.ID = ID

    Dim sRC As ServerReplyContext = Await GetItem(IncludeDependantsMask)

    Return sRC

  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When UpdateRequired reports no need, a new reply is returned without contacting the server.
    If Not UpdateRequired() Then
      Return New ServerReplyContext
    End If

    ' With no parent collection, lookups are loaded here, and LookupsLoaded caches the result so
    ' later calls skip the load.
    If ParentCollection Is Nothing Then '--- has been retrieved using a getitem command - so load other lookups.

      If Not LookupsLoaded Then
        LookupsLoaded = Await LoadLookups()
      End If

    End If

    BeforeGetItem()

    Dim Proxy As New HireProxy

    Dim sMRC As ServerModelReplyContext(Of HireModel) = Await Proxy.GetHireAsync(ID)

    If sMRC.Success Then
      ' A successful reply with no model is turned into a failure carrying a not-found error built
      ' from the requested ID.
      If sMRC.Model Is Nothing Then
        sMRC.ResultInformation = ""
        sMRC.Success = False
        sMRC.ErrorContext = New ErrorContext(String.Format("Hire with ID {0} not found", Me.ID.ToString), "", "")
        Return sMRC.ToServerReplyContext
      Else
        ' Order matters: the model is replaced, linked tables are loaded from it, AfterGetItem
        ' runs, and all bindings are refreshed. Modified is cleared last, so a fresh load never
        ' counts as an edit.
        ItemModel = sMRC.Model
        LoadLinkedTables()
        AfterGetItem()
        RaisePropertyChanged("")
        Modified = False
      End If
    End If

    ' On a server failure ItemModel is left as it was and the failed reply is passed back.
    Return sMRC.ToServerReplyContext

  End Function

#End Region

End Class
