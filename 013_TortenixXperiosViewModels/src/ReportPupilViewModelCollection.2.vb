Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilViewModel)

    ''' <summary>
    ''' Lookup Report Pupil By Report Authorised By Collection
    ''' </summary>
    ''' <param name="ReportAuthorisedBy">ReportAuthorisedBy Identifier</param>
    ''' <param name="ClearList">If True Clear List</param>
    Public Async Function GetLookupByReportAuthorisedByAsync(ReportAuthorisedBy As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Clear List?
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using aProxy As New DataProxy.ReportPupilProxy(Me.UseMaster, False)

            Dim aPinnedServerReplyContext = Await aProxy.ReportPupilLookupByReportAuthorisedByAsync(ReportAuthorisedBy)

            'Are we success?
            If Not aPinnedServerReplyContext.Success Then
                Return aPinnedServerReplyContext.ToServerReplyContext
            Else
                'Loop Models
                For Each aLKReportPupilModel In aPinnedServerReplyContext.ModelList
                    If ClearList OrElse Not Me.VmList.Any(Function(p) p.ID = aLKReportPupilModel.ID) Then
                        'Create ViewMid
                        Dim aReportPupilViewModel As New ReportPupilViewModel(Me, True, Nothing, New LKReportPupilViewModel With {.LKReportPupilModel = aLKReportPupilModel}, False)

                        'Initialise
                        Await aReportPupilViewModel.InitialiseDataloadAsync()
                    End If
                Next
            End If
        End Using

        'Return Success
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Lookup Report Pupil By Event Delegate Collection
    ''' </summary>
    ''' <param name="EventDelegate">EventDelegate Identifier</param>
    ''' <param name="ClearList">If True Clear List</param>
    Public Async Function GetLookupByEventDelegateAsync(EventDelegate As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Clear List?
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using aProxy As New DataProxy.ReportPupilProxy(Me.UseMaster, False)

            Dim aPinnedServerReplyContext = Await aProxy.ReportPupilLookupByEventDelegateAsync(EventDelegate)

            'Are we success?
            If Not aPinnedServerReplyContext.Success Then
                Return aPinnedServerReplyContext.ToServerReplyContext
            Else
                'Loop Models
                For Each aLKReportPupilModel In aPinnedServerReplyContext.ModelList
                    If ClearList OrElse Not Me.VmList.Any(Function(p) p.ID = aLKReportPupilModel.ID) Then
                        'Create ViewMid
                        Dim aReportPupilViewModel As New ReportPupilViewModel(Me, True, Nothing, New LKReportPupilViewModel With {.LKReportPupilModel = aLKReportPupilModel}, False)

                        'Initialise
                        Await aReportPupilViewModel.InitialiseDataloadAsync()
                    End If
                Next
            End If
        End Using

        'Return Success
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Lookup Report Pupil By Group Member Collection
    ''' </summary>
    ''' <param name="GroupMemberID">GroupMemberID Identifier</param>
    ''' <param name="ClearList">If True Clear List</param>
    Public Async Function GetLookupByGroupMemberIDAsync(GroupMemberID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Clear List?
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using aProxy As New DataProxy.ReportPupilProxy(Me.UseMaster, False)

            Dim aPinnedServerReplyContext = Await aProxy.ReportPupilLookupByGroupMemberIDAsync(GroupMemberID)

            'Are we success?
            If Not aPinnedServerReplyContext.Success Then
                Return aPinnedServerReplyContext.ToServerReplyContext
            Else
                'Loop Models
                For Each aLKReportPupilModel In aPinnedServerReplyContext.ModelList
                    If ClearList OrElse Not Me.VmList.Any(Function(p) p.ID = aLKReportPupilModel.ID) Then
                        'Create ViewMid
                        Dim aReportPupilViewModel As New ReportPupilViewModel(Me, True, Nothing, New LKReportPupilViewModel With {.LKReportPupilModel = aLKReportPupilModel}, False)

                        'Initialise
                        Await aReportPupilViewModel.InitialiseDataloadAsync()
                    End If
                Next
            End If
        End Using

        'Return Success
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Lookup Report Pupil By Report Period Collection
    ''' </summary>
    ''' <param name="ReportPeriod">ReportPeriod Identifier</param>
    ''' <param name="ClearList">If True Clear List</param>
    Public Async Function GetLookupByReportPeriodAsync(ReportPeriod As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'Clear List?
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using aProxy As New DataProxy.ReportPupilProxy(Me.UseMaster, False)

            Dim aPinnedServerReplyContext = Await aProxy.ReportPupilLookupByReportPeriodAsync(ReportPeriod)

            'Are we success?
            If Not aPinnedServerReplyContext.Success Then
                Return aPinnedServerReplyContext.ToServerReplyContext
            Else
                'Loop Models
                For Each aLKReportPupilModel In aPinnedServerReplyContext.ModelList
                    If ClearList OrElse Not Me.VmList.Any(Function(p) p.ID = aLKReportPupilModel.ID) Then
                        'Create ViewMid
                        Dim aReportPupilViewModel As New ReportPupilViewModel(Me, True, Nothing, New LKReportPupilViewModel With {.LKReportPupilModel = aLKReportPupilModel}, False)

                        'Initialise
                        Await aReportPupilViewModel.InitialiseDataloadAsync()
                    End If
                Next
            End If
        End Using

        'Return Success
        Return New ServerReplyContext()
    End Function


End Class
