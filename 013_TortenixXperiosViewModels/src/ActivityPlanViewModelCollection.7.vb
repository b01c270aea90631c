' Builds the collection's activity-plan view models from server lookups by activity, audition or
' venue. Each lookup can clear the list first or merge into it, skipping IDs already present. The
' file also resets the plan mode, selected tab and the pupil-activity child collection when the
' current plan changes, and it sinks drops that come from the pupil activity grid. Server calls go
' through a disposable ActivityPlanProxy that is opened for each lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Interfaces

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel

#Region "Public Proxy Calls"


    ''' <summary>
    ''' Loads the plans linked to an activity. On success it returns a fresh ServerReplyContext; on
    ''' failure it returns the proxy's reply converted by ToServerReplyContext.
    ''' </summary>
    Public Async Function GetLookupByActivityAsync(Activity As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed lookup with ClearList left at True
        ' leaves the list empty.
        If ClearList Then
            VmList.Clear()
        End If

        Using proxy As New ActivityPlanProxy(UseMaster, False)
            Dim proxyReply = Await proxy.ActivityPlanLookupByActivityAsync(Activity)

            If Not proxyReply.Success Then
                Return proxyReply.ToServerReplyContext()
            End If

            For Each Model In proxyReply.ModelList

                ' When merging, a model whose ID matches an existing view model is skipped. For
                ' example, with existing IDs {A, B} and a reply of {B, C}, only C is built. Each
                ' check scans the whole of VmList.
                If Not ClearList Then
                    If VmList.Any(Function(ByVal I As ActivityPlanViewModel)
                                      Return I.ID = Model.ID
                                  End Function) Then
                        Continue For
                    End If
                End If

                ' The collection itself is passed as the owner, and the lookup model is wrapped in
                ' an LKActivityPlanViewModel. The data load is awaited for each model in turn, so
                ' the plans load one after another.
                Dim NewVm As New ActivityPlanViewModel(Me, True, Nothing,
                                                       New LKActivityPlanViewModel With {.LKActivityPlanModel = Model}, False)

                Await NewVm.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function


#End Region

#Region "Notifier Overrides"

    ''' <summary>
    ''' Runs inside a toolbar scope, raises the tab change and asks for a toolbar refresh even when
    ''' Value is Nothing, and always returns True.
    ''' </summary>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ActivityPlanViewModel) As Task(Of Boolean)

        Using ToolbarCoordinator.BeginScope()

            ' Only these six modes are reset. Any other ActivityPlanMode value is left as it is
            ' when the selection changes.
            If (ActivityPlanMode = ActivityPlanModeEnum.Create1To1Mode) OrElse
            (ActivityPlanMode = ActivityPlanModeEnum.CreateMode) OrElse
            (ActivityPlanMode = ActivityPlanModeEnum.EditMode) OrElse
            (ActivityPlanMode = ActivityPlanModeEnum.EditRecurrenceMode) OrElse
            (ActivityPlanMode = ActivityPlanModeEnum.ViewMode) OrElse
            (ActivityPlanMode = ActivityPlanModeEnum.NoMode) Then
                ' A cleared selection gives NoMode. Any selected plan gives ViewMode, which drops
                ' out of create or edit modes.
                ActivityPlanMode = If(Value Is Nothing, ActivityPlanModeEnum.NoMode, ActivityPlanModeEnum.ViewMode)
            End If

            If Value IsNot Nothing Then

                ' A newly selected plan always opens on its first tab.
                ActivityPlanSelectedTab = 0

                If PupilActivityViewModelCollection IsNot Nothing Then

                    PupilActivityViewModelCollection.ShowRegister = False
                    PupilActivityViewModelCollection.SelectedTabIndex = 0

                    ' The child collection's register is hidden and its tab is reset before it
                    ' selects its current-or-first record, and this happens before the
                    ' plan-specific processing below.
                    Await PupilActivityViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.CurrentOrFirst, True)

                End If

                Await ProcessCurrentListViewModelChangedAsync(Value)

            End If

            RaisePropertyChanged("ActivityPlanSelectedTab")
            ToolbarCoordinator.RequestToolbarRefresh()

        End Using

        Return True

    End Function

#End Region

#Region "Drag Drop Methods"

    Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task

        Select Case DropDetail.SourceName

            ' Drops from GridPupilActivityList match this case and do nothing. Without it they
            ' would reach the base DropExecuteAsync.
            Case "GridPupilActivityList"


            Case Else

                Await MyBase.DropExecuteAsync(DropDetail)

        End Select

    End Function

#End Region

#Region "Public Lookups"

    ''' <summary>
    ''' Same clear, merge and skip-duplicate flow as the activity lookup, with the plans fetched by
    ''' audition.
    ''' </summary>
    Public Async Function GetLookupByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using proxy As New ActivityPlanProxy(UseMaster, False)
            Dim proxyReply = Await proxy.ActivityPlanLookupByAuditionAsync(Audition)

            If Not proxyReply.Success Then
                Return proxyReply.ToServerReplyContext()
            End If

            For Each Model In proxyReply.ModelList

                If Not ClearList Then
                    If VmList.Any(Function(ByVal I As ActivityPlanViewModel)
                                      Return I.ID = Model.ID
                                  End Function) Then
                        Continue For
                    End If
                End If

                Dim NewVm As New ActivityPlanViewModel(Me, True, Nothing,
                                                       New LKActivityPlanViewModel With {.LKActivityPlanModel = Model}, False)

                Await NewVm.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function


    ''' <summary>
    ''' Same clear, merge and skip-duplicate flow as the activity lookup, with the plans fetched by
    ''' venue ID.
    ''' </summary>
    Public Async Function GetLookupByVenueIDAsync(VenueID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using proxy As New ActivityPlanProxy(UseMaster, False)
            Dim proxyReply = Await proxy.ActivityPlanLookupByVenueIDAsync(VenueID)

            If Not proxyReply.Success Then
                Return proxyReply.ToServerReplyContext()
            End If

            For Each Model In proxyReply.ModelList

                If Not ClearList Then
                    If VmList.Any(Function(ByVal I As ActivityPlanViewModel)
                                      Return I.ID = Model.ID
                                  End Function) Then
                        Continue For
                    End If
                End If

                Dim NewVm As New ActivityPlanViewModel(Me, True, Nothing,
                                                       New LKActivityPlanViewModel With {.LKActivityPlanModel = Model}, False)

                Await NewVm.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

#End Region

End Class
