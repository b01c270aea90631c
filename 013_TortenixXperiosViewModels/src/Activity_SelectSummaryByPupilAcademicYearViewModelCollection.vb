' Presents the activity summary rows for one pupil and one academic year as a list of item view
' models, with a localised header label for each column. GetItemsAsync asks ActivityProxy for the
' rows and passes the whole reply to LoadListAsync. LoadListAsync rebuilds VmList from the reply's
' model list, creating each item view model with this collection as its owner and awaiting its
' data load. Each _ColLabel property resolves its text the same way: a user-defined label wins,
' otherwise the language string keyed by the field name is used, with an English default. VmList
' is the state shared by loading and display, and RefreshCollectionList runs after every load
' attempt.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Item type is Activity_SelectSummaryByPupilAcademicYearViewModel; list handling comes from
''' ListBaseViewModelCollection.
''' </summary>
Public Class Activity_SelectSummaryByPupilAcademicYearViewModelCollection
  Inherits ListBaseViewModelCollection(Of Activity_SelectSummaryByPupilAcademicYearViewModel)

  'Collection Constructor
  Public Sub New()
    ' The base constructor runs first, so base state exists before this constructor changes it.
    MyBase.New()
    ' Only this parameterless constructor sets IsDependancyViewModel; the other constructor leaves
    ' it at whatever the base gives it.
    Me.IsDependancyViewModel = False
    ' Called last, after the flag above is set, so initialisation sees IsDependancyViewModel as
    ' False.
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' No explicit MyBase.New call here, so Visual Basic runs the parameterless base constructor
  ''' implicitly before these lines.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                 ByVal ParentViewModel As IUpdateableViewModel)
    ' Root and parent are assigned before InitialiseViewModel, so both are in place by the time
    ' initialisation runs.
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    ' This constructor sets ComplexViewModel to False instead of touching IsDependancyViewModel as
    ' the parameterless one does.
    MyBase.ComplexViewModel = False
    InitialiseViewModel()
  End Sub

  Public Function Add(ByVal Activity_SelectSummaryByPupilAcademicYearModel As Activity_SelectSummaryByPupilAcademicYearModel) As Activity_SelectSummaryByPupilAcademicYearViewModel
    ' Builds the item the same way as LoadListAsync (owner Me, flag True, ItemModel set), but
    ' returns it without awaiting InitialiseDataloadAsync, so any data load is left to the caller.
    Return New Activity_SelectSummaryByPupilAcademicYearViewModel(Me, True) With {.ItemModel = Activity_SelectSummaryByPupilAcademicYearModel}
  End Function

  ''' <summary>
  ''' Each _ColLabel property below follows this pattern, differing only in the key and the default
  ''' text.
  ''' </summary>
  Public ReadOnly Property AcademicYear_ColLabel As String
    Get
      ' Starts empty so there is a defined value to return if the lookup reports success without
      ' filling it.
      Dim LabelDsc As String = ""
      ' When UserGetLabelDsc returns True, whatever LabelDsc then holds is returned as is, so a
      ' user label overrides the language string.
      If UserGetLabelDsc("AcademicYear", LabelDsc) = False Then
        ' Fallback lookup by field key; the second argument is the default text, here "Academic
        ' Year" for key "AcademicYear".
        LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AcademicYearNo_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("AcademicYearNo", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AcceptedDate_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("AcceptedDate", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ActivityDsc", LabelDsc) = False Then
        ' Here the default drops the suffix: key "ActivityDsc" falls back to "Activity", not
        ' "Activity Dsc".
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityEndDate_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ActivityEndDate", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityEndDate", "Activity End Date")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityID_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ActivityID", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityStartDate_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ActivityStartDate", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityStartDate", "Activity Start Date")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityStatus_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ActivityStatus", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityType_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ActivityType", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityType", "Activity Type")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ApplicantsRequireApproval_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ApplicantsRequireApproval", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ApplicationDateTime_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ApplicationDateTime", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ApplicationRef_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ApplicationRef", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AssociatedHireID_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("AssociatedHireID", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Booker_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("Booker", LabelDsc) = False Then
        ' Key and default are both "Booker", so with no user label and no language entry the
        ' header reads exactly as the key.
        LabelDsc = XperiosLanguage.GetLanguageString("Booker", "Booker")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ContactID_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ContactID", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Debtor_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("Debtor", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Duration_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("Duration", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property EndDate_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("EndDate", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property EvidenceRequired_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("EvidenceRequired", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property HireAvailable_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("HireAvailable", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("InvoiceTransID", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property LeaveReasonInfo_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("LeaveReasonInfo", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property LeaveRequestInfo_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("LeaveRequestInfo", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ParentArchive_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ParentArchive", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ParentStatus_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ParentStatus", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("PupilFirstName", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PupilID_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("PupilID", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PupilLastName_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("PupilLastName", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ServiceType", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("ServiceTypeCategory", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property StartDate_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("StartDate", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TestIndicator_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("TestIndicator", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("TestIndicator", "Test Indicator")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TransferredTo_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("TransferredTo", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("TransferredTo", "Transferred To")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property VenueDsc_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If UserGetLabelDsc("VenueDsc", LabelDsc) = False Then
        ' As with ActivityDsc, key "VenueDsc" falls back to the shorter default "Venue".
        LabelDsc = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
      End If
      Return LabelDsc
    End Get
  End Property

#Region "Proxy Functions"

  ''' <summary>
  ''' Both Guids are passed straight to the proxy; the results are whatever the server returns for
  ''' that pupil and academic year pair.
  ''' </summary>
  Public Async Function GetItemsAsync(PupilID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectSummaryByPupilAcademicYearModel))
    ' A new proxy is built on every call, taking UseMaster from this collection; the second
    ' argument is always False here.
    Dim ProxyReply As ServerModelListReplyContext(Of Activity_SelectSummaryByPupilAcademicYearModel) = Await New ActivityProxy(Me.UseMaster, False).SelectSummaryByPupilAcademicYearAsync(PupilID, AcademicYear)
    ' Awaited before returning, so by the time the caller gets the reply, VmList already reflects
    ' it when the call succeeded.
    Await LoadListAsync(ProxyReply)
    ' The reply is returned even on failure, so the caller can check Success and any detail on it;
    ' on failure VmList still holds the previous rows.
    Return ProxyReply
  End Function

#End Region

#Region "Post Load Population"

  'Populate a collection of view models from a collection of models returned from the server
  Private Overloads Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Activity_SelectSummaryByPupilAcademicYearModel)) As Task
    ' On failure nothing here changes VmList, so rows from an earlier successful load remain on
    ' screen.
    If ServerReply.Success Then 'Get the list of items from the server
      ' Cleared before rebuilding so repeated loads replace the rows instead of appending to them;
      ' a successful reply with an empty ModelList leaves the list empty.
      VmList.Clear()
      ' Items are processed in the order the server returned them.
      For Each Activity_SelectSummaryByPupilAcademicYearModel As Activity_SelectSummaryByPupilAcademicYearModel In ServerReply.ModelList
        ' Each item's InitialiseDataloadAsync is awaited before the next item is created, so items
        ' load one at a time rather than in parallel; the collection is passed as owner, as in
        ' Add.
        Await New Activity_SelectSummaryByPupilAcademicYearViewModel(Me, True) With {.ItemModel = Activity_SelectSummaryByPupilAcademicYearModel}.InitialiseDataloadAsync
      Next

      ' Raised once after the loop, not per item, so bindings refresh a single time for the whole
      ' rebuilt list.
      RaisePropertyChanged(NameOf(VmList))
    End If
    ' Outside the Success check, so the current record is reset after failed loads as well as
    ' successful ones, using SetCurrentRecord.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentRecord)
  End Function


#End Region

End Class
