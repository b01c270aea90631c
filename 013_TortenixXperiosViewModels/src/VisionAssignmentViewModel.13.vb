Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Steps run in a fixed order: the before hook, the server update, the after hook, then
    ''' clearing Modified and mirroring to the local store. Any failure returns that step's
    ''' reply at once and skips every later step.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' perform before update trigger method
        Dim tmpResult As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        ' A failed before hook cancels the save before anything reaches the server, so
        ' Modified stays set.
        If tmpResult.Success = False Then
            Return tmpResult
        End If

        ' create proxy
        Dim TheProxy As New VisionAssignmentProxy(UseMaster, False)
        tmpResult = Await TheProxy.UpdateVisionAssignmentModelAsync(ItemModel)
        ' If the server update fails, the after hook, the Modified reset and the local store
        ' update are all skipped.
        If tmpResult.Success = False Then
            Return tmpResult
        End If

        ' perform after update trigger method
        tmpResult = Await AfterUpdateUserCodeAsync()
        ' By this point the server update has already succeeded. Returning here still leaves
        ' Modified set and the local store not updated.
        If tmpResult.Success = False Then
            Return tmpResult
        End If

        ' update modified flag
        Modified = False

        ' update the local database
        Await UpdateLKDataAsync(TheProxy)

        ' OK
        Return tmpResult

    End Function

    '' -----------------------------------------------------------------------------------------------
    '' May need the following to user code

    Public Async Function UpdateLKDataAsync(VisionAssignmentProxy As VisionAssignmentProxy) As Task

        ' The added-or-modified check comes first, so the delete branch runs only when that
        ' check is false. If neither check is true, the local store is not touched.
        If ItemModel.WasAddedOrModified() = True Then

            ' The local copy is built from this view model's own properties, not by passing
            ' ItemModel along.
            Dim tmpModel As New VisionAssignmentModel() With {.VisionAssignment = VisionAssignment,
                                                              .VisionPeriod = VisionPeriod,
                                                              .VisionWorkflow = VisionWorkflow,
                                                              .TeacherID = TeacherID,
                                                              .Partner = Partner,
                                                              .PartnerRequested = PartnerRequested,
                                                              .PartnerResponseDate = PartnerResponseDate,
                                                              .PartnerResponse = PartnerResponse,
                                                              .PartnerResponseNote = PartnerResponseNote,
                                                              .Moderator = Moderator,
                                                              .ModeratorRequested = ModeratorRequested,
                                                              .ModeratorResponseDate = ModeratorResponseDate,
                                                              .ModeratorResponse = ModeratorResponse,
                                                              .ModeratorResponseNote = ModeratorResponseNote}

            Await VisionAssignmentProxy.UpdateVisionAssignmentToSyncAsync(True, tmpModel)

        ElseIf ItemModel.WasDeleted() = True Then
            ' A delete sends only the VisionAssignment key, not the full record.
            Await VisionAssignmentProxy.DeleteVisionAssignmentToSyncAsync(True, VisionAssignment)
        End If

    End Function


    ''' <summary>
    ''' Returns True in every case, including when any lookup call fails.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' load lookups only once
        If LookupsLoaded = False Then

            ' update flag
            LookupsLoaded = True

            ' -----------------------------------------------------------------------------------------------
            ' LKTeacher: TeacherProxy, CallType_TeacherLookupAsync

#Disable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKTeacherModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            ' With ConfigureAwait(False), the code after this await may resume off the
            ' caller's context. That applies to the list assignments and change notifications
            ' below.
            Dim tmpResultXLKTeacher As ServerLKModelListReplyContext(Of LKTeacherModel) = Await (New TeacherProxy(UseMaster, False)).TeacherLookupAsync("").ConfigureAwait(False)
#Enable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKTeacherModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            Dim tmpListXLKTeacher As New List(Of LKTeacherViewModel)
            ' A failed lookup leaves an empty list rather than Nothing. Because LookupsLoaded
            ' is already True, later calls do not retry it.
            If tmpResultXLKTeacher.Success = True Then

                'assign result to list
                For Each tmpModel As LKTeacherModel In tmpResultXLKTeacher.ModelList
                    tmpListXLKTeacher.Add(New LKTeacherViewModel() With {.LKTeacherModel = tmpModel})
                Next

                'assign list to property
                TeacherLK = tmpListXLKTeacher

            Else
                'create dummy list
                TeacherLK = New List(Of LKTeacherViewModel)
            End If

            'update teacher data to dependency properties
            RaisePropertyChanged("AvailableTeacherLK")
            ' These three display names all depend on the teacher list, so each must be
            ' refreshed once that list is assigned.
            RaisePropertyChanged("TeacherID_DisplayName")
            RaisePropertyChanged("Moderator_DisplayName")
            RaisePropertyChanged("Partner_DisplayName")

            ' -----------------------------------------------------------------------------------------------
            ' LKVisionPeriod: VisionPeriodProxy, CallType_VisionPeriodLookupAsync

#Disable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKVisionPeriodModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            Dim tmpResultXLKVisionPeriod As ServerLKModelListReplyContext(Of LKVisionPeriodModel) = Await (New VisionPeriodProxy(UseMaster, False)).VisionPeriodLookupAsync("").ConfigureAwait(False)
#Enable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKVisionPeriodModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            Dim tmpListXLKVisionPeriod As New List(Of LKVisionPeriodViewModel)
            If tmpResultXLKVisionPeriod.Success = True Then

                'assign result to list
                For Each tmpModel As LKVisionPeriodModel In tmpResultXLKVisionPeriod.ModelList
                    tmpListXLKVisionPeriod.Add(New LKVisionPeriodViewModel() With {.LKVisionPeriodModel = tmpModel})
                Next

                'assign list to property
                VisionPeriodLK = tmpListXLKVisionPeriod

            Else
                'create dummy list
                VisionPeriodLK = New List(Of LKVisionPeriodViewModel)
            End If

            'update vision period data to dependency properties
            RaisePropertyChanged("AvailableVisionPeriodLK")
            ' The display name is raised after VisionPeriodLK is assigned so it resolves
            ' against the new list.
            RaisePropertyChanged("VisionPeriod_DisplayName")

            ' -----------------------------------------------------------------------------------------------
            ' LKVisionWorkflow: VisionWorkflowProxy, CallType_VisionWorkflowLookupAsync

#Disable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKVisionWorkflowModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            Dim tmpResultXLKVisionWorkflow As ServerLKModelListReplyContext(Of LKVisionWorkflowModel) = Await (New VisionWorkflowProxy(UseMaster, False)).VisionWorkflowLookupAsync("").ConfigureAwait(False)
#Enable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKVisionWorkflowModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            Dim tmpListXLKVisionWorkflow As New List(Of LKVisionWorkflowViewModel)
            If tmpResultXLKVisionWorkflow.Success = True Then

                'assign result to list
                For Each tmpModel As LKVisionWorkflowModel In tmpResultXLKVisionWorkflow.ModelList
                    tmpListXLKVisionWorkflow.Add(New LKVisionWorkflowViewModel() With {.LKVisionWorkflowModel = tmpModel})
                Next

                'assign list to property
                VisionWorkflowLK = tmpListXLKVisionWorkflow

            Else
                'create dummy list
                VisionWorkflowLK = New List(Of LKVisionWorkflowViewModel)
            End If

            'update vision workflow data to dependency properties
            RaisePropertyChanged("AvailableVisionWorkflowLK")
            ' The display name is raised after VisionWorkflowLK is assigned so it resolves
            ' against the new list.
            RaisePropertyChanged("VisionWorkflow_DisplayName")

            ' -----------------------------------------------------------------------------------------------
            ' LKVisionWorkflowItem: VisionWorkflowItemProxy, CallType_VisionWorkflowItemLookupAsync

#Disable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            Dim tmpResultXLKVisionWorkflowItem As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await (New VisionWorkflowItemProxy(UseMaster, False)).VisionWorkflowItemLookupAsync("").ConfigureAwait(False)
#Enable Warning BC42016 ' Conversie van type "ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel)" naar type "ServerLKModelListReplyContext(Of BaseLKModel)".
            Dim tmpListXLKVisionWorkflowItem As New List(Of LKVisionWorkflowItemViewModel)
            ' Unlike the other lookups, this one raises no display-name change after the list
            ' is assigned.
            If tmpResultXLKVisionWorkflowItem.Success = True Then

                'assign result to list
                For Each tmpModel As LKVisionWorkflowItemModel In tmpResultXLKVisionWorkflowItem.ModelList
                    tmpListXLKVisionWorkflowItem.Add(New LKVisionWorkflowItemViewModel() With {.LKVisionWorkflowItemModel = tmpModel})
                Next

                'assign list to property
                VisionWorkflowItemLK = tmpListXLKVisionWorkflowItem

            Else
                'create dummy list
                VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)
            End If

            'update vision workflow item data to dependency properties
            RaisePropertyChanged("AvailableVisionWorkflowItemLK")

        End If

        ' perform manual load lookup
        Await LoadLookupsCompletedAsync()

        ' OK
        Return True

    End Function

End Class
