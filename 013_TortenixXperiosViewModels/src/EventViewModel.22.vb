' Saves an event through a data proxy, then keeps the event lookup list and the event extras in
' step with the saved record. SaveDataAsync runs user-code hooks around the proxy update. Only
' after a successful update does it clear Modified, pass the change to UpdateLKDataAsync, update
' each listed event-extra and accept the model's changes. UpdateLKDataAsync branches on whether
' the item was added or modified, or was deleted. It sends a sync write or delete and adds,
' replaces or removes the matching lookup entry. Each awaited step overwrites the shared reply, so
' the caller gets the reply of the last step that ran.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
#Region "Properties"
#End Region

#Region "Init"
#End Region

#Region "Methods"
    ''' <summary>
    ''' When the item has no pending add, change or delete, only the before- and after-process hooks
    ''' run. A failed step stops every step after it.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Return_sReply As ServerReplyContext

        ' The pre-process hook gates everything. If it fails, nothing is sent to the proxy and its
        ' reply is returned as is.
        Return_sReply = Await BeforeUpdateProcessUserCodeAsync()
        If Return_sReply.Success Then
            Dim EventProxy As New DataProxy.EventProxy(UseMaster, False)

            If ItemModel.IsAddedOrModifiedOrDeleted Then
                Return_sReply = Await BeforeUpdateUserCodeAsync()

                ' UpdateStages is counted before the awaited proxy call and UpdateProgress after
                ' it, so the two differ by one while the update is in flight.
                UpdateStages += 1
                Return_sReply = Await EventProxy.UpdateEventModelAsync(Me.ItemModel)
                UpdateProgress += 1

                If Return_sReply.Success Then
                    Return_sReply = Await AfterUpdateUserCodeAsync()

                    If Return_sReply.Success Then
                        ' Modified is cleared only once both the proxy update and the after-update
                        ' hook have succeeded.
                        Modified = False

                        Dim LKEventViewModelCollection As LKEventViewModelCollection = Nothing
                        ' A lookup collection is used only when the display container currently
                        ' holds an event lookup collection. Otherwise Nothing is passed on, and
                        ' UpdateLKDataAsync still syncs the record but leaves lookup entries
                        ' alone.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKEventViewModelCollection Then
                            LKEventViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection

                        End If

                        Await UpdateLKDataAsync(EventProxy, LKEventViewModelCollection)

                        'After the update - refresh the lookup list
                        If LKEventViewModelCollection IsNot Nothing Then
                            ' Refreshed after UpdateLKDataAsync so that an entry added, replaced
                            ' or removed there shows in the list.
                            LKEventViewModelCollection.RefreshLookupList()
                        End If

                        ' A single extra proxy is shared by every event-extra updated in the loop.
                        Dim EventExtraProxy As New DataProxy.EventExtraProxy(UseMaster, False)
                        Dim evm As EventExtraViewModel
                        ' Only extras in the filtered list are visited, and those without an
                        ' ItemModel are skipped.
                        For Each evm In EventExtraViewModelCollection.VmFilteredList
                            If evm.ItemModel IsNot Nothing Then
                                Await evm.UpdateLKDataAsync(EventExtraProxy)
                            End If
                        Next

                        EventExtraViewModelCollection.RefreshDependantList()
                        Me.RaisePropertyChanged(NameOf(LKViewModel))

                        ' Changes are accepted last, after the lookup updates above that branch on
                        ' the model's WasAdded, WasModified and WasDeleted state.
                        Me.ItemModel.AcceptAllChanges()

                    End If
                End If
            End If
            ' With no pending changes, the reply here is still the pre-process hook's, so the
            ' after-process hook runs whenever that hook succeeded.
            If Return_sReply.Success Then
                Return_sReply = Await AfterUpdateProcessUserCodeAsync()

            End If

        End If

        Return Return_sReply
    End Function

    ''' <summary>
    ''' LKEventViewModelCollection may be Nothing. In that case only the sync write or delete is
    ''' sent.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(EventProxy As DataProxy.EventProxy, LKEventViewModelCollection As LKEventViewModelCollection) As Task
        ' An item that was neither added, modified nor deleted falls through both branches, and
        ' nothing is sent.
        If Me.ItemModel.WasAddedOrModified Then
            'Do not save the extras here
            Dim EventModel As New EventModel With {.EventID = Me.EventID,
                                               .EventDsc = Me.EventDsc,
                                               .CentreID = Me.CentreID,
                                               .VenueDsc = Me.VenueDsc,
                                               .VenueRoom = Me.VenueRoom,
                                               .StartDate = Me.StartDate,
                                               .EndDate = Me.EndDate,
                                               .AcademicYear = Me.AcademicYear,
                                               .Frequency = Me.Frequency,
                                               .FullDsc = Me.FullDsc,
                                               .Audience = Me.Audience,
                                               .ActivitySection = Me.ActivitySection,
                                               .ActivityLevel = Me.ActivityLevel,
                                               .EventCode = Me.EventCode,
                                               .MinimumRequirements = Me.MinimumRequirements,
                                               .Instructions = Me.Instructions,
                                               .AgeFrom = Me.AgeFrom,
                                               .AgeTo = Me.AgeTo,
                                               .ServiceType = Me.ServiceType,
                                               .Cost = Me.Cost,
                                               .Deposit = Me.Deposit,
                                               .LeadDelegateCost = Me.LeadDelegateCost,
                                               .AdditionalInformationForm = Me.AdditionalInformationForm,
                                               .Capacity = Me.Capacity,
                                               .Threshold = Me.Threshold,
                                               .OverCapacityOption = Me.OverCapacityOption.Value,
                                               .LedgerCode = Me.LedgerCode,
                                               .EventStatus = Me.EventStatus,
                                               .ActivityCancelReason = Me.ActivityCancelReason,
                                               .CreatedBy = Me.CreatedBy,
                                               .ApprovedBy = Me.ApprovedBy,
                                               .VATCode = Me.VATCode,
                                               .ApplicantsRequireApproval = Me.ApplicantsRequireApproval,
                                               .EvidenceRequired = Me.EvidenceRequired.Value,
                                               .EvidenceDsc = Me.EvidenceDsc,
                                               .PrimaryTeacherID = Me.PrimaryTeacherID,
                                               .OpenDate = Me.OpenDate,
                                               .CloseDate = Me.CloseDate,
                                               .OfferInstallments = Me.OfferInstallments,
                                               .PaymentDueBy = Me.PaymentDueBy,
                                               .RequestExperience = Me.RequestExperience,
                                               .RequestReason = Me.RequestReason,
                                               .ImageExists = Me.ImageExists,
                                              .ReportDiscipline = Me.ReportDiscipline,
                                              .ExperienceQuestion = Me.ExperienceQuestion,
                                              .ReasonQuestion = Me.ReasonQuestion,
                                              .Tags = Me.Tags,
                                               .Archive = Me.Archive}
            ' The sync copy is built from this view model's properties rather than from ItemModel.
            ' OverCapacityOption and EvidenceRequired are read through .Value, so both must hold a
            ' value before this runs.
            Await EventProxy.UpdateEventToSyncAsync(True, EventModel)

            If LKEventViewModelCollection IsNot Nothing Then
                'Read the record to get the LK
                Dim sReply As ServerLKModelReplyContext(Of LKEventModel) = Await EventProxy.EventLookupItemAsync(Me.EventID)
                ' The lookup record is read back by EventID after the sync write, so the lookup
                ' entry carries the values as stored rather than as typed.
                If sReply.Success Then
                    If sReply.Model IsNot Nothing Then
                        Dim LKEventModel As LKEventModel = sReply.Model

                        ' For a new item, a lookup entry is appended and made current. For an
                        ' edited item, the entry with the same ID gets the new model in place, and
                        ' nothing changes if no entry matches.
                        If ItemModel.WasAdded Then

                            If LKEventViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKEventViewModel As New LKEventViewModel() With {.LKEventModel = LKEventModel}
                                LKEventViewModelCollection.VMLK.Add(LKEventViewModel)

                                Await LKEventViewModelCollection.SetCurrentLKViewModelAsync(LKEventViewModel)

                            End If
                        Else
                            If LKEventViewModelCollection IsNot Nothing Then
                                If LKEventViewModelCollection.VMLK IsNot Nothing Then
                                    Dim LKEventViewModel As LKEventViewModel = LKEventViewModelCollection.VMLK.Where(Function(m) m.ID = Me.EventID).FirstOrDefault

                                    If LKEventViewModel IsNot Nothing Then
                                        LKEventViewModel.LKEventModel = LKEventModel
                                    End If


                                End If
                            End If
                        End If

                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            Dim LKEventViewModel As LKEventViewModel = Nothing
            If LKEventViewModelCollection IsNot Nothing AndAlso LKEventViewModelCollection.VMLK IsNot Nothing Then
                ' A list that has not loaded its entries yet is left alone. With no entry for this
                ' EventID, the model read straight after is Nothing.
                LKEventViewModel = LKEventViewModelCollection.VMLK.Where(Function(m) m.ID = Me.EventID).FirstOrDefault
                Dim LKEventModel As LKEventModel = If(LKEventViewModel Is Nothing, Nothing, LKEventViewModel.LKEventModel)

                LKEventViewModelCollection.VMLK.Remove(LKEventViewModel)
                ' The filtered list is checked, not VMLK. Entries still in VMLK but hidden by the
                ' filter do not stop the current selection from being cleared.
                If LKEventViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKEventViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    'Set the first item
                    Await LKEventViewModelCollection.SetSelectedAsync(-1)

                End If

            End If

            ' The sync delete is sent after the lookup entry is removed, whether or not a lookup
            ' collection was passed in.
            Await EventProxy.DeleteEventToSyncAsync(True, Me.EventID)

        End If
    End Function

#End Region

End Class
