Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' Loads the teacher contact once; if it is already loaded or there is no TeacherID, a new
  ''' reply is returned without a lookup.
  ''' </summary>
  Public Async Function LoadTeacherContactViewModelAsync() As Task(Of ServerReplyContext)
    Dim reply As New ServerReplyContext
    ' The contact view model is stored before the lookup is awaited, so after a failed lookup
    ' later calls skip the lookup instead of retrying.
    If m_TeacherContactViewModel Is Nothing AndAlso TeacherID.HasValue Then
      m_TeacherContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {.ID = TeacherID.Value}
      reply = Await m_TeacherContactViewModel.GetLookupItemAsync()
      If Not reply.Success Then
        DisplayErrorMessage("LoadAsync Teacher Contact Lookup", reply.ErrorContext, True, Nothing)
      Else
        RaisePropertyChanged("TeacherContactViewModel")
      End If
    End If
    Return reply
  End Function

  ''' <summary>
  ''' Same rules as the teacher contact, keyed on SchoolID.
  ''' </summary>
  Public Async Function LoadSchoolContactViewModelAsync() As Task(Of ServerReplyContext)
    Dim reply As New ServerReplyContext
    If m_SchoolContactViewModel Is Nothing AndAlso SchoolID.HasValue Then
      m_SchoolContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {.ID = SchoolID.Value}
      reply = Await m_SchoolContactViewModel.GetLookupItemAsync()
      If Not reply.Success Then
        DisplayErrorMessage("LoadAsync School Contact Lookup", reply.ErrorContext, True, Nothing)
      Else
        RaisePropertyChanged("SchoolContactViewModel")
      End If
    End If
    Return reply
  End Function

  ''' <summary>
  ''' Same rules as the teacher contact, keyed on CentreID.
  ''' </summary>
  Public Async Function LoadCentreContactViewModelAsync() As Task(Of ServerReplyContext)
    Dim reply As New ServerReplyContext
    If m_CentreContactViewModel Is Nothing AndAlso CentreID.HasValue Then
      m_CentreContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {.ID = CentreID.Value}
      reply = Await m_CentreContactViewModel.GetLookupItemAsync()
      If Not reply.Success Then
        DisplayErrorMessage("LoadAsync Centre Contact Lookup", reply.ErrorContext, True, Nothing)
      Else
        RaisePropertyChanged("CentreContactViewModel")
      End If
    End If
    Return reply
  End Function

  Public Async Function AssignResourceAsync(resource As LKResourceModel, provided As Boolean, returnDue As Date?) As Task
    ' DateAssigned and DateProvided come from separate Date.Now calls, so they can differ
    ' slightly. returnDue may be Nothing.
    Dim assignmentModel As New HireAssignmentModel With {.DateAssigned = Date.Now, .DateReturnDue = returnDue, .HireID = HireID, .ResourceID = resource.ResourceID}
    If provided Then
      assignmentModel.DateProvided = Date.Now
    End If
    ' The lookup copies the assignment's values so the list shows the same dates as the saved
    ' model.
    Dim lookupModel As New LKHireAssignmentModel With {.DateAssigned = assignmentModel.DateAssigned, .DateProvided = assignmentModel.DateProvided, .DateReturnDue = assignmentModel.DateReturnDue, .HireAssignment = assignmentModel.HireAssignment, .HireID = assignmentModel.HireID, .ResourceCategoryType = resource.ResourceCategoryType, .RefID = resource.RefID, .ResourceDsc = resource.ResourceDsc, .ResourceID = assignmentModel.ResourceID}
    Dim newAssignment As New HireAssignmentViewModel(ParentCollection.HireAssignmentViewModelCollection, True, assignmentModel, New LKHireAssignmentViewModel With {.LKBaseModel = lookupModel}, False)
    Await newAssignment.LoadLookupsAsync()
    ParentCollection.HireAssignmentViewModelCollection.RaisePropertyChanged("AssignmentsVisible")
    ' Refreshing with None leaves the selection alone; the new assignment is then selected
    ' explicitly.
    ParentCollection.HireAssignmentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.None)
    Await ParentCollection.HireAssignmentViewModelCollection.SetCurrentListItemAsync(newAssignment)
    Status = "A"
    RaisePropertyChanged("QuantityAssigned")
    RaisePropertyChanged("QuantityAssignedColour")
    ResourcesAssigned = True
  End Function

  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If ItemModel Is Nothing Then
      ' Fetches with dependants mask 0 only when nothing is loaded yet.
      Return Await GetItemAsync(0)
    End If
    Return New ServerReplyContext
  End Function

  Public Overloads Async Function GetItemAsync(dependantsMask As Integer) As Task(Of ServerReplyContext)
    Return Await GetItemAsync(HireID, dependantsMask)
  End Function

  Public Overloads Async Function GetItemAsync(id As Guid, dependantsMask As Integer) As Task(Of ServerReplyContext)
    ' The mask is stored even when no fetch follows.
    IncludeDependantsMask = dependantsMask
    If Not Await UpdateRequiredAsync() Then
      Return New ServerReplyContext
    End If
    ' Only a hire without a parent collection loads its own lookups here.
    If ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    BeforeGetItem()
    Dim reply As ServerModelReplyContext(Of HireModel) = Await New HireProxy(UseMaster, False).GetHireModelAsync(id)
    If reply.Success Then
      ' A successful reply without a model is turned into a not-found failure.
      If reply.Model Is Nothing Then
        reply.ResultInformation = ""
        reply.Success = False
        reply.ErrorContext = New Core.ErrorContext(String.Format("Hire with ID {0} not found", id), "", "")
        Return reply.ToServerReplyContext()
      End If
      ItemModel = reply.Model
      Await LoadLinkedTablesAsync()
      Await AfterGetItemAsync()
      ' Cleared after all loading steps so the fetched record starts unmodified.
      Modified = False
    End If
    Return reply.ToServerReplyContext()
  End Function

  Public Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

End Class
