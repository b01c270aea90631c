' Loads four lookup lists (teachers, vision periods, vision workflows and vision workflow items)
' for a collection of assignment view models. Each list is fetched in turn through its proxy with
' an empty filter string, wrapped one model at a time in lookup view models, and stored in a
' property. Change notifications then follow for the matching Available list and the display-name
' properties. A LookupsLoaded flag on the class keeps the fetch to once per instance. The method
' returns True on every path that completes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)
#Region "Methods"
    ''' <summary>
    ''' Each lookup is awaited before the next one starts, so a slow proxy delays all later lookups.
    ''' The flag is set only at the end, so an exception from an awaited call leaves LookupsLoaded
    ''' False and a later call retries all four lookups.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

#Region "LoadLookupsAsync"

        'Only load lookup if parent object is a database object and if the lookup has not already been loaded

        If Me.LookupsLoaded = True Then
            ' Second and later calls return at once, with no server call.
            Return True
        End If

        ' Dependency view models are marked loaded without fetching anything, so their lookup
        ' properties keep whatever values they already hold.
        If Me.IsDependancyViewModel = True Then
            Me.LookupsLoaded = True
            Return True
        End If

#End Region 'LoadLookupsAsync

#Region "Lookup Teacher"

        'Load lookup collection
        Dim TeacherLookupReplyContext As ServerLKModelListReplyContext(Of LKTeacherModel) = Await (New TeacherProxy(UseMaster, False)).TeacherLookupAsync("")

        'Load lookup view models

        Dim TeacherLookupVMList As New List(Of LKTeacherViewModel)
        ' On a failed reply the list becomes empty rather than keeping an older one, so bindings
        ' show no choices instead of stale ones.
        If TeacherLookupReplyContext.Success Then
            For Each LKTeacherModelLocal As LKTeacherModel In TeacherLookupReplyContext.ModelList
                TeacherLookupVMList.Add(New LKTeacherViewModel() With {.LKTeacherModel = LKTeacherModelLocal})
            Next LKTeacherModelLocal
            Me.TeacherLK = TeacherLookupVMList
        Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)
        End If
        ' Raised only after TeacherLK has been assigned, so bindings to AvailableTeacherLK re-read
        ' the new list.
        Me.RaisePropertyChanged(NameOf(Me.AvailableTeacherLK))

#End Region 'Lookup Teacher

#Region "Notify VMC Link Properties changed"

        ' These display names are notified by string literal, so renaming any of those properties
        ' means changing the text here too.
        Me.RaisePropertyChanged("TeacherID_DisplayName")
        Me.RaisePropertyChanged("Moderator_DisplayName")
        Me.RaisePropertyChanged("Partner_DisplayName")

#End Region 'Notify VMC Link Properties changed


#Region "Lookup VisionPeriod"

        'Load lookup collection
        Dim VisionPeriodLookupReplyContext As ServerLKModelListReplyContext(Of LKVisionPeriodModel) = Await (New VisionPeriodProxy(UseMaster, False)).VisionPeriodLookupAsync("")

        'Load lookup view models

        Dim VisionPeriodLookupVMList As New List(Of LKVisionPeriodViewModel)
        ' Follows the same success-or-empty rule as the teacher lookup.
        If VisionPeriodLookupReplyContext.Success Then
            For Each LKVisionPeriodModelLocal As LKVisionPeriodModel In VisionPeriodLookupReplyContext.ModelList
                VisionPeriodLookupVMList.Add(New LKVisionPeriodViewModel() With {.LKVisionPeriodModel = LKVisionPeriodModelLocal})
            Next LKVisionPeriodModelLocal
            Me.VisionPeriodLK = VisionPeriodLookupVMList
        Else
            Me.VisionPeriodLK = New List(Of LKVisionPeriodViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableVisionPeriodLK))

#End Region 'Lookup VisionPeriod

#Region "Notify VMC Link Properties changed"

        ' Raised after the period list is in place, so the display name is read against the new
        ' data.
        Me.RaisePropertyChanged("VisionPeriod_DisplayName")

#End Region 'Notify VMC Link Properties changed


#Region "Lookup VisionWorkflow"

        'Load lookup collection
        Dim VisionWorkflowLookupReplyContext As ServerLKModelListReplyContext(Of LKVisionWorkflowModel) = Await (New VisionWorkflowProxy(UseMaster, False)).VisionWorkflowLookupAsync("")

        'Load lookup view models

        Dim VisionWorkflowLookupVMList As New List(Of LKVisionWorkflowViewModel)
        ' A failed workflow reply yields an empty list and does not stop the remaining lookups.
        If VisionWorkflowLookupReplyContext.Success Then
            For Each LKVisionWorkflowModelLocal As LKVisionWorkflowModel In VisionWorkflowLookupReplyContext.ModelList
                VisionWorkflowLookupVMList.Add(New LKVisionWorkflowViewModel() With {.LKVisionWorkflowModel = LKVisionWorkflowModelLocal})
            Next LKVisionWorkflowModelLocal
            Me.VisionWorkflowLK = VisionWorkflowLookupVMList
        Else
            Me.VisionWorkflowLK = New List(Of LKVisionWorkflowViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableVisionWorkflowLK))

#End Region 'Lookup VisionWorkflow

#Region "Notify VMC Link Properties changed"

        Me.RaisePropertyChanged("VisionWorkflow_DisplayName")

#End Region 'Notify VMC Link Properties changed


#Region "Lookup VisionWorkflowItem"

        'Load lookup collection
        Dim VisionWorkflowItemLookupReplyContext As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await (New VisionWorkflowItemProxy(UseMaster, False)).VisionWorkflowItemLookupAsync("")

        'Load lookup view models

        Dim VisionWorkflowItemLookupVMList As New List(Of LKVisionWorkflowItemViewModel)
        ' Follows the same success-or-empty rule as the earlier lookups.
        If VisionWorkflowItemLookupReplyContext.Success Then
            For Each LKVisionWorkflowItemModelLocal As LKVisionWorkflowItemModel In VisionWorkflowItemLookupReplyContext.ModelList
                VisionWorkflowItemLookupVMList.Add(New LKVisionWorkflowItemViewModel() With {.LKVisionWorkflowItemModel = LKVisionWorkflowItemModelLocal})
            Next LKVisionWorkflowItemModelLocal
            Me.VisionWorkflowItemLK = VisionWorkflowItemLookupVMList
        Else
            Me.VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableVisionWorkflowItemLK))

#End Region 'Lookup VisionWorkflowItem


        ' Set even when some replies failed, so an empty lookup is not fetched again by later
        ' calls.
        Me.LookupsLoaded = True

        Return True

    End Function


#End Region 'Methods
End Class
