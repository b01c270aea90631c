' Loads an event delegate's data for display: shared lookups and the delegate record first, then
' on request its evidence and its diary entries grouped by activity plan year, and handles a
' command that clears the discount code. Evidence and diary loads are guarded by a null check or a
' flag, so repeat calls skip the server fetch. Failures are shown through DisplayErrorMessage and
' returned as the reply, except where noted.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Provides a container for viewing and interacting with an Event Delegate as a Pupil Activity.
''' </summary>
Partial Public Class EventDelegateViewModel

#Region " Load "

    ''' <summary>
    ''' Load the lookups and the Event Delegate item
    ''' </summary>
    Public Overrides Async Function LoadAsync() As Task(Of ServerReplyContext)
        Dim lReply As ServerReplyContext

        ' Lookups live on the parent collection and are awaited before the delegate item is
        ' ensured.
        Await ParentCollection.LoadLookupsAsync()

        lReply = Await EnsureItemLoadedAsync()
        If Not lReply.Success Then
            DisplayErrorMessage("LoadAsync Event Delegate", lReply.ErrorContext)
        Else
            RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End If

        Return lReply
    End Function

    ''' <summary>
    ''' Load the evidence for the Event Delegate
    ''' </summary>
    Public Async Function LoadEventEvidenceAsync() As Task(Of ServerReplyContext)
        If EventEvidenceViewModelCollection Is Nothing Then
            ' The collection is assigned before the fetch, so later calls see it as set and skip
            ' fetching, even if this fetch failed.
            EventEvidenceViewModelCollection = New EventEvidenceViewModelCollection(DirectCast(Me, ListItemBaseViewModel).RootViewModel, Me, False)

            Dim lReply As ServerModelListReplyContext(Of EventEvidenceModel) = Await EventEvidenceViewModelCollection.GetItemsByEventDelegateAsync(EventDelegate, False)
            If lReply.Success Then
                RaisePropertyChanged("EventEvidenceViewModelCollection")
            Else
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadEventEvidence", "LoadAsync Event Evidence"), lReply.ErrorContext)
            End If

            Return lReply
        End If

        ' Reached only when the collection already existed, returning a freshly constructed reply.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Load the diary options and linking
    ''' </summary>
    Public Async Function LoadDiaryAsync() As Task(Of ServerReplyContext)
        Dim lReply As ServerReplyContext

        ' Bet we already have one loaded...
        If Not (IsPupilDiaryLoaded OrElse ParentCollection.DiaryViewModelCollection Is Nothing) Then

            ' This block runs only when the diary is not yet loaded and the parent has a diary
            ' collection. ThisYear is Nothing if no lookup matches the active year.
            Dim ThisYear As LKAcademicYearViewModel = AvailableAcademicYearLK.Where(Function(x) x.AcademicYear = ActiveAcademicYearID).FirstOrDefault

            ' Each entry pairs a plan year ID with its plan's description, so a plan with two
            ' matching years adds two entries.
            DiaryListFilterList = New List(Of KeyValuePair(Of Guid, String))

            lReply = Await ParentCollection.ActivityPlanViewModelCollection.GetActivityPlanLookupsForEventAsync(EventID)
            If Not lReply.Success Then
                ' This error is shown but not returned, and the loop still runs over whatever
                ' plans VmList holds.
                DisplayErrorMessage("LoadAsync Activities", lReply.ErrorContext)
            End If

            ' Load all tasks for the year
            For Each AP In ParentCollection.ActivityPlanViewModelCollection.VmList.Where(Function(x) x.PublishAcademicYear = ActiveAcademicYearID)
                lReply = Await AP.LoadCurrentYearActivityPlanYearLookupAsync(ThisYear)
                If Not lReply.Success Then
                    DisplayErrorMessage("Read Activityplan Year", lReply.ErrorContext)
                    ' Returning here leaves IsPupilDiaryLoaded False, so the next call redoes the
                    ' whole load and rebuilds the filter list.
                    Return lReply
                End If

                For Each APY In AP.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) ActiveAcademicYearID = x.AcademicYear)

                    DiaryListFilterList.Add(New KeyValuePair(Of Guid, String)(APY.ActivityPlanYear, AP.ActivityPlanDsc))

                    lReply = Await ParentCollection.DiaryViewModelCollection.GetDiaryByPupilActivityIDLookupAsync(EventDelegate, APY.ActivityPlanYear)
                    If Not lReply.Success Then
                        DisplayErrorMessage("Read Diary", lReply.ErrorContext)
                        Return lReply
                    End If

                Next
            Next

            ' This flag is set only after every matching plan year has been read.
            IsPupilDiaryLoaded = True
        End If

        ' Filtered List of Diary Events is not loaded yet
        FilteredPupilDiaryChecked = False

        RaisePropertyChanged("DiaryListFilterList")
        RaisePropertyChanged("DiaryListHasMultiplePlans")
        RaisePropertyChanged("FilteredPupilDiaryViewModels")

        ' The method returns a new reply whether the load ran or was skipped.
        Return New ServerReplyContext
    End Function



#End Region

#Region " Add/Delete "

    ''' <summary>
    ''' Handles the commands of the Event Delegate
    ''' </summary>
    ''' <param name="value">the command to handle</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function CommandReplyHandler(ByVal value As Object) As Task(Of CommandReplyContext)

        ' Any other command string goes to the base handler.
        Select Case CStr(value)
            Case "RemoveDiscountCodeID"

                ' The ID and its lookup are both cleared, then the view is told that visibility
                ' and lookup changed.
                DiscountCodeID = Nothing
                DiscountCodeID_DiscountCodeLK = Nothing
                RaisePropertyChanged("DiscountCodeID_Visible")
                RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")

                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.CommandReplyHandler(value)
        End Select

    End Function

#End Region

End Class
