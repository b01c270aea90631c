' Fetches vision assignment lookup rows through VisionAssignmentProxy and builds a
' VisionAssignmentViewModel for each one, passing this collection to its constructor. All four
' methods follow the same path: they optionally empty VmList, open a proxy with the collection's
' UseMaster setting and await one filtered lookup. If the lookup fails they stop, otherwise they
' build and initialise one view model per returned model in order. Each item's
' InitialiseDataloadAsync finishes before the next item is built.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class VisionAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)

    ''' <summary>
    ''' With the default ClearList True, VmList is emptied before the server call, so it stays empty
    ''' if the call fails.
    ''' </summary>
    Public Async Function GetLookupByVisionWorkflowAsync(ByVal VisionWorkflow As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using DP As New VisionAssignmentProxy(Me.UseMaster, False)
            Dim ReplyContext As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await DP.VisionAssignmentLookupByVisionWorkflowAsync(VisionWorkflow)
            ' On failure the reply is converted to a plain ServerReplyContext and no view models
            ' are built.
            If ReplyContext.Success = False Then Return ReplyContext.ToServerReplyContext
            For Each MItem As LKVisionAssignmentModel In ReplyContext.ModelList
                If ClearList = False Then
                    ' When merging, rows whose ID matches an existing item are skipped; if VmList
                    ' holds A and B and the server returns B and C, only C is built.
                    If Me.VmList.Any(Function(Xt) Xt.LKVisionAssignmentViewModel.ID = MItem.ID) Then Continue For
                End If
                ' The model is wrapped in a new LKVisionAssignmentViewModel before being handed to
                ' the constructor.
                Dim NewItem As New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel With {.LKVisionAssignmentModel = MItem}, False)
                Await NewItem.InitialiseDataloadAsync()
            Next
        End Using
        ' Success returns a newly constructed ServerReplyContext, not the proxy's reply.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' There is no ID check here, so a view model is built for every returned row, whatever VmList
    ''' already holds.
    ''' </summary>
    Public Async Function GetLookupByVisionPeriodVisionWorkflowAsync(ByVal VisionPeriod As Guid, ByVal VisionWorkflow As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using DP As New VisionAssignmentProxy(Me.UseMaster, False)
            Dim ReplyContext As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await DP.VisionAssignmentLookupByVisionPeriodVisionWorkflowAsync(VisionPeriod, VisionWorkflow)
            If ReplyContext.Success = False Then Return ReplyContext.ToServerReplyContext
            For Each MItem As LKVisionAssignmentModel In ReplyContext.ModelList
                Dim NewItem As New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel With {.LKVisionAssignmentModel = MItem}, False)
                Await NewItem.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' This method filters by period and teacher and otherwise follows the same flow as the
    ''' workflow lookup.
    ''' </summary>
    Public Async Function GetLookupByVisionPeriodTeacherIDAsync(ByVal VisionPeriod As Guid, ByVal TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using DP As New VisionAssignmentProxy(Me.UseMaster, False)
            Dim ReplyContext As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await DP.VisionAssignmentLookupByVisionPeriodTeacherIDAsync(VisionPeriod, TeacherID)
            If ReplyContext.Success = False Then Return ReplyContext.ToServerReplyContext
            For Each MItem As LKVisionAssignmentModel In ReplyContext.ModelList
                Dim NewItem As New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel With {.LKVisionAssignmentModel = MItem}, False)
                Await NewItem.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' This method filters by period and partner, and every returned row gets a new view model.
    ''' </summary>
    Public Async Function GetLookupByVisionPeriodPartnerAsync(ByVal VisionPeriod As Guid, ByVal Partner As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using DP As New VisionAssignmentProxy(Me.UseMaster, False)
            Dim ReplyContext As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await DP.VisionAssignmentLookupByVisionPeriodPartnerAsync(VisionPeriod, Partner)
            If ReplyContext.Success = False Then Return ReplyContext.ToServerReplyContext
            For Each MItem As LKVisionAssignmentModel In ReplyContext.ModelList
                Dim NewItem As New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel With {.LKVisionAssignmentModel = MItem}, False)
                Await NewItem.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function


End Class
