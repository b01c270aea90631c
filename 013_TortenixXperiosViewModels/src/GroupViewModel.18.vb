Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel


    Private Async Function LoadGroupMembersAsync() As Task(Of ServerReplyContext)
        Await LoadListLookupsAsync(VMGroupListLookupEnum.LeaveReason)
        Await LoadListLookupsAsync(VMGroupListLookupEnum.Remission)
        Await LoadListLookupsAsync(VMGroupListLookupEnum.Bursary)
        Await LoadListLookupsAsync(VMGroupListLookupEnum.AcademicYear)
        Await LoadListLookupsAsync(VMGroupListLookupEnum.AcademicYearTerm)
        Await LoadListLookupsAsync(VMGroupListLookupEnum.User)

        'pass the academic year filter
        PupilActivityViewModelCollection.RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
        PupilActivityViewModelCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByGroup
        PupilActivityViewModelCollection.FilteredKey = Me.GroupID
        ' FirstOrDefault gives Nothing when the current academic year is not among the available
        ' years, so the member filter can end up with no year.
        PupilActivityViewModelCollection.FilteredAcademicYear = AvailableAcademicYearLK.Where(Function(x) x.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault

        'lookups for Combos filters etc, put in own method
        Dim _ser As ServerReplyContext = Await PupilActivityViewModelCollection.LoadMembersLookupByGroupAsync(Me.GroupID)
        ' A failed load lets the next visit to an activity tab try again.
        If Not _ser.Success Then Me.PupilActivityLoaded = False : DisplayErrorMessage("Load Members", _ser.ErrorContext, True, Nothing)
        Return _ser


    End Function


    Public Async Function ActivityTabIndexChangedAsync() As Task
        'dont reload the data everytime we switch back to this tab, retain the data collected already
        Select Case ActivitySelectedTabIndex
            Case 0
                ' Switching back to the plans tab always leaves pupil-allocate mode.
                If ActivityPlanViewModelCollection.ActivityPlanMode = ActivityPlanViewModelCollection.ActivityPlanModeEnum.PupilAllocate Then
                    ActivityPlanViewModelCollection.ActivityPlanMode = ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode
                End If
                Dim result = Await Me.ActivityPlanViewModelCollection.GetActivityPlanLookupsForGroupAsync(Me.GroupID)
                If Not result.Success Then DisplayErrorMessage("Load Activities", result.ErrorContext, True, Nothing)
                Me.ActivityPlanViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.First)
            Case 1
                Dim result1 = Await Me.ActivityPlanViewModelCollection.DiaryPreLoadAsync()
                ' A diary failure exits here and skips the flag reset and toolbar refresh below. A
                ' plan-lookup failure on tab 0 still refreshes the list and carries on.
                If Not result1.Success Then DisplayErrorMessage("Load Diary", result1.ErrorContext, True, Nothing) : Exit Function
            Case Else
        End Select

        ' This runs for every tab index, including ones the Select does not handle.
        Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
        Me.ToolbarCoordinator.RefreshToolbarOnce()
    End Function

#Region "MODEL LOAD/SAVE/DROP"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the overload below reads Me.ID.
        Me.ID = ID
        Return (Await GetItemAsync(IncludeDependantsMask))
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        'Do Not change the order of these first 2 commands
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        'BeforeGetItem() must be called before GetItemAsync() as some fields used in GetItemAsync affected by this.
        'Eg, in the Group record, GradingGroup requires the designation of the SwimmingID in the details drop down to be set
        BeforeGetItem()

        Dim ServerReply = Await New GroupProxy(Me.UseMaster, False).GetGroupModelAsync(Me.ID, Me.IncludeDependantsMask)
        With ServerReply
            If .Success Then
                'If the model is null then the get failed
                If .Model Is Nothing Then
                    ' A successful reply with no model is turned into a not-found failure. It
                    ' returns before ItemModel is replaced, so the previously loaded model stays
                    ' in place.
                    .ResultInformation = ""
                    .Success = False
                    .ErrorContext = New ErrorContext(String.Format("Group with ID {0} not found", Me.ID), "", "")
                    Return .ToServerReplyContext
                End If
                Me.ItemModel = .Model

                ' These run only after ItemModel holds the new model. Modified is cleared after
                ' both have finished.
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()

                'Reset Modified
                Me.Modified = False

            End If

            Return .ToServerReplyContext
        End With
    End Function


#End Region
End Class
