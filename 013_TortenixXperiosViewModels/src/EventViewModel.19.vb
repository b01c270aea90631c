' VIEWMODEL ================================================================================================

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region " TAB PAGE-IN "
    ' ------------------------------------------------------------------------------------------------------------------------------------------------
    ' One time registration for ContactLedger definition and data
    ' ------------------------------------------------------------------------------------------------------------------------------------------------
    Public Overrides Async Function TabIndexChangedAsync(ByVal NewTabIndex As Integer) As Task

        ' This is needed to complete the way the .vp wiring is required
        Select Case NewTabIndex

            Case 2
                ' Tabs 1 and 2 share PupilActivityLoaded, so the lookups and delegates load once,
                ' whichever of the two tabs is opened first.
                If Not Me.PupilActivityLoaded Then

                    ' Load listlookups as SelectionLists
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.LeaveReason)
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.DiscountCode)
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.Bursary)

                    ' Get Delegates
                    Await Me.PupilActivityViewModelCollection.LoadDelegatesByEventAsync(Me.EventID)

                    ' The flag is set only after every await completes, so a load that throws
                    ' leaves it False and the next visit tries again.
                    Me.PupilActivityLoaded = True

                End If

                ' Tab 2 clears the list-tab flag and tab 1 sets it; tab 7 reads it to decide
                ' whether to reload.
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False

                ' load the default tab page
                Await Me.ActivityTabIndexChangedAsync()

            ' Attendees - Delegates
            Case 1
                If Not Me.PupilActivityLoaded Then

                    ' For this event, the event discounts and bursary details lists are the same for ALL delegates
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.LeaveReason)
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.DiscountCode)
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.Bursary)

                    ' now get the delegates for the event
                    Await Me.PupilActivityViewModelCollection.LoadDelegatesByEventAsync(Me.EventID)
                    Me.PupilActivityLoaded = True

                End If
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = True

            ' Attendees - Actions
            Case 7

                ' This branch reloads the lookups and delegates whenever the list-tab flag is off,
                ' even if PupilActivityLoaded is already True.
                If Not Me.PupilActivityViewModelCollection.OnPupilActivityListTab Then
                    If Me.PupilActivityViewModelCollection Is Nothing Then
                        Me.PupilActivityViewModelCollection = New EventDelegateViewModelCollection(Me, Me, True)
                    End If

                    ' For this event, the event discounts and bursary details lists are the same for ALL delegates
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.LeaveReason)
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.DiscountCode)
                    Await Me.LoadListLookupsAsync(VMEventListLookupEnum.Bursary)

                    ' now get the delegates for the event
                    Await Me.PupilActivityViewModelCollection.LoadDelegatesByEventAsync(Me.EventID)
                    Me.PupilActivityLoaded = True
                    ' Statistics are computed from this collection, so it is assigned before
                    ' CalculateStatisticsAsync runs below.
                    Me.AttendeesStatisticsViewModel.PupilActivityViewModelCollection = Me.PupilActivityViewModelCollection
                End If

                ' StatsCalculated stops the statistics from being recalculated on every later
                ' visit to this tab.
                If Not Me.AttendeesStatisticsViewModel.StatsCalculated Then
                    Await Me.AttendeesStatisticsViewModel.CalculateStatisticsAsync()
                End If

            ' Every other tab clears the flag, so a later visit to tab 7 reloads the delegates.
            Case Else

                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False

        End Select

        ' Refresh the available toolbar requirements.
        Me.ToolbarCoordinator.RefreshToolbarOnce()

    End Function

    ''' <summary>
    ''' SelectCheckBoxAsync
    ''' </summary>
    ''' <remarks>Toggle checkbo on?</remarks>
    Public Overrides Async Function SelectCheckBoxAsync() As Task

        ' Toggle the flag
        Me.PupilActivityViewModelCollection.ShowSelectCheckBox = Not Me.PupilActivityViewModelCollection.ShowSelectCheckBox

        ' If unchecked, load the current activity as if an activity has been selected
        If Not Me.PupilActivityViewModelCollection.ShowSelectCheckBox Then
            Await Me.PupilActivityViewModelCollection.SetCurrentListItemAsync(CType(Me.PupilActivityViewModelCollection.SelectedDataItem, SetCurrentRecordEnum), True)
        End If

    End Function

#End Region

#Region "IServicesCardDataViewModel"

#Region " CARD TAB INDEX CHANGED - LOAD - CARD BEFORE UPDATE CARD  CAN BE OVERRIDDEN TO SUPPLY EXTRA FUNCTIONALITY/PROCESS "

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' The null-conditional call skips the stage increment when the delegate collection was
        ' never created.
        Me.PupilActivityViewModelCollection?.IncrementUpdatePupilActivityStages()

        ' do nothing
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' BeforeUpdateProcessUserCodeAsync
    ''' </summary>
    Public Overrides Async Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        ' Validate current delegate list selection changes
        Dim ReturnReply As ServerReplyContext = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ValidateList)

        ' Invoices and vouchers are updated only when ledger validation succeeds; otherwise the
        ' failed validation reply is returned as it is.
        If ReturnReply.Success Then

            ' Update to Delegates
            ReturnReply = Await Me.InvoiceVoucherManagementAsync()

        End If

        Return ReturnReply

    End Function

    ''' <summary>
    ''' Saves the validated ledger changes (the delegates' invoices and vouchers), as the group card
    ''' does before its base save processing.
    ''' </summary>
    Private Async Function InvoiceVoucherManagementAsync() As Task(Of ServerReplyContext)
        Return Await Me.ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Update)
    End Function

#End Region

#End Region

End Class
