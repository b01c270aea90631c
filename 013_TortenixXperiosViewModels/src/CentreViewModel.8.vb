' Extends the centre card view model with tab-driven loading, command routing and post-save work.
' Prospectus items are loaded lazily on the first visit to the Prospectus tab, which builds
' ProspectusItemViewModelCollection and sets ProspectusLoaded. Saves made after that push the
' collection's changes through AfterUpdateProcessUserCodeAsync. Prospectus commands go to that
' collection and all other commands go to the activity plan collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums
Imports VelneNor.Core

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

    ''' <summary>
    ''' Runs after the base post-save step. Prospectus items are updated only when that step
    ''' succeeded and the collection exists, which means the tab has been visited. The list is
    ''' refreshed only after a successful update, so a failed reply comes back with the list
    ''' unchanged.
    ''' </summary>
    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await MyBase.AfterUpdateProcessUserCodeAsync()

        If Reply.Success AndAlso ProspectusItemViewModelCollection IsNot Nothing Then
            Reply = Await ProspectusItemViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AfterUpdate)
            If Reply.Success Then
                ProspectusItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.UpdateListAfterSave)
            End If
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' The centre card's tabs, in the order TabIndexChangedAsync handles them; the detail tab
    ''' comes first.
    ''' </summary>
    Public Enum CentreTabsEnum As Integer
        ''' <summary>
        ''' These values, 0 to 4, are matched directly against NewTabIndex, so reordering them
        ''' changes which tab triggers which load.
        ''' </summary>
        Detail = 0
        PupilActivities
        Diary
        Prospectus
        NonTeachTime
    End Enum

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        ' Every branch, including Case Else, clears OnPupilActivityListTab and refreshes the
        ' toolbar.
        Select Case NewTabIndex
            Case CentreTabsEnum.PupilActivities
                ' Lookups keyed by CentreID are reloaded on every visit to this tab. A failure is
                ' reported, but the tab switch still completes.
                Dim Reply = Await ActivityPlanViewModelCollection.GetActivityPlanLookupsForVenueAsync(CentreID)
                If (Not Reply.Success) Then
                    BaseViewModel.DisplayErrorMessage("LoadAsync Activities", Reply.ErrorContext)
                End If
                PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Me.ToolbarCoordinator.RefreshToolbarOnce()
            Case CentreTabsEnum.Diary
                Dim DiaryReply = Await ActivityPlanViewModelCollection.DiaryPreLoadAsync()
                If Not DiaryReply.Success Then
                    BaseViewModel.DisplayErrorMessage("LoadAsync Diary", DiaryReply.ErrorContext)
                Else
                    Me.ToolbarCoordinator.RefreshToolbarOnce()
                End If
                PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Me.ToolbarCoordinator.RefreshToolbarOnce()
            Case CentreTabsEnum.Prospectus
                ' ProspectusLoaded stays False after a failed load, so the next visit to the tab
                ' retries it.
                If Not ProspectusLoaded Then
                    Dim Reply = Await LoadProspectusItemLookupAsync()
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("LoadAsync Prospectus Items", Reply.ErrorContext)
                    Else
                        Me.ToolbarCoordinator.RefreshToolbarOnce()
                        ' After a fresh load, the prospectus collection opens on its first inner
                        ' tab.
                        ProspectusItemViewModelCollection.SelectedTabIndex = 0
                    End If
                Else
                    Me.ToolbarCoordinator.RefreshToolbarOnce()
                End If

                PupilActivityViewModelCollection.OnPupilActivityListTab = False
            Case CentreTabsEnum.NonTeachTime
                ' The non-teaching view is set to the current academic year each time this tab is
                ' selected.
                NonWorkingTimeViewModelCollection.AcademicYearNo = CurrentAcademicYearNo
                PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Me.ToolbarCoordinator.RefreshToolbarOnce()
            Case Else
                PupilActivityViewModelCollection.OnPupilActivityListTab = False
                Me.ToolbarCoordinator.RefreshToolbarOnce()
        End Select
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            ' These five command names belong to the prospectus collection. Any other string falls
            ' through to the activity plan collection.
            Case "AddProspectus", "RemoveProspectus", "RestoreProspectus", "OverrideTranslation", "RefreshTranslation"
                Return Await ProspectusItemViewModelCollection.ProcessCommandAsync(Param)
            Case Else
                Return Await ActivityPlanViewModelCollection.ProcessCommandAsync(Param)
        End Select
    End Function

    Public Async Function LoadProspectusItemLookupAsync() As Task(Of ServerReplyContext)

        ' Each call replaces any earlier collection, so its previous state is discarded. Data-load
        ' initialisation runs before the venue lookup, which requests School category items for
        ' this centre.
        ProspectusItemViewModelCollection = New ProspectusItemViewModelCollection(RootViewModel, Me, False)
        Await ProspectusItemViewModelCollection.InitialiseDataloadAsync
        Dim Reply = Await ProspectusItemViewModelCollection.LoadLookupItemsByVenueAsync(CentreID, ContactCategoryEnum.School)
        If Reply.Success Then
            ProspectusLoaded = True
            Await ProspectusItemViewModelCollection.LoadLookupsAsync
        End If
        Return Reply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask-only overload receives no ID, so the ID is stored on the view model first.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

End Class
