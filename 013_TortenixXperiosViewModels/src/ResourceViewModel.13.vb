Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Each load is awaited in turn, and the base call runs last so its reply is the one returned.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' We wait on the lookups
        Await Me.LoadListLookupsAsync(VMResourceListLookupEnum.ResourceCategory)

        ' Now we have to load the ledger list here
        Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync()

        ' Load the pupil activities here
        Await Me.PupilActivityViewModelCollection.InitViewModelAsync()

        ' Return with the default call
        Return Await MyBase.InitialiseDataloadAsync()

    End Function

    ''' <summary>
    ''' Only records that are new get the reference lookup; edits to existing records go straight to
    ''' the base check.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        ' Check errors
        If Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded Then

            ' The reference is present - but is it unique?
            Using DataProxy As New ResourceProxy

                ' Look up any existing record with this reference
                Dim ReturnCtx = Await DataProxy.ResourceLookupExistingRefIDAsync(Me.RefID)
                ' Only a failed lookup stops the save here; a successful reply falls through to
                ' the base error-list check.
                If ReturnCtx.Success = False Then Return ReturnCtx

            End Using

        End If

        ' Super call will check the error list
        Return Await MyBase.OKToSaveAsync

    End Function

    Public Overrides Function SetDefaultsAsync() As Task(Of Boolean)
        Return MyBase.SetDefaultsAsync
    End Function

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        ' If we are swapping to a tab we may need to load its data
        Select Case NewTabIndex
            Case 1
                If Not Me.HiresLoaded Then
                    Await Me.LoadHiresAsync
                End If
                ' Tabs 1 and 2 count as the pupil activity list tab; every other tab clears the
                ' flag.
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = True
            Case 2
                If Not Me.AssignmentsLoaded Then
                    Await Me.LoadAssignmentsAsync
                End If
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = True
            Case 3
                ' Repairs are guarded by the collection still being Nothing rather than a loaded
                ' flag.
                If Me.ResourceRepairViewModelCollection Is Nothing Then
                    Await Me.LoadRepairsAsync
                End If
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
            Case Else
                Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
        End Select

        ' Refresh toolbar
        Me.ToolbarCoordinator.RefreshToolbarOnce()

    End Function

End Class
