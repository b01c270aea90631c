' Pushes this item's local changes to the sync proxy, loads the academic-year, leave-type and
' service-type dropdown lists, and decides which items take part in a save. The lookup loader
' fills each list in turn and raises change notifications so that bound dropdowns and display
' names refresh. It then calls LoadLookupsCompletedAsync. The two save filters share one rule, so
' the items that are sent are the same items whose changes are accepted afterwards.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Async Methods"

  ''' <summary>
  ''' Added or modified items send a new model built from the current field values. Deleted items
  ''' send only the NonWorkingTime key. Items in neither state send nothing. Both calls pass
  ''' RecordInSync True.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(NonWorkingTimeProxy As Tortenix.Xperios.DataProxy.NonWorkingTimeProxy) As Task

    If Me.ItemModel.WasAddedOrModified() Then

      Dim TempItemModel = New NonWorkingTimeModel() With {
          .NonWorkingTime = Me.NonWorkingTime,
          .ContactID = Me.ContactID,
          .ServiceType = Me.ServiceType,
          .AcademicYear = Me.AcademicYear,
          .FromDate = Me.FromDate,
          .ToDate = Me.ToDate,
          .LeaveType = Me.LeaveType,
          .Description = Me.Description,
          .Approved = Me.Approved,
          .Archive = Me.Archive
          }

      Await NonWorkingTimeProxy.UpdateNonWorkingTimeToSyncAsync(RecordInSync:=True, NonWorkingTimeModel:=TempItemModel)

    ElseIf Me.ItemModel.WasDeleted() Then

      Await NonWorkingTimeProxy.DeleteNonWorkingTimeToSyncAsync(RecordInSync:=True, NonWorkingTime:=Me.NonWorkingTime)
    End If

  End Function

#End Region


#Region "Async Load LK-Data Methodes"
  'DropDown-Values have to be loaded async at first!

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' The flag is set before the first await, so a second call made while loading is still running
    ' returns True at once, even though its lists may not be filled yet.
    If LookupsLoaded Then
      Return True
    End If

    LookupsLoaded = True

    'Put here all DropDowns
    Dim ServerReply_AcademicYear As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(Me.UseMaster, False).AcademicYearLookupAsync("").ConfigureAwait(False)

    Dim AcademicYear_Model_List As New List(Of LKAcademicYearViewModel)

    ' When the reply fails, the lookup is replaced with an empty list rather than keeping any
    ' earlier contents.
    If ServerReply_AcademicYear.Success Then
      For Each AcademicYearItem As LKAcademicYearModel In ServerReply_AcademicYear.ModelList
        AcademicYear_Model_List.Add(New LKAcademicYearViewModel() With {.LKAcademicYearModel = AcademicYearItem})
      Next

      Me.AcademicYearLK = AcademicYear_Model_List

    Else
      Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
    End If

    ' The display name is raised along with the list because its text depends on the newly loaded
    ' entries.
    RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
    RaisePropertyChanged(NameOf(AcademicYear_DisplayName))

    Dim ServerReply_LeaveType As ServerLKModelListReplyContext(Of LKLeaveTypeModel) = Await New LeaveTypeProxy(Me.UseMaster, False).LeaveTypeLookupAsync("").ConfigureAwait(False)

    Dim LeaveType_Model_List As New List(Of LKLeaveTypeViewModel)

    If ServerReply_LeaveType.Success Then
      For Each LeaveTypeItem As LKLeaveTypeModel In ServerReply_LeaveType.ModelList
        LeaveType_Model_List.Add(New LKLeaveTypeViewModel() With {.LKLeaveTypeModel = LeaveTypeItem})
      Next

      Me.LeaveTypeLK = LeaveType_Model_List

    Else
      Me.LeaveTypeLK = New List(Of LKLeaveTypeViewModel)
    End If

    RaisePropertyChanged(NameOf(AvailableLeaveTypeLK))
    RaisePropertyChanged(NameOf(LeaveType_DisplayName))

    Dim ServerReply_ServiceType As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)

    Dim ServiceType_Model_List As New List(Of LKServiceTypeViewModel)

    If ServerReply_ServiceType.Success Then
      For Each ServiceTypeItem As LKServiceTypeModel In ServerReply_ServiceType.ModelList
        ServiceType_Model_List.Add(New LKServiceTypeViewModel() With {.LKServiceTypeModel = ServiceTypeItem})
      Next

      Me.ServiceTypeLK = ServiceType_Model_List

    Else
      Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
    End If

    RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
    RaisePropertyChanged(NameOf(ServiceType_DisplayName))

    ' This runs only after all three lookups have been assigned.
    Await LoadLookupsCompletedAsync()

    Return True
  End Function

#End Region

#Region "Auto Complete Customer"
  ''' <summary>
  ''' This only awaits EnsureContactID_ContactLKLoadedAsync, which decides whether loading is
  ''' needed.
  ''' </summary>
  Private Async Function LoadContactID_ContactLKAsync() As Task
    Await EnsureContactID_ContactLKLoadedAsync()
  End Function
#End Region

#Region "Save Filters"
  ''' <summary>
  ''' Whether the collection's UpdateListAsync sends this item under ObjectStateAction.
  ''' </summary>
  Public Function CanSaveOnDataEntry(ObjectStateAction As DataEnums.ObjectStateActionEnum) As Boolean
    ' An item with no ItemModelBase is never sent.
    Return ItemModelBase IsNot Nothing AndAlso ItemModelBase.IsUpdateRequired(ObjectStateAction)
  End Function

  ''' <summary>
  ''' Whether the item's changes are accepted after the save: the same items that were sent.
  ''' </summary>
  Public Function CanSaveAfterDataEntry(ObjectStateAction As DataEnums.ObjectStateActionEnum) As Boolean
    ' This reuses the send rule unchanged, so acceptance follows exactly the items that were sent.
    Return CanSaveOnDataEntry(ObjectStateAction)
  End Function
#End Region

End Class
