' Saves an activity rate and keeps its lookup list and sync copies in step with the saved data.
' SaveDataAsync runs user-code hooks around the proxy update of ItemModel. Only when all of those
' steps succeed does it clear Modified and push the rate and its charge and language children
' through their UpdateLKDataAsync methods. UpdateLKDataAsync branches on the model's added,
' modified or deleted flags. It writes a copy or a delete to the sync path and patches the
' in-memory lookup collection to match. AcceptAllChanges is called only after those passes, which
' read the flags.
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Text.Json.Serialization
Imports VelneNor

Partial Public Class ActivityRateViewModel

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
            ' Do any pre-save operations first 
            Dim oServerReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
            ' A failing pre-save hook is returned as is, and nothing is written.
            If oServerReply.Success = True Then
                Dim oProxy As New ActivityRateProxy(UseMaster, False)
                ' "Master Leg"

                ' Update current SQL from Model data
                If ItemModel.IsAddedOrModifiedOrDeleted() Then
                    oServerReply = Await BeforeUpdateUserCodeAsync()
                    ' A failing before-update hook returns at once, so the after-process hook is
                    ' skipped too.
                    If oServerReply.Success = False Then Return oServerReply
                    ' UpdateStages rises before the proxy call and UpdateProgress after it, so
                    ' progress is counted even when the update fails.
                    UpdateStages += 1
                    oServerReply = Await oProxy.UpdateActivityRateModelAsync(ItemModel)
                    UpdateProgress += 1
                    If oServerReply.Success = True Then
                        oServerReply = Await AfterUpdateUserCodeAsync()
                        If oServerReply.Success = True Then
                            ' Modified is cleared only after both the proxy update and the
                            ' after-update hook succeed. On any failure the model keeps its
                            ' pending changes for another try.
                            Modified = False
                            ' TryCast yields Nothing when the console's lookup collection is of
                            ' another type. UpdateLKDataAsync then skips the lookup patching but
                            ' still writes to the sync path.
                            Dim oLKCollection As LKActivityRateViewModelCollection = TryCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKActivityRateViewModelCollection)
                            Await UpdateLKDataAsync(oProxy, oLKCollection)
                            If oLKCollection IsNot Nothing Then
                                oLKCollection.RefreshLookupList()
                            End If

                            Dim oChargeProxy As New ActivityRateChargeProxy(UseMaster, False)
                            ' Only children in the filtered list are pushed, and children without
                            ' an ItemModel are skipped.
                            For Each oViewModel As ActivityRateChargeViewModel In Me.ActivityRateChargeViewModelCollection.VmFilteredList
                                If oViewModel.ItemModel IsNot Nothing Then
                                    ' Now write it to the cleint server transaction mirror... if applicaiton policy has client server on...
                                    Await oViewModel.UpdateLKDataAsync(oChargeProxy)
                                End If
                            Next
                            Me.ActivityRateChargeViewModelCollection.RefreshDependantList()

                            Dim oLanguageProxy As New ActivityRateLanguageProxy(UseMaster, False)
                            For Each oViewModel As ActivityRateLanguageViewModel In Me.ActivityRateLanguageViewModelCollection.VmFilteredList
                                If oViewModel.ItemModel IsNot Nothing Then
                                    ' Now write it to the cleint server transaction mirror... if applicaiton policy has client server on...
                                    Await oViewModel.UpdateLKDataAsync(oLanguageProxy)
                                End If
                            Next
                            Me.ActivityRateLanguageViewModelCollection.RefreshDependantList()

                            RaisePropertyChanged("LKViewModel")
                            ' Changes are accepted last, after every UpdateLKDataAsync pass has
                            ' read the added, modified and deleted flags.
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
                ' The reply checked here may come from the after-update hook, so a failure there
                ' also skips this hook.
                If oServerReply.Success = True Then oServerReply = Await AfterUpdateProcessUserCodeAsync()
            End If
            Return oServerReply
    End Function


    ''' <summary>
    ''' Mirrors one saved activity rate to the sync path and, when a lookup collection is given, to
    ''' that collection. For a model that was added or modified, the sync write comes before the
    ''' lookup update. For a deleted model, the lookup update comes before the sync delete. A model
    ''' with none of these flags does nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityRateProxy As ActivityRateProxy, LKActivityRateViewModelCollection As LKActivityRateViewModelCollection) As Task
        ' "Master Leg"

        ' Update current SQL from Model data
        If ItemModel.WasAddedOrModified Then

            ' "Cascade Leg"
            ' NOTE: This leg is 'concurrent' to the master data (sibling)
            Dim oModel As New ActivityRateModel With {
                .ActivityRate = Me.ActivityRate,
                .ActivityRateDsc = Me.ActivityRateDsc,
                .ActivityRateType = Me.ActivityRateType,
                .ActivityRateChargeBasis = Me.ActivityRateChargeBasis,
                .ActivityPlanType = Me.ActivityPlanType,
                .Duration = Me.Duration,
                .BandTimeEquivType = Me.BandTimeEquivType,
                .ContactTimeEquiv = Me.ContactTimeEquiv,
                .ContactTimeBand1Pupils = Me.ContactTimeBand1Pupils,
                .ContactTimeBand1Duration = Me.ContactTimeBand1Duration,
                .ContactTimeBand2Duration = Me.ContactTimeBand2Duration,
                .OfferInstallments = Me.OfferInstallments,
                .FreePeriods = Me.FreePeriods,
                .OfferTermBreakStart = Me.OfferTermBreakStart,
                .OfferDelivery = Me.OfferDelivery,
                .RequestDeposit = Me.RequestDeposit,
                .DiscountIfPupilInCentreTuition = Me.DiscountIfPupilInCentreTuition,
                .DiscountIfPupilInDirectSchoolTuition = Me.DiscountIfPupilInDirectSchoolTuition,
                .DiscountIfPupilInIndirectSchoolTuition = Me.DiscountIfPupilInIndirectSchoolTuition,
                .DiscountIfPupilInGroup = Me.DiscountIfPupilInGroup,
                .BillingMethod = Me.BillingMethod,
                .Archive = Me.Archive}
            ' The sync write receives a new model built from the view model's own properties
            ' rather than ItemModel itself.
            Await ActivityRateProxy.UpdateActivityRateToSyncAsync(True, oModel)

            ' Update the LookupList version of the table if we are updating the LK table directly...
            If LKActivityRateViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched back by the ActivityRate key, so the list holds the
                ' server's lookup form of the record.
                Dim oServerReply As ServerLKModelReplyContext(Of LKActivityRateModel) = Await ActivityRateProxy.ActivityRateLookupItemAsync(ActivityRate)
                If oServerReply.Success = True Then
                    If oServerReply.Model IsNot Nothing Then
                        Dim oLKModel As LKActivityRateModel = oServerReply.Model
                        ' An added record becomes a new lookup entry and the current one. A
                        ' modified record replaces the model of the entry whose ID equals
                        ' ActivityRate, and the list is left unchanged when no entry matches.
                        If ItemModel.WasAdded Then
                            If LKActivityRateViewModelCollection.VMLK IsNot Nothing Then
                                Dim oVMLK As New LKActivityRateViewModel With {.LKActivityRateModel = oLKModel}
                                LKActivityRateViewModelCollection.VMLK.Add(oVMLK)
                                Await LKActivityRateViewModelCollection.SetCurrentLKViewModelAsync(oVMLK)
                            End If
                        ElseIf LKActivityRateViewModelCollection IsNot Nothing Then
                            If LKActivityRateViewModelCollection.VMLK IsNot Nothing Then
                                Dim oViewModel As LKActivityRateViewModel = LKActivityRateViewModelCollection.VMLK.Where(Function(u) u.ID = Me.ActivityRate).FirstOrDefault
                                If oViewModel IsNot Nothing Then
                                    oViewModel.LKActivityRateModel = oLKModel
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim oDeletedRecord As LKActivityRateViewModel = Nothing
            If LKActivityRateViewModelCollection IsNot Nothing Then
                ' The first entry whose ID equals ActivityRate is taken. When none matches,
                ' oDeletedRecord stays Nothing.
                oDeletedRecord = LKActivityRateViewModelCollection.VMLK.Where(Function(u) u.ID = Me.ActivityRate).FirstOrDefault
                Dim oLKModel As LKActivityRateModel = If(oDeletedRecord Is Nothing, Nothing, oDeletedRecord.LKActivityRateModel)
                LKActivityRateViewModelCollection.VMLK.Remove(oDeletedRecord)
                ' If the filtered list is empty after removal, the current entry is cleared.
                ' Otherwise the selection is set to -1.
                If LKActivityRateViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKActivityRateViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKActivityRateViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync delete runs even when no lookup collection was passed.
            Await ActivityRateProxy.DeleteActivityRateToSyncAsync(True, Me.ActivityRate)
        End If
    End Function

End Class
