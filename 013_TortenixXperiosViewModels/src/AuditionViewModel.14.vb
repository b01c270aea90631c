' Saves an audition record as a chain of steps that each yield a ServerReplyContext, and every
' later step runs only if the one before it succeeded. The chain runs before-process user code,
' then before-update user code, then the proxy update, then after-update user code. Next it
' refreshes the audition lookup list and, in turn, the subject, genre, exam board, time slot and
' item child collections. Each child collection reloads its lookup data through its own proxy and
' then rebuilds its dependant list.
Imports SkiaSharp

Imports Azure.Storage.Blobs
Imports System.Net.Http
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class AuditionViewModel

    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


    ''' <summary>
    ''' The first failing step's context is what the method returns, and nothing after that step
    ''' runs.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim rContext As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If rContext.Success = True Then

            ' One proxy serves both the record update and the lookup refresh at UpdateLKDataAsync
            ' below.
            Dim dlgate As New AuditionProxy(UseMaster, False)

            ' A record with no pending add, change or delete skips all update work and goes
            ' straight to the after-process hook.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted = True Then

                Dim rcB As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
                rContext = rcB

                If rContext.Success = True Then
                    ' UpdateStages rises before the update call, while UpdateProgress rises after
                    ' the call returns, whether or not the update succeeded.
                    UpdateStages = UpdateStages + 1

                    'Do the Update
                    rContext = Await dlgate.UpdateAuditionModelAsync(ItemModel)
                    UpdateProgress = UpdateProgress + 1
                End If
                ' rContext holds either the update result or the failed before-update result, so a
                ' failure at either point skips this block.
                If rContext.Success = True Then
                    Dim rcA As ServerReplyContext = Await AfterUpdateUserCodeAsync()
                    rContext = rcA

                    If rContext.Success = True Then

                        ' Modified is cleared only after the after-update user code has also
                        ' succeeded.
                        Modified = False

                        Dim lkAuditionVmList As LKAuditionViewModelCollection = Nothing
                        ' The list is cast only when the display container holds an audition
                        ' lookup collection; otherwise Nothing is passed on and no lookup refresh
                        ' happens.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKAuditionViewModelCollection Then
                            lkAuditionVmList = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKAuditionViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(dlgate, lkAuditionVmList)

                        'Update the lookup table in the LKItemDisplayContainer
                        If IsNothing(lkAuditionVmList) = False Then
                            lkAuditionVmList.RefreshLookupList()
                        End If

                        'Do any child work here

                        Dim focProxy = New AuditionSubjectProxy(UseMaster, False)
                        ' Only view models in the filtered list are refreshed, and those without
                        ' an ItemModel are skipped. The same loop, then dependant-list refresh,
                        ' repeats for each child collection, each with a new proxy built from the
                        ' same UseMaster setting.
                        For Each vm As AuditionSubjectViewModel In AuditionSubjectViewModelCollection.VmFilteredList
                            If IsNothing(vm.ItemModel) = False Then
                                Await vm.UpdateLKDataAsync(focProxy)
                            End If
                        Next

                        'Now we need to update the dependant list 
                        AuditionSubjectViewModelCollection.RefreshDependantList()

                        Dim focProxy2 = New AuditionGenreProxy(UseMaster, False)
                        For Each vm As AuditionGenreViewModel In AuditionGenreViewModelCollection.VmFilteredList
                            If IsNothing(vm.ItemModel) = False Then
                                Await vm.UpdateLKDataAsync(focProxy2)
                            End If
                        Next

                        'Now we need to update the dependant list 
                        AuditionGenreViewModelCollection.RefreshDependantList()

                        Dim focProxy3 = New AuditionExamBoardProxy(UseMaster, False)
                        For Each vm As AuditionExamBoardViewModel In AuditionExamBoardViewModelCollection.VmFilteredList
                            If IsNothing(vm.ItemModel) = False Then
                                Await vm.UpdateLKDataAsync(focProxy3)
                            End If
                        Next

                        'Now we need to update the dependant list 
                        AuditionExamBoardViewModelCollection.RefreshDependantList()

                        Dim focProxy4 = New AuditionTimeSlotProxy(UseMaster, False)
                        For Each vm As AuditionTimeSlotViewModel In AuditionTimeSlotViewModelCollection.VmFilteredList
                            If IsNothing(vm.ItemModel) = False Then
                                Await vm.UpdateLKDataAsync(focProxy4)
                            End If
                        Next

                        'Now we need to update the dependant list 
                        AuditionTimeSlotViewModelCollection.RefreshDependantList()

                        Dim focProxy5 = New AuditionItemProxy(UseMaster, False)
                        For Each vm As AuditionItemViewModel In AuditionItemViewModelCollection.VmFilteredList
                            If IsNothing(vm.ItemModel) = False Then
                                Await vm.UpdateLKDataAsync(focProxy5)
                            End If
                        Next

                        'Now we need to update the dependant list 
                        AuditionItemViewModelCollection.RefreshDependantList()


                        'Refresh the LkViewModel
                        'This is works because all the records on the FullViewModel are also present 
                        'on the LKViewModel, but without the djos. However in this instance all the 
                        'information we wish to present is on the primary record.

                        Me.RaisePropertyChanged("LKViewModel")
                        ' Changes are accepted only on the fully successful path, after every
                        ' refresh and the LKViewModel notification; any earlier failure leaves
                        ' them unaccepted.
                        Me.ItemModel.AcceptAllChanges()

                    End If

                End If

            End If

            ' This step is also reached for unchanged records, so the after-process user code runs
            ' whenever the earlier steps succeeded.
            If rContext.Success = True Then
                'Now we do the Post2 user processing here 
                Dim rcAfter As ServerReplyContext = Await AfterUpdateProcessUserCodeAsync()
                rContext = rcAfter
            End If

        End If

        ' The caller receives the context of the last step that ran.
        Return rContext

    End Function


End Class
