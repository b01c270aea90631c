' Saves a consultation event to the database and then brings lookup lists and child membership
' collections into line with the saved row. SaveDataAsync runs a fixed chain of user-code hooks
' around the proxy update and stops at the first reply that is not successful, returning that
' reply. After a successful update it calls UpdateLKDataAsync. That method sends a sync copy of
' the item, or a sync delete, and adds, replaces or removes the matching entry in a lookup view
' model collection. The same lookup update is then run for each service-type and session child
' before the model's changes are accepted.
#Region "Imports..."

Imports System.Xml.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.LogItems

#End Region

Partial Public Class ConsultationEventViewModel

#Enable Warning BC42104, BC42105, BC42106
#Disable Warning BC42376

#Region "Save data..."

    ''' <summary>
    ''' Performs the save data operation to the master database....
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step overwrites this reply, so the caller gets the first reply that failed or, if
        ' none failed, the reply from the last step that ran.
        Dim retVal As ServerReplyContext

        'Perform before save actions..
        retVal = Await BeforeUpdateProcessUserCodeAsync()
        ' A failed reply here cancels the whole save: no proxy is created and the before-process
        ' reply is returned as it is.
        If retVal.Success Then 'Saving was not cancelled..
            Dim dp As ConsultationEventProxy
            Dim lkcvmc As LKConsultationEventViewModelCollection

            'Get the proxy to save with..
            dp = New ConsultationEventProxy(UseMaster, False)

            'Perform the save...
            If Me.ItemModel.IsAddedOrModifiedOrDeleted() Then 'There are changes to this model, save..

                'Save main changes...
                retVal = Await BeforeUpdateUserCodeAsync()

                ' The stage counter rises before the proxy call and the progress counter only
                ' after it returns.
                UpdateStages += 1
                retVal = Await dp.UpdateConsultationEventModelAsync(ItemModel)
                UpdateProgress += 1

                ' A failed update skips the after-update hook and all lookup work, and the check
                ' further down also skips the after-process hook, so the failing update reply is
                ' returned.
                If retVal.Success Then

                    'Now post save, ie if saved update the UI...
                    retVal = Await AfterUpdateUserCodeAsync()

                    If retVal.Success Then

                        'Finally after saves are done....
                        Modified = False

                        lkcvmc = Nothing
                        ' Lookup entries are only touched when the display container currently
                        ' holds a consultation event lookup collection. Otherwise lkcvmc stays
                        ' Nothing, and UpdateLKDataAsync still sends the sync data but leaves
                        ' every lookup list alone.
                        If (TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKConsultationEventViewModelCollection) Then lkcvmc = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection

                        'Update any LK..
                        Await UpdateLKDataAsync(ConsultationEventProxy:=dp, LKConsultationEventViewModelCollection:=lkcvmc)
                        ' The refresh runs after the lookup entry has been added, replaced or
                        ' removed, so the displayed list shows the saved state.
                        If lkcvmc IsNot Nothing Then lkcvmc.RefreshLookupList()

                        'update own membership collections
                        Dim csts As ConsultationEventServiceTypeProxy
                        csts = New ConsultationEventServiceTypeProxy(UseMaster, False)
                        ' One proxy serves every child. Children whose ItemModel is Nothing are
                        ' skipped, and the dependant list is refreshed only after all children
                        ' have been processed.
                        For Each sti As ConsultationEventServiceTypeViewModel In ConsultationEventServiceTypeViewModelCollection.VmFilteredList
                            If sti.ItemModel IsNot Nothing Then
                                Await sti.UpdateLKDataAsync(csts)
                            End If
                        Next
                        ConsultationEventServiceTypeViewModelCollection.RefreshDependantList()
                        Dim cses As ConsultationEventSessionProxy
                        cses = New ConsultationEventSessionProxy(UseMaster, False)
                        For Each sti As ConsultationEventSessionViewModel In ConsultationEventSessionViewModelCollection.VmFilteredList
                            If sti.ItemModel IsNot Nothing Then
                                Await sti.UpdateLKDataAsync(cses)
                            End If
                        Next
                        ' The lookup updates above branch on the added, modified and deleted state
                        ' of each model, so they run before this item's changes are accepted.
                        ConsultationEventSessionViewModelCollection.RefreshDependantList()

                        'Can only refresh LKViewModel after Vms updated
                        RaisePropertyChanged("LKViewModel")

                        'Changes have been accepted..
                        ItemModel.AcceptAllChanges()

                    End If

                End If

            End If

            ' If the model had no changes, retVal still holds the before-process reply, so the
            ' after-process hook runs even though nothing was saved.
            If retVal.Success Then 'Saving was not cancelled..

                'Perform any post save actions..
                retVal = Await AfterUpdateProcessUserCodeAsync()

            End If

        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Performs any Lookup updates for the class using the proxy..
    ''' </summary>
    ''' <param name="ConsultationEventProxy"></param>
    ''' <param name="LKConsultationEventViewModelCollection"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function UpdateLKDataAsync(ConsultationEventProxy As ConsultationEventProxy, LKConsultationEventViewModelCollection As LKConsultationEventViewModelCollection) As Task

        ' Added or modified items are synced and their lookup entry is added or replaced. Deleted
        ' items lose their lookup entry and then get a sync delete. Any other state does nothing.
        If ItemModel.WasAddedOrModified() Then

            Dim cem As ConsultationEventModel

            'Copy the current values into a model to sync..
            cem = New ConsultationEventModel With
                  {
                      .ConsultationEvent = ConsultationEvent,
                      .ConsultationEventDsc = ConsultationEventDsc,
                      .Virtual = Virtual,
                      .FromDate = FromDate,
                      .ToDate = ToDate,
                      .AcademicYear = AcademicYear,
                      .ContactFrom = ContactFrom,
                      .ContactTo = ContactTo,
                      .TimeSlotDuration = TimeSlotDuration,
                      .GapDuration = GapDuration,
                      .ConsultationOpen = ConsultationOpen,
                      .FilterType = FilterType.Value,
                      .AutomaticTermination = AutomaticTermination,
                      .NotificationFrequency = NotificationFrequency,
                      .ServiceType = ServiceType,
                      .Archive = Archive
                  }

            ' The sync update is sent whether or not a lookup collection was passed in.
            Await ConsultationEventProxy.UpdateConsultationEventToSyncAsync(True, cem)

            If LKConsultationEventViewModelCollection IsNot Nothing Then

                Dim lkm As LKConsultationEventModel
                Dim sr As ServerLKModelReplyContext(Of LKConsultationEventModel)

                'Get entry for this item if any..
                sr = Await ConsultationEventProxy.ConsultationEventLookupItemAsync(ConsultationEvent)

                ' A failed or empty lookup reply leaves the lookup collection unchanged and raises
                ' no error.
                If sr.Success AndAlso sr.Model IsNot Nothing Then
                    lkm = sr.Model

                    ' A newly added item gets a new lookup view model appended to VMLK and made
                    ' current, so the selection moves to the saved item.
                    If ItemModel.WasAdded Then 'Add to lk viewmodelcollection if any..

                        If LKConsultationEventViewModelCollection.VMLK IsNot Nothing Then
                            Dim lkcvm As LKConsultationEventViewModel

                            lkcvm = New LKConsultationEventViewModel With
                                    {
                                        .LKConsultationEventModel = lkm
                                    }
                            LKConsultationEventViewModelCollection.VMLK.Add(lkcvm)

                            Await LKConsultationEventViewModelCollection.SetCurrentLKViewModelAsync(lkcvm)

                        End If

                    Else 'Update LKModel...

                        If LKConsultationEventViewModelCollection IsNot Nothing AndAlso
                           LKConsultationEventViewModelCollection.VMLK IsNot Nothing Then
                            ' Entries are matched on the ConsultationEvent key. For example,
                            ' saving an edit to event X replaces the model of the first entry
                            ' whose key is X. If no entry has that key, nothing is added.
                            Dim lkcvm As LKConsultationEventViewModel

                            'Check what has changed copy across to UI viewmodels etc..
                            lkcvm = (From lkvm As LKConsultationEventViewModel In LKConsultationEventViewModelCollection.VMLK
                                                    Where
                                                    lkvm.LKConsultationEventModel.ConsultationEvent = ConsultationEvent
                                                    Select lkvm).FirstOrDefault

                            If lkcvm IsNot Nothing Then
                                lkcvm.LKConsultationEventModel = lkm
                            End If

                        End If

                    End If

                End If

            End If

        ElseIf ItemModel.WasDeleted Then

            Dim lkcvm As LKConsultationEventViewModel = Nothing

            If LKConsultationEventViewModelCollection IsNot Nothing AndAlso
               LKConsultationEventViewModelCollection.VMLK IsNot Nothing Then 'remove from the lk viewmodel collection..

                ' The same key match is used for deletion, and only the first matching entry is
                ' removed.
                lkcvm = (From lkvm As LKConsultationEventViewModel In LKConsultationEventViewModelCollection.VMLK
                            Where
                            lkvm.LKConsultationEventModel.ConsultationEvent = ConsultationEvent
                            Select lkvm).FirstOrDefault
                If lkcvm IsNot Nothing Then LKConsultationEventViewModelCollection.VMLK.Remove(lkcvm)

                ' Once the filtered list is empty, the current lookup is cleared. For example,
                ' deleting the only visible event leaves a count of 0. Otherwise the selection is
                ' set to -1, so entries remain but none is selected.
                If LKConsultationEventViewModelCollection.VMFilteredLK.Count = 0 Then

                    Await LKConsultationEventViewModelCollection.SetCurrentLKViewModelAsync(Nothing)

                Else

                    Await LKConsultationEventViewModelCollection.SetSelectedAsync(-1)

                End If

            End If

            ' The sync delete is sent after the lookup removal and runs even when no lookup
            ' collection was passed in.
            Await ConsultationEventProxy.DeleteConsultationEventToSyncAsync(True, ConsultationEvent)

        End If

    End Function

#End Region

End Class
