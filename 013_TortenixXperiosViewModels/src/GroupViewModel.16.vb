' The partial GroupViewModel adds group behaviour to a shared view-model lifecycle. It loads its
' child collections before the base data load. It checks a group's name and service type category
' before the base save check. It loads group members lazily, the first time an activity tab opens.
' Before the base update, it increments pupil activity stages and updates the ledger. Each tab
' change puts the pupil activity collection into summary mode and resets the activity tab indexes
' to zero before acting on the new tab.
Option Strict Off
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core.XperiosCommands
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class GroupViewModel
  Implements IPupilActivityParentViewModel
  Implements IActivityServiceViewModel


  ''' <summary>
  ''' A subject is selectable only when no row in the filtered group subject list already references
  ''' its ID, so subjects already in the group are excluded. An empty filtered list makes every
  ''' subject selectable.
  ''' </summary>
  Private Function IsSubjectSelectable(x As LKSubjectViewModel) As Boolean
    'define a filter for SubjectDetail records that are allowed to be selected.

    Return Not (From _checkitem In GroupSubjectViewModelCollection.VmFilteredList Where _checkitem.Subject = x.ID).Any

  End Function

  ''' <summary>
  ''' The child collections are awaited one after another, so the base load starts only after all
  ''' five have finished.
  ''' </summary>
  Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)


    Await Me.PupilActivityViewModelCollection.InitialiseDataloadAsync

    Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync


    Await Me.ContactActivityViewModelCollection.InitialiseDataloadAsync

    Await Me.ActivityPlanViewModelCollection.InitialiseDataloadAsync


    Await Me.DiaryViewModelCollection.InitialiseDataloadAsync


    AddImageManager(Models.DefaultImageModel.DefaultImageTypeEnum.Group_RU)

    Return Await MyBase.InitialiseDataloadAsync

  End Function
  Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)

    Return Await MyBase.SetDefaultsAsync()


  End Function

  Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

    Dim _ser As ServerReplyContext

    _ser = New ServerReplyContext

    ' The checks run in order and return at the first failure, so the base check runs only when
    ' the name is non-empty and the category is Group.
    If Me.GroupDsc = "" Then

      _ser.SetError("Save Group", "Please assign the Group a name", "")

      Return _ser

    End If


    If Me.ServiceType_ServiceTypeCategory <> ServiceTypeModel.ServiceTypeCategoryEnum.Group Then

      _ser.SetError("Save Group", "Please select a Service Type with an Group Category Type", "")

      Return _ser

    End If


    _ser = Await MyBase.OKToSaveAsync

    Return _ser

  End Function


  Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task


    If Me.PupilActivityViewModelCollection IsNot Nothing Then

      If Not Me.PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary Then
        Me.PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary

      End If

    End If


    Me.ActivitySelectedTabIndex = 0

    If Me.PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing Then
      Me.PupilActivityViewModelCollection.CurrentListViewModel.SelectedTabIndex = 0

    End If

    ' Tabs 1 and 2 share the PupilActivityLoaded flag, so members load only once, on whichever tab
    ' opens first. Tab 1 sets the list-tab flag before refreshing, and on later visits it calls
    ' DefineSelectedMember instead of reloading.
    Select Case NewTabIndex

      Case 2 'Activity

        If Me.PupilActivityLoaded = False Then

          Me.PupilActivityLoaded = True

          Await LoadGroupMembersAsync()

          Me.PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

        End If

        Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False

        Await Me.ActivityTabIndexChangedAsync

      Case 1 'Pupil Activity

        If Me.PupilActivityLoaded = False Then

          Me.PupilActivityLoaded = True

          Await LoadGroupMembersAsync()

          Me.PupilActivityViewModelCollection.OnPupilActivityListTab = True

          Me.PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

        Else

          Me.PupilActivityViewModelCollection.OnPupilActivityListTab = True

          DefineSelectedMember()

        End If

      Case 5

        ' Raising this notification makes bound views re-read GroupSubjectUnallocatedList whenever
        ' tab 5 is shown.
        RaisePropertyChanged("GroupSubjectUnallocatedList")

      Case Else

        Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False

    End Select

    Me.ToolbarCoordinator.RefreshToolbarOnce()

  End Function

  Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)


    'increment the PupilActivtityTerm value for all new or edited records to prevent clashes in the activity list.

    If Me.PupilActivityViewModelCollection IsNot Nothing Then

      Me.PupilActivityViewModelCollection.IncrementUpdatePupilActivityStages()

    End If

    Return Await Task.FromResult(New ServerReplyContext)


  End Function

  Public Overrides Async Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

    Dim _ser As ServerReplyContext

    ' The ledger collection is updated first, and a failed reply is returned unchanged without
    ' running the base processing.
    _ser = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Update)

    If Not _ser.Success Then

      Return _ser

    End If

    Return Await MyBase.BeforeUpdateProcessUserCodeAsync

  End Function

End Class
