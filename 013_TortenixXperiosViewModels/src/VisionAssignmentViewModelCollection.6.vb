' Fetches VisionAssignment lists from the server by a vision period plus one second key (workflow,
' teacher, partner or moderator) and loads them into this collection. Each of the four methods
' builds a fresh VisionAssignmentProxy from UseMaster, awaits the filtered list, hands the reply
' to LoadListAsync, then loads lookups unless the collection is a dependency view model. The reply
' is returned so callers can inspect it after the list has been filled.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class VisionAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)

#Region "Methods - Get List"
#Region "Variant 1 - VisionPeriod VisionWorkflow"
    ''' <summary>
    ''' IncludeVisionAssignmentDependantsMask defaults to 0 and, like ClearList, is passed on
    ''' unchanged; a new proxy is created per call, so no proxy instance is reused between fetches.
    ''' </summary>
    Public Async Function GetItemsByVisionPeriodVisionWorkflowAsync(VisionPeriod As Guid, VisionWorkflow As Guid, Optional IncludeVisionAssignmentDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim Result = Await (New VisionAssignmentProxy(Me.UseMaster, False)).GetVisionAssignmentModelListByVisionPeriodVisionWorkflowAsync(VisionPeriod, VisionWorkflow, IncludeVisionAssignmentDependantsMask)

        Await Me.LoadListAsync(Result, ClearList)

        ' Lookups load only after the list and only for a collection that is not a dependency view
        ' model; otherwise LookupsLoaded keeps whatever value it already had.
        If (Not Me.IsDependancyViewModel) Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return Result
    End Function

#End Region

#Region "Variant 2 - VisionPeriod TeacherID"
    Public Async Function GetItemsByVisionPeriodTeacherIDAsync(VisionPeriod As Guid, TeacherID As Guid, Optional IncludeVisionAssignmentDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim Result = Await (New VisionAssignmentProxy(Me.UseMaster, False)).GetVisionAssignmentModelListByVisionPeriodTeacherIDAsync(VisionPeriod, TeacherID, IncludeVisionAssignmentDependantsMask)

        Await Me.LoadListAsync(Result, ClearList)

        If (Not Me.IsDependancyViewModel) Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return Result
    End Function
#End Region

#Region "Variant 3 - VisionPeriod Partner"
    ''' <summary>
    ''' Partner is a nullable Guid and reaches the proxy as given, so a Nothing value is forwarded
    ''' rather than rejected here.
    ''' </summary>
    Public Async Function GetItemsByVisionPeriodPartnerAsync(VisionPeriod As Guid, Partner As Guid?, Optional IncludeVisionAssignmentDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim Result = Await (New VisionAssignmentProxy(Me.UseMaster, False)).GetVisionAssignmentModelListByVisionPeriodPartnerAsync(VisionPeriod, Partner, IncludeVisionAssignmentDependantsMask)

        Await Me.LoadListAsync(Result, ClearList)

        If (Not Me.IsDependancyViewModel) Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return Result
    End Function
#End Region

#Region "Variant 9 - VisionPeriod Moderator"
    Public Async Function GetItemsByVisionPeriodModeratorAsync(VisionPeriod As Guid, Moderator As Guid?, Optional IncludeVisionAssignmentDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim Result = Await (New VisionAssignmentProxy(Me.UseMaster, False)).GetVisionAssignmentModelListByVisionPeriodModeratorAsync(VisionPeriod, Moderator, IncludeVisionAssignmentDependantsMask)

        Await Me.LoadListAsync(Result, ClearList)

        If (Not Me.IsDependancyViewModel) Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        ' The same reply that filled the list goes back to the caller.
        Return Result
    End Function
#End Region

#End Region

End Class
