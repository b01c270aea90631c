' Adds save completion, edit-mode preparation and command dispatch to the study view model. After
' a save, pending deletions in the member, ledger and activity child lists are pushed before the
' base completion step runs, and the chain stops at the first failed reply. Entering edit mode
' fetches any study item models that are not yet loaded and attaches them to the study's item
' model. Commands go first to the base class, then to the study item and chart handlers, and
' finally to the communication, member and ledger handlers in turn.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Command Methods"

#Region "Before/After Update User Code"

    ''' <summary>
    ''' Each list's delete update is awaited in sequence. The first unsuccessful reply is returned
    ''' as is, so the later lists and the base step do not run. The member and activity lists are
    ''' skipped when they are Nothing.
    ''' </summary>
    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        If StudyMemberViewModelCollection IsNot Nothing Then
            Dim lResult = Await StudyMemberViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.Delete)
            If Not lResult.Success Then
                Return lResult
            End If
        End If

        Dim lResult1 = Await ContactLedgerViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.Delete)
        If Not lResult1.Success Then
            Return lResult1
        End If

        If ContactActivityViewModelCollection IsNot Nothing Then
            Dim lResult2 = Await ContactActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.Delete)
            If Not lResult2.Success Then
                Return lResult2
            End If
        End If

        Dim lResult3 = Await MyBase.AfterUpdateUserCodeAsync()
        Return lResult3

    End Function

#End Region

#Region "Notify Add/Update/Delete"

    ''' <summary>
    ''' When the item list is Nothing, a new default reply is returned without any fetching.
    ''' </summary>
    Public Overrides Async Function BeforeSwitchToEditModeAsync() As Task(Of ServerReplyContext)

        Dim lResult As New ServerReplyContext

        'Get underlying Study Item Models
        If StudyItemViewModelCollection Is Nothing Then Return lResult

        ' Only children whose ItemModel is still Nothing are fetched. On the first failure an
        ' error is shown and the loop stops, so that failed reply is what the caller receives.
        For Each lChildViewModel As StudyItemViewModel In StudyItemViewModelCollection.VmList
            If lChildViewModel.ItemModel Is Nothing Then
                lResult = Await lChildViewModel.GetItemAsync(0)
                If Not lResult.Success Then
                    DisplayErrorMessage("Get Study Item", lResult.ErrorContext, True, Nothing)
                    Exit For
                Else
                    ItemModel.StudyItemModels.Add(lChildViewModel.ItemModel)
                End If
            End If
        Next

        Return lResult
    End Function

#End Region

    ''' <summary>
    ''' The base class gets the command first, and anything it handles is returned at once.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim lCommandreplyContext As CommandReplyContext

        'Check for Commands

        lCommandreplyContext = Await MyBase.ProcessCommandAsync(Param)
        If lCommandreplyContext.CommandProcessed Then Return lCommandreplyContext

        Select Case CStr(Param)

#Region "Memberships/Items"

            Case "AddStudyItem"

                ' A new item takes its LedgerCode from ServiceType_LedgerCode, so creation is
                ' refused while the ledger code lookup is empty.
                If LedgerCodeLK.Count = 0 Then
                    DisplayMessage("Create Study item", "Please define at least one Ledger Code before adding Study Items")
                Else

                    Dim lStudyItemModel As StudyItemModel = ItemModel.AddStudyItem
                    lStudyItemModel.StudyItemDsc = "New Item"
                    lStudyItemModel.Cost = 0
                    lStudyItemModel.StudyItemType = "C"
                    lStudyItemModel.LedgerCode = ServiceType_LedgerCode
                    Dim lViewModel As New StudyItemViewModel(StudyItemViewModelCollection, True, lStudyItemModel, Nothing, False)
                    'Mark list as updated
                    StudyItemViewModelCollection.Modified = True
                    StudyItemViewModelCollection.RefreshCollectionList(lViewModel)
                    ToolbarCoordinator.RefreshToolbarOnce()
                End If

                Return New CommandReplyContext(True)

            Case "RemoveStudyItem"
                ' Members are loaded on demand so that the assignment check below covers every
                ' member.
                If StudyMemberViewModelCollection Is Nothing Then
                    Dim lLoadResult = Await LoadStudyMembersAsync()
                End If
                For Each lItem As StudyMemberViewModel In StudyMemberViewModelCollection.VmList
                    Dim lLoadItemResult = Await lItem.GetStudyMemberItemViewModelsAsync(True)
                    ' Each member's item list is reloaded before counting. The count covers that
                    ' member's whole list, so removal is refused if any member has any item
                    ' assigned.
                    Dim lActiveItems = (From Item1 In lItem.StudyMemberItemViewModelCollection.VmList
                                        Select Item1).Count
                    If lActiveItems > 0 Then
                        DisplayMessage("Remove Study item", "At least one Study Member has this item assigned - please remove the item from the Study Members before removing the item from this Study")
                        Return New CommandReplyContext(True)
                    End If
                Next

                ' An item still in the Add state has never been saved, so it is simply dropped
                ' from the list. A saved item is instead marked deleted and stays in the list for
                ' the next update.
                If StudyItemViewModelCollection.CurrentListViewModel.ObjectState = DataEnums.ObjectStateEnum.Add Then
                    StudyItemViewModelCollection.VmList.Remove(StudyItemViewModelCollection.CurrentListViewModel)
                Else
                    StudyItemViewModelCollection.CurrentListViewModel.ItemModel.MarkAllAsDeleted()
                End If
                StudyItemViewModelCollection.Modified = True
                ToolbarCoordinator.RefreshToolbarOnce()
                ' The first record becomes current because the removed item can no longer be
                ' selected.
                StudyItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

                Return New CommandReplyContext(True)

#End Region

            Case "MemberChart"

                ' The two chart flags are always set as an opposite pair, so only one analysis
                ' chart is shown at a time.
                ShowIncomeAnalysisChart = False
                ShowMemberAnalysisChart = True
                Return New CommandReplyContext(True)

            Case "IncomeChart"
                ShowIncomeAnalysisChart = True
                ShowMemberAnalysisChart = False
                Return New CommandReplyContext(True)

            Case Else

                ' Unhandled commands fall through communication, then members, then ledger. A
                ' handled member command also refreshes the toolbar, and the ledger reply is
                ' returned whether or not it processed the command.
                lCommandreplyContext = Await ProcessCommunicationCommandAsync(CStr(Param))
                If lCommandreplyContext.CommandProcessed Then Return lCommandreplyContext

                lCommandreplyContext = Await StudyMemberViewModelCollection.ProcessCommandAsync(Param)
                If lCommandreplyContext.CommandProcessed Then
                    ToolbarCoordinator.RefreshToolbarOnce()
                    Return lCommandreplyContext
                End If

                lCommandreplyContext = Await ContactLedgerViewModelCollection.ProcessCommandAsync(Param)

        End Select

        Return lCommandreplyContext

    End Function

#End Region

End Class
