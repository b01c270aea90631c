' Saves a collection of consultation event service type view models through a proxy, wrapping the
' save in a series of per-item user-code hooks. Control runs through before-hooks, then the batch
' update and lookup refresh, then separate sync updates and deletes, then after-hooks, and finally
' local change acceptance. Any step that reports failure stops the whole run and returns its
' reply. VmList is shared by every phase and is filtered differently in each one.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK.Models

Partial Public Class ConsultationEventServiceTypeViewModelCollection

#Region "Update List"


    ''' <summary>
    ''' Returns the reply from the last step that ran, or the first failing reply. The
    ''' ObjectStateAction argument is not read in the body.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.ParentItemComparison _
                                         ) As Task(Of ServerReplyContext)

        ' Returned unchanged only when VmList is empty, because every loop and proxy call below
        ' reassigns it.
        Dim msg As New ServerReplyContext
        Dim proxy = New ConsultationEventServiceTypeProxy(UseMaster, False)
        Dim UpdateList As New List(Of ConsultationEventServiceTypeModel)
        Dim DeleteList As New List(Of Guid)

        ' Every item's process-level before-hook must succeed before anything is sent, so one
        ' failure blocks the whole batch.
        For Each ConsultationEventServiceTypeViewModel In VmList
            msg = Await ConsultationEventServiceTypeViewModel.BeforeUpdateProcessUserCodeAsync
            If msg.Success = False Then
                Return msg
            End If
        Next

        ' The item-level before-hook runs only for items that are both flagged Modified and marked
        ' as added.
        For Each ConsultationEventServiceTypeViewModel In VmList.Where(Function(x) x.Modified = True AndAlso x.ItemModelBase.IsAdded)
            msg = Await ConsultationEventServiceTypeViewModel.BeforeUpdateUserCodeAsync
            If msg.Success = False Then
                Return msg
            End If
        Next

        ' With items A (added), B (added and deleted) and C (unchanged), only A's ItemModel goes
        ' into lst, so one model is sent.
        Dim lst As List(Of ConsultationEventServiceTypeModel) = VmList.Where(Function(x) x.ItemModelBase.IsAdded _
                                                                                     AndAlso x.ItemModelBase.IsDeleted = False).Select(Function(ConsultationEventServiceTypeViewModel) ConsultationEventServiceTypeViewModel.ItemModel).ToList

        ' The server update, lookup refresh, sync lists, after-hooks and progress tick all happen
        ' only when lst has at least one model.
        If lst.Count > 0 Then

            msg = Await proxy.UpdateConsultationEventServiceTypeModelListAsync(lst)
            If msg.Success = False Then Return msg

            If msg.Success = True Then

                For Each ConsultationEventServiceTypeViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    ' Reloads each saved item's lookup model by its ConsultationEventServiceType
                    ' key, so the linked lookup view model shows server values.
                    Dim msg2 As ServerLKModelReplyContext(Of LKConsultationEventServiceTypeModel) = Await proxy.ConsultationEventServiceTypeLookupItemAsync(ConsultationEventServiceTypeViewModel.ConsultationEventServiceType)
                    If msg2.Success = True AndAlso ConsultationEventServiceTypeViewModel.LKConsultationEventServiceTypeViewModel IsNot Nothing AndAlso msg2.Model IsNot Nothing Then
                        ConsultationEventServiceTypeViewModel.LKConsultationEventServiceTypeViewModel.LKConsultationEventServiceTypeModel = msg2.Model
                    End If

                Next

            Else
                Return msg
            End If

            ' Only items whose lookup view model has ModifyProperties set are sent to the sync
            ' calls.
            For Each ConsultationEventServiceTypeViewModel In VmList.Where(Function(x) x.LKConsultationEventServiceTypeViewModel IsNot Nothing _
                                                                               AndAlso (x.LKConsultationEventServiceTypeViewModel.ModifyProperties = True))

                If ConsultationEventServiceTypeViewModel.LKConsultationEventServiceTypeViewModel IsNot Nothing AndAlso ConsultationEventServiceTypeViewModel.LKConsultationEventServiceTypeViewModel.ModifyProperties Then

                    ' Added-or-modified is checked first, so an item that matches both branches
                    ' goes to UpdateList and not DeleteList.
                    If ConsultationEventServiceTypeViewModel.ItemModel.IsAddedOrModified Then
                        UpdateList.Add(New ConsultationEventServiceTypeModel With {.ConsultationEventServiceType = ConsultationEventServiceTypeViewModel.ConsultationEventServiceType, .ConsultationEvent = ConsultationEventServiceTypeViewModel.ConsultationEvent, .ServiceTypeCategory = ConsultationEventServiceTypeViewModel.ServiceTypeCategory.Value, .ServiceType = ConsultationEventServiceTypeViewModel.ServiceType, .VenueID = ConsultationEventServiceTypeViewModel.VenueID, .ActivityID = ConsultationEventServiceTypeViewModel.ActivityID, .TeacherID = ConsultationEventServiceTypeViewModel.TeacherID, .SchoolID = ConsultationEventServiceTypeViewModel.SchoolID, .CentreID = ConsultationEventServiceTypeViewModel.CentreID, .GroupID = ConsultationEventServiceTypeViewModel.GroupID, .EventID = ConsultationEventServiceTypeViewModel.EventID, .Audition = ConsultationEventServiceTypeViewModel.Audition, .ExamSession = ConsultationEventServiceTypeViewModel.ExamSession, .Study = ConsultationEventServiceTypeViewModel.Study, .ActivityPlan = ConsultationEventServiceTypeViewModel.ActivityPlan, .Description = ConsultationEventServiceTypeViewModel.Description})

                    ElseIf ConsultationEventServiceTypeViewModel.ItemModelBase.IsDeleted Then
                        ' Deletions are sent by key only.
                        DeleteList.Add(ConsultationEventServiceTypeViewModel.ConsultationEventServiceType)
                    End If

                End If

            Next

            ' Updates are sent before deletes, and a failed update stops the run before any delete
            ' is sent.
            If UpdateList.Count > 0 Then
                msg = Await proxy.UpdateConsultationEventServiceTypeListToSyncAsync(True, UpdateList)
                If msg.Success = False Then Return msg
            End If

            If DeleteList.Count > 0 Then
                msg = Await proxy.DeleteConsultationEventServiceTypeListToSyncAsync(True, DeleteList)
                If msg.Success = False Then Return msg
            End If


            ' The after-hook also covers deleted items, unlike the before-hook loop above.
            For Each ConsultationEventServiceTypeViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                msg = Await ConsultationEventServiceTypeViewModel.AfterUpdateUserCodeAsync
                If msg.Success = False Then
                    Return msg
                End If
            Next

            ' The root progress counter rises once per successful batch, not once per item.
            If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1

        End If

        ' The process-level after-hook runs whether or not anything was sent.
        For Each ConsultationEventServiceTypeViewModel In VmList
            msg = Await ConsultationEventServiceTypeViewModel.AfterUpdateProcessUserCodeAsync
            If msg.Success = False Then
                ' The item whose hook failed has its Modified flag cleared before the failure is
                ' returned.
                ConsultationEventServiceTypeViewModel.Modified = False
                Return msg
            End If
        Next

        ' ToList takes a snapshot, so items can be removed from VmList inside this loop without
        ' changing the sequence being enumerated.
        For Each ConsultationEventServiceTypeViewModel In VmList.Where(Function(x) (x.Modified = True AndAlso x.LKConsultationEventServiceTypeViewModel IsNot Nothing AndAlso x.LKConsultationEventServiceTypeViewModel.ModifyProperties = True)).ToList
            ConsultationEventServiceTypeViewModel.ItemModel.AcceptAllChanges()

            ' ObjectState is read after AcceptAllChanges, so only items still in the deleted state
            ' at that point leave the list.
            If ConsultationEventServiceTypeViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.IsDeleted Then
                VmList.Remove(ConsultationEventServiceTypeViewModel)
            End If

        Next

        Return msg

    End Function

#End Region


End Class
