' Saves an exam session's pending changes to the server, then keeps the sync copy and the
' on-screen lookup list in line with the saved record. SaveDataAsync wraps the proxy update in
' before and after user-code hooks, and branches on the ServerReplyContext Success flag between
' them. After a successful save it calls UpdateLKDataAsync, which pushes a rebuilt
' ExamSessionModel to sync and adds, replaces or removes the matching lookup entry. The time slot
' view models are then synced too. The reply last assigned is what the caller gets back.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel
#Region "Overrides"
    ''' <summary>
    ''' If the pre-process hook fails, nothing else runs and its failed reply is returned as is.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim srcUser = Await BeforeUpdateProcessUserCodeAsync()

        If srcUser.Success Then
            Dim proxy As New ExamSessionProxy(UseMaster, False)

            ' With no pending add, edit or delete, the server update is skipped, but the
            ' after-process hook at the end still runs because srcUser is still the successful
            ' pre-process reply.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                srcUser = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages and UpdateProgress are bumped around the server call, so progress
                ' shows one stage done once the update returns.
                UpdateStages += 1

                srcUser = Await proxy.UpdateExamSessionModelAsync(ItemModel)
                UpdateProgress += 1
                If srcUser.Success Then
                    srcUser = Await AfterUpdateUserCodeAsync()
                    If srcUser.Success Then
                        ' Modified is cleared only when both the server update and the
                        ' after-update hook succeed, so a failed save leaves the view model marked
                        ' dirty.
                        Modified = False

                        Dim LKExamSessionViewModelCollection As LKExamSessionViewModelCollection = Nothing
                        ' The lookup collection is used only when the console is showing an exam
                        ' session lookup list. Otherwise Nothing is passed, and UpdateLKDataAsync
                        ' only sends the sync data.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKExamSessionViewModelCollection Then
                            LKExamSessionViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKExamSessionViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(proxy, LKExamSessionViewModelCollection)

                        If LKExamSessionViewModelCollection IsNot Nothing Then
                            ' The lookup list is refreshed after UpdateLKDataAsync has added,
                            ' replaced or removed the entry, so it shows the new state.
                            LKExamSessionViewModelCollection.RefreshLookupList()
                        End If

                        Dim proxyExamSessionExamSessionTimeSlot As New ExamSessionTimeSlotProxy(UseMaster, False)

                        Dim itemVM As ExamSessionTimeSlotViewModel

                        ' Only entries in the filtered list are synced, each through one shared
                        ' time slot proxy.
                        For Each itemVM In ExamSessionTimeSlotViewModelCollection.VmFilteredList
                            If itemVM.ItemModel IsNot Nothing Then ' avoid the AddNewItemViewModel
                                Await itemVM.UpdateLKDataAsync(proxyExamSessionExamSessionTimeSlot)
                            End If
                        Next

                        ExamSessionTimeSlotViewModelCollection.RefreshDependantList()

                        RaisePropertyChanged("LKViewModel")
                        ' Changes are accepted only after the lookup and time slot sync, which
                        ' branch on ItemModel's WasAdded, WasAddedOrModified and WasDeleted state.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' Also reached when nothing was changed, so the after-process hook runs on every path
            ' where the earlier steps succeeded.
            If srcUser.Success Then
                srcUser = Await AfterUpdateProcessUserCodeAsync()

            End If
        End If
        Return srcUser
    End Function

    ''' <summary>
    ''' For an added or modified record, builds a fresh ExamSessionModel from the view model's
    ''' current property values and sends it to sync. For a deleted one, removes the lookup entry
    ''' first and then sends the delete to sync.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ExamSessionProxy As ExamSessionProxy, LKExamSessionViewModelCollection As LKExamSessionViewModelCollection) As Task

        Dim srcuser As ServerReplyContext

        If ItemModel.WasAddedOrModified Then
            Dim LKExamSessionModelParam As New ExamSessionModel With {
.ExamSession = Me.ExamSession,
.ExamSessionDsc = Me.ExamSessionDsc,
.ExamSessionCode = Me.ExamSessionCode,
.ServiceType = Me.ServiceType,
.StartDate = Me.StartDate,
.EndDate = Me.EndDate,
.AcademicYear = Me.AcademicYear,
.FullDsc = Me.FullDsc,
.Audience = Me.Audience,
.ActivitySection = Me.ActivitySection,
.ActivityLevel = Me.ActivityLevel,
.MinimumRequirements = Me.MinimumRequirements,
.Instructions = Me.Instructions,
.LedgerCode = Me.LedgerCode,
.ExamSessionStatus = Me.ExamSessionStatus,
.ExamBoard = Me.ExamBoard,
.VATCode = Me.VATCode,
.AdditionalInformationForm = Me.AdditionalInformationForm,
.OpenDate = Me.OpenDate,
.CloseDate = Me.CloseDate,
.RequestSubject = Me.RequestSubject,
.RequestGrade = Me.RequestGrade,
.RequestTimeSlot = Me.RequestTimeSlot,
.RequestUnavailableDates = Me.RequestUnavailableDates,
.RequestTeacherPermission = Me.RequestTeacherPermission,
.RequestPrerequisite = Me.RequestPrerequisite,
.PrerequisiteQuestion = Me.PrerequisiteQuestion,
.RequestPrerequisiteDate = Me.RequestPrerequisiteDate,
.ImageExists = Me.ImageExists,
.Tags = Me.Tags,
.RequestTeacherText = Me.RequestTeacherText,
.CertificateOffered = Me.CertificateOffered,
.CertificateCost = Me.CertificateCost,
.Archive = Me.Archive
}

            srcuser = Await ExamSessionProxy.UpdateExamSessionToSyncAsync(True, LKExamSessionModelParam)

            If LKExamSessionViewModelCollection IsNot Nothing Then

                Dim lkm As ServerLKModelReplyContext(Of LKExamSessionModel)

                ' Fetches the server's lookup item by the ExamSession key, so the list entry holds
                ' what the server returns rather than local values.
                lkm = Await ExamSessionProxy.ExamSessionLookupItemAsync(Me.ExamSession)

                If lkm.Success AndAlso lkm.Model IsNot Nothing Then
                    ' A new record gets a new lookup view model, which is appended and made
                    ' current. An existing one has its model swapped in place on the entry with
                    ' the same ID. If no entry matches, nothing changes.
                    If ItemModel.WasAdded Then
                        If LKExamSessionViewModelCollection.VMLK IsNot Nothing Then
                            Dim vmLk As New LKExamSessionViewModel() With {.LKExamSessionModel = lkm.Model}
                            LKExamSessionViewModelCollection.VMLK.Add(vmLk)
                            Await LKExamSessionViewModelCollection.SetCurrentLKViewModelAsync(vmLk)
                        End If
                    ElseIf LKExamSessionViewModelCollection IsNot Nothing AndAlso LKExamSessionViewModelCollection.VMLK IsNot Nothing Then
                        Dim vmLk As LKExamSessionViewModel = LKExamSessionViewModelCollection.VMLK.Where(Function(k) k.ID = Me.ExamSession).FirstOrDefault()
                        If vmLk IsNot Nothing Then
                            vmLk.LKExamSessionModel = lkm.Model
                        End If
                    End If
                End If

            End If

        ElseIf ItemModel.WasDeleted Then

            'Remove the lk item

            Dim deletedVmLk As LKExamSessionViewModel = Nothing
            If LKExamSessionViewModelCollection IsNot Nothing Then
                ' Finds the lookup entry whose ID matches the deleted ExamSession, taking the
                ' first if there are several.
                deletedVmLk = LKExamSessionViewModelCollection.VMLK.Where(Function(k) k.ID = Me.ExamSession).FirstOrDefault()

                Dim lkItemModel As LKExamSessionModel = If(deletedVmLk Is Nothing, Nothing, deletedVmLk.LKExamSessionModel())

                LKExamSessionViewModelCollection.VMLK.Remove(deletedVmLk)

                ' When removing the entry leaves the filtered list empty, the current lookup item
                ' is cleared. Otherwise -1 is passed to SetSelectedAsync.
                If LKExamSessionViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKExamSessionViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKExamSessionViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The delete is sent to sync whether or not a lookup collection was given.
            srcuser = Await ExamSessionProxy.DeleteExamSessionToSyncAsync(True, Me.ExamSession)
        End If

    End Function

    ''' <summary>
    ''' Does the same sync as the overload above but never touches a lookup list. When the record is
    ''' neither added, modified nor deleted, no server call is made.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ExamSessionProxy As ExamSessionProxy) As Task
        Dim srcuser As ServerReplyContext
        If ItemModel.WasAddedOrModified Then
            Dim LKExamSessionModelParam As New ExamSessionModel With {
.ExamSession = Me.ExamSession,
.ExamSessionDsc = Me.ExamSessionDsc,
.ExamSessionCode = Me.ExamSessionCode,
.ServiceType = Me.ServiceType,
.StartDate = Me.StartDate,
.EndDate = Me.EndDate,
.AcademicYear = Me.AcademicYear,
.FullDsc = Me.FullDsc,
.Audience = Me.Audience,
.ActivitySection = Me.ActivitySection,
.ActivityLevel = Me.ActivityLevel,
.MinimumRequirements = Me.MinimumRequirements,
.Instructions = Me.Instructions,
.LedgerCode = Me.LedgerCode,
.ExamSessionStatus = Me.ExamSessionStatus,
.ExamBoard = Me.ExamBoard,
.VATCode = Me.VATCode,
.AdditionalInformationForm = Me.AdditionalInformationForm,
.OpenDate = Me.OpenDate,
.CloseDate = Me.CloseDate,
.RequestSubject = Me.RequestSubject,
.RequestGrade = Me.RequestGrade,
.RequestTimeSlot = Me.RequestTimeSlot,
.RequestUnavailableDates = Me.RequestUnavailableDates,
.RequestTeacherPermission = Me.RequestTeacherPermission,
.RequestPrerequisite = Me.RequestPrerequisite,
.PrerequisiteQuestion = Me.PrerequisiteQuestion,
.RequestPrerequisiteDate = Me.RequestPrerequisiteDate,
.ImageExists = Me.ImageExists,
.Tags = Me.Tags,
.RequestTeacherText = Me.RequestTeacherText,
.CertificateOffered = Me.CertificateOffered,
.CertificateCost = Me.CertificateCost,
.Archive = Me.Archive
}


            srcuser = Await ExamSessionProxy.UpdateExamSessionToSyncAsync(True, LKExamSessionModelParam)
        ElseIf ItemModel.WasDeleted Then
            srcuser = Await ExamSessionProxy.DeleteExamSessionToSyncAsync(True, Me.ExamSession)
        End If

    End Function
#End Region


End Class
