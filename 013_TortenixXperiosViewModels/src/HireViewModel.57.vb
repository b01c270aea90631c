' Loads and updates the hire data this view model shows: remission evidence, the hire record
' itself and its resource assignments. Each loader checks a ServerReplyContext and shows failures
' through DisplayErrorMessage. On success it raises property-changed notifications so that
' dependent display properties refresh. Evidence and assignments are fetched only once, guarded by
' a Nothing collection and the HireAssignmentsLoaded flag. AssignResourceAsync builds a new
' assignment locally and marks the hire as having resources assigned.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region " Custom Methods "

#End Region

#Region " Async Methods "


    Public Async Function LoadRemissionEvidenceAsync() As Task(Of ServerReplyContext)

        ' When the collection already exists, this new reply is returned unchanged, so the server
        ' is only queried on the first call.
        Dim lReply As ServerReplyContext = New ServerReplyContext

        If RemissionEvidenceViewModelCollection Is Nothing Then

            RemissionEvidenceViewModelCollection = New RemissionEvidenceViewModelCollection(RootViewModel, Me, True)
            RemissionEvidenceViewModelCollection.InitialiseViewModel()

            lReply = Await RemissionEvidenceViewModelCollection.GetItemsByHireIDAsync(HireID)

            If lReply.Success Then
                RaisePropertyChanged("RemissionEvidenceViewModelCollection")
            Else
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadRemissionEvidence", "LoadAsync Remission Evidence"), lReply.ErrorContext, Nothing)
            End If

        End If

        ' Raised whether or not a load happened, so the evidence tab visibility binding is
        ' re-evaluated on every call.
        RaisePropertyChanged("TabEvidence_Visible")

        Return lReply

    End Function

    Public Async Function LoadAsync() As Task(Of ServerReplyContext)

        ' The item load starts only after the parent lookups have finished.
        Await ParentCollection.LoadLookupsAsync()

        Dim lReply As ServerReplyContext = Await EnsureItemLoadedAsync()

        If Not lReply.Success Then
            DisplayErrorMessage("LoadAsync Group Member", lReply.ErrorContext, Nothing)
        Else
            RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End If

        Return lReply

    End Function

    Public Async Function LoadHireAssignmentsAsync() As Task

        If Not HireAssignmentsLoaded Then

            Dim lReply As ServerReplyContext = Await HireAssignmentViewModelCollection.LoadAssignmentsByHireIDLookupAsync(HireID)

            If Not lReply.Success Then
                DisplayErrorMessage("Get Hire Assignments", lReply.ErrorContext, Nothing)
            Else
                ' Sorts by DateProvided and keeps the last assignment not yet returned. For
                ' example, assignments provided on days 1, 5 (returned) and 9 give the day 9 one.
                ' It is Nothing when every assignment has been returned.
                CurrentHireAssignmentViewModel = HireAssignmentViewModelCollection.VmList.OrderBy(Function(x) x.DateProvided).Where(Function(x) Not x.DateReturned.HasValue).LastOrDefault()
                ' The flag is set only on success, so a failed load is retried on the next call.
                HireAssignmentsLoaded = True
                RaisePropertyChanged("QuantityAssigned")
                RaisePropertyChanged("QuantityAssignedColour")
            End If

        End If

    End Function


    Public Async Function AssignResourceAsync(pResource As LKResourceModel, pProvided As Boolean, pDateReturnDue As Date?) As Task

        ' Now is read separately for DateAssigned and DateProvided, so the two values can differ
        ' slightly.
        Dim lModel As New HireAssignmentModel With {.DateAssigned = Now, .DateReturnDue = pDateReturnDue, .HireID = HireID, .ResourceID = pResource.ResourceID}

        If pProvided Then
            lModel.DateProvided = Now
        End If

        ' The lookup model copies the assignment fields and adds the resource description,
        ' category and RefID for display.
        Dim lLKModel As New LKHireAssignmentModel With {.DateAssigned = lModel.DateAssigned, .DateProvided = lModel.DateProvided, .DateReturnDue = lModel.DateReturnDue, .HireAssignment = lModel.HireAssignment, .HireID = lModel.HireID, .ResourceCategoryType = pResource.ResourceCategoryType, .RefID = pResource.RefID, .ResourceDsc = pResource.ResourceDsc, .ResourceID = lModel.ResourceID}

        Dim lViewModel As New HireAssignmentViewModel(HireAssignmentViewModelCollection, True, lModel, New LKHireAssignmentViewModel With {.LKBaseModel = lLKModel}, True)

        Await lViewModel.LoadLookupsAsync()

        HireAssignmentViewModelCollection.RaisePropertyChanged("AssignmentsVisible")
        HireAssignmentViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.First)
        ' Set after the refresh, because RefreshCollectionList selects the first record.
        HireAssignmentViewModelCollection.CurrentListViewModel = lViewModel
        Status = "A"
        RaisePropertyChanged("QuantityAssigned")
        RaisePropertyChanged("QuantityAssignedColour")
        ResourcesAssigned = True

    End Function

#End Region

End Class
