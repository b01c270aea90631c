Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class VisionAssignmentViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Save"

    ''' <summary>
    ''' Asynchronously saves the current item to the server, handling pre- and post-update logic and ensuring data
    ''' consistency.
    ''' </summary>
    ''' <remarks>This method attempts to save the current item by first performing any necessary pre-update
    ''' checks and user code execution. If the save operation is successful, it runs the post-update user code and
    ''' then passes the change on to the sync store. The method ensures that changes are only saved if all
    ''' prerequisites are met.</remarks>
    ''' <returns>A ServerReplyContext object that indicates whether the save operation was successful and contains any relevant
    ''' error or status information.</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214")>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2219:DoNotRaiseExceptionsInExceptionClauses")>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2243")>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1007")>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1004")>
    <System.Diagnostics.DebuggerStepThrough>
    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Each step runs only if every earlier one succeeded, and the first failing reply is what
        ' gets returned.
        Dim srcSave As Tortenix.Xperios.Core.ServerReplyContext = OKToSave()

        If srcSave.Success = True Then
            srcSave = Await BeforeUpdateUserCode()
        End If

        Dim VisionAssignmentProxy As VisionAssignmentProxy = Nothing
        If srcSave.Success = True Then
            VisionAssignmentProxy = New VisionAssignmentProxy
            srcSave = Await VisionAssignmentProxy.UpdateVisionAssignmentAsync(ItemModel, False)
        End If

        If srcSave.Success = True Then
            srcSave = Await AfterUpdateUserCode()
        End If

        ' Modified is cleared only after the server save and AfterUpdateUserCode both succeed. On
        ' any earlier failure the item stays marked as changed.
        If srcSave.Success = True Then
            Modified = False
            ' The proxy is always set here, because success at this point requires the branch that
            ' created it. The sync step leaves srcSave untouched, so the reply reflects the server
            ' save and user code only.
            Await UpdateLKData(VisionAssignmentProxy)
        End If

        Return srcSave
    End Function

    ''' <summary>
    ''' Asynchronously passes the saved vision assignment on to the sync store, or removes it there when the item
    ''' was deleted.
    ''' </summary>
    ''' <remarks>This method should be called after successfully saving an item to the server so that the
    ''' sync store holds the same values as the saved item.</remarks>
    ''' <param name="VisionAssignmentProxy">The proxy object used to send the vision assignment to the sync store.</param>
    ''' <returns>A task that represents the asynchronous operation.</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214")>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031")>
    <System.Diagnostics.DebuggerStepThrough>
    Public Async Function UpdateLKData(ByVal VisionAssignmentProxy As VisionAssignmentProxy) As Task
        ' An item that was neither added, modified nor deleted sends nothing to the sync store.
        If ItemModel.WasAddedOrModified() = True Then
            ' Fields are copied from this view model's own properties, so they must hold the saved
            ' values when this runs.
            Dim updateSyncModel As New syncVisionAssignmentModel
            With updateSyncModel
                .VisionAssignment = VisionAssignment
                .VisionPeriod = VisionPeriod
                .VisionWorkflow = VisionWorkflow
                .TeacherID = TeacherID
                .Partner = Partner
                .PartnerRequested = PartnerRequested
                .PartnerResponseDate = PartnerResponseDate
                .PartnerResponse = PartnerResponse
                .PartnerResponseNote = PartnerResponseNote
                .Moderator = Moderator
                .ModeratorRequested = ModeratorRequested
                .ModeratorResponseDate = ModeratorResponseDate
                .ModeratorResponse = ModeratorResponse
                .ModeratorResponseNote = ModeratorResponseNote
            End With

            Await VisionAssignmentProxy.UpdateVisionAssignmentToSyncAsync(True, updateSyncModel, False)
        ElseIf ItemModel.WasDeleted() = True Then
            ' A deletion sends only the VisionAssignment key, not the other fields.
            Await VisionAssignmentProxy.DeleteVisionAssignmentToSyncAsync(True, VisionAssignment, False)
        End If
    End Function

#End Region

    'LookupsLoader - Loads Lookup data
#Region "Lookup and SubLists"

    ''' <summary>
    ''' Asynchronously load any lookup data
    ''' </summary>
    ''' <returns>Returns true when complete</returns>
    <System.Diagnostics.DebuggerStepThrough>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214")>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the first await, so a second call made while loading is under way
        ' returns True at once. A failed lookup is never retried on a later call.
        If LookupsLoaded = False Then
            LookupsLoaded = True

            'Load the LK_VisionPeriod Lookup list 
            Dim VisionPeriodProxy As New Tortenix.DataProxy.VisionPeriodProxy
            ' Because of ConfigureAwait(False), the rest of this method, including the list
            ' assignments and RaisePropertyChanged calls, may run off the calling context.
            Dim VisionPeriodsrc As ServerLKModelListReplyContext(Of Tortenix.Models.LKVisionPeriodModel) = Await VisionPeriodProxy.VisionPeriodLookupAsync("", False).ConfigureAwait(False)

            ' The list is built locally and assigned in one step, so bindings never see a partly
            ' filled list.
            Dim VisionPeriodLK As New List(Of LKVisionPeriodViewModel)
            If VisionPeriodsrc.Success = True Then
                For Each LKVisionPeriod As Tortenix.Models.LKVisionPeriodModel In VisionPeriodsrc.ModelList
                    Dim newLKVisionPeriod As New LKVisionPeriodViewModel
                    newLKVisionPeriod.LKVisionPeriodModel = LKVisionPeriod
                    VisionPeriodLK.Add(newLKVisionPeriod)
                Next
                Me.VisionPeriodLK = VisionPeriodLK
            Else
                ' On failure an empty list is assigned rather than Nothing, so lookups bound to it
                ' show no entries instead of failing.
                Me.VisionPeriodLK = New List(Of LKVisionPeriodViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableVisionPeriodLK))
            RaisePropertyChanged(NameOf(VisionPeriod_DisplayName))
            RaisePropertyChanged(NameOf(VisionPeriod_DisplayName))
            'Load the LK_VisionWorkflow Lookup list 
            Dim VisionWorkflowProxy As New Tortenix.DataProxy.VisionWorkflowProxy
            Dim VisionWorkflowsrc As ServerLKModelListReplyContext(Of Tortenix.Models.LKVisionWorkflowModel) = Await VisionWorkflowProxy.VisionWorkflowLookupAsync("", False).ConfigureAwait(False)

            Dim VisionWorkflowLK As New List(Of LKVisionWorkflowViewModel)
            If VisionWorkflowsrc.Success = True Then
                For Each LKVisionWorkflow As Tortenix.Models.LKVisionWorkflowModel In VisionWorkflowsrc.ModelList
                    Dim newLKVisionWorkflow As New LKVisionWorkflowViewModel
                    newLKVisionWorkflow.LKVisionWorkflowModel = LKVisionWorkflow
                    VisionWorkflowLK.Add(newLKVisionWorkflow)
                Next
                Me.VisionWorkflowLK = VisionWorkflowLK
            Else
                Me.VisionWorkflowLK = New List(Of LKVisionWorkflowViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableVisionWorkflowLK))
            RaisePropertyChanged(NameOf(VisionWorkflow_DisplayName))
            RaisePropertyChanged(NameOf(VisionWorkflow_DisplayName))
            'Load the LK_Teacher Lookup list 
            Dim TeacherProxy As New Tortenix.DataProxy.TeacherProxy
            Dim Teachersrc As ServerLKModelListReplyContext(Of Tortenix.Models.LKTeacherModel) = Await TeacherProxy.TeacherLookupAsync("", False).ConfigureAwait(False)

            Dim TeacherLK As New List(Of LKTeacherViewModel)
            If Teachersrc.Success = True Then
                For Each LKTeacher As Tortenix.Models.LKTeacherModel In Teachersrc.ModelList
                    Dim newLKTeacher As New LKTeacherViewModel
                    newLKTeacher.LKTeacherModel = LKTeacher
                    TeacherLK.Add(newLKTeacher)
                Next
                Me.TeacherLK = TeacherLK
            Else
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If
            ' The Partner and Moderator display names are raised along with the teacher ones, so
            ' every binding that reads the teacher list updates once it is loaded.
            RaisePropertyChanged(NameOf(AvailableTeacherLK))
            RaisePropertyChanged("Teacher_DisplayName")
            RaisePropertyChanged(NameOf(TeacherID_DisplayName))
            RaisePropertyChanged(NameOf(Partner_DisplayName))
            RaisePropertyChanged(NameOf(Moderator_DisplayName))
            'Load the LK_VisionWorkflowItem Lookup list 
            Dim VisionWorkflowItemProxy As New Tortenix.DataProxy.VisionWorkflowItemProxy
            Dim VisionWorkflowItemsrc As ServerLKModelListReplyContext(Of Tortenix.Models.LKVisionWorkflowItemModel) = Await VisionWorkflowItemProxy.VisionWorkflowItemLookupAsync("", False).ConfigureAwait(False)

            Dim VisionWorkflowItemLK As New List(Of LKVisionWorkflowItemViewModel)
            If VisionWorkflowItemsrc.Success = True Then
                For Each LKVisionWorkflowItem As Tortenix.Models.LKVisionWorkflowItemModel In VisionWorkflowItemsrc.ModelList
                    Dim newLKVisionWorkflowItem As New LKVisionWorkflowItemViewModel
                    newLKVisionWorkflowItem.LKVisionWorkflowItemModel = LKVisionWorkflowItem
                    VisionWorkflowItemLK.Add(newLKVisionWorkflowItem)
                Next
                Me.VisionWorkflowItemLK = VisionWorkflowItemLK
            Else
                Me.VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableVisionWorkflowItemLK))
            RaisePropertyChanged("VisionWorkflowItem_DisplayName")
            RaisePropertyChanged("VisionWorkflowItem_DisplayName")

        End If

        ' True is returned even when every lookup failed, so callers cannot tell an empty result
        ' from a failed load.
        Return True
    End Function

#End Region

End Class
