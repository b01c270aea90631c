' Loads, looks up and saves a single study record through StudyProxy, keeping the record in
' ItemModel and a lookup entry in LKViewModel. GetItem and GetLookupItem fetch data; Save sends
' edits to the server. Save runs its steps in a fixed order: OKToSave, BeforeUpdateUserCode,
' UpdateStudyAsync, AfterUpdateUserCode, UpdateLKData, and AcceptAllChanges last. UpdateLKData
' pushes the saved fields to the sync store. It also patches the console's study lookup list,
' choosing an add, a replace or a remove from the model's change flags.
Imports Tortenix.DataProxy
Imports Tortenix.Core.Helper
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Partial Public Class StudyViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.StudyModel)

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check, so it is kept even when no reload happens
        ' and an empty reply is returned.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If UpdateRequired() = False Then Return New ServerReplyContext
        Dim mre = LookupsLoaded
        ' Lookups are reloaded on every fetch that passes the update check, and the result
        ' replaces LookupsLoaded.
        LookupsLoaded = Await LoadLookups()

        BeforeGetItem()
        Dim Proxy = New StudyProxy
        Dim task = Proxy.GetStudyAsync(ID, Me.IncludeDependantsMask, False)

        Dim StudyModel = Await task
        If StudyModel.Success = True Then
            ' A successful reply with no model becomes a failure with a not-found error, so
            ' callers only need to check Success. ItemModel is left as it was in that case.
            If StudyModel.Model Is Nothing Then
                StudyModel.ResultInformation = ""
                StudyModel.Success = False
                StudyModel.ErrorContext = New ErrorContext($"Study with ID {ID} not found", "", "")
                Return StudyModel.ToServerReplyContext()
            End If
            Me.ItemModel = StudyModel.Model
            LoadLinkedTables()
            Me.AfterGetItem()
            ' An empty property name signals that every property changed. Modified is cleared
            ' afterwards so the freshly loaded record starts unedited.
            RaisePropertyChanged("")
            Modified = False
        End If

        Return StudyModel.ToServerReplyContext()

    End Function
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' The study lookup is fetched only once. Later calls return an empty reply.
        If LKViewModel Is Nothing Then
            Using Proxy = New StudyProxy
                Dim task = Proxy.StudyLookupItemAsync(ID, False)
                Dim LKStudy = Await task
                If LKStudy.Success = True Then
                    ' The lookup view model is created only on success. After a failure
                    ' LKViewModel stays Nothing, so a later call tries the fetch again.
                    LKViewModel = New LKStudyViewModel With {.LKStudyModel = LKStudy.Model}
                    Await LoadLookups()
                End If
                Return LKStudy
            End Using
        Else
            Return New ServerReplyContext
        End If

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim ers = OKToSave()
        If ers.Success Then
            StartScreenUpdate("Updating " & DisplayName, 0)
            ers = Await BeforeUpdateUserCode()
            If ers.Success = True Then
                Dim Proxy As New StudyProxy
                ' With nothing added, modified or deleted, no server call is made, and ers keeps
                ' the successful result of BeforeUpdateUserCode.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    'Call the business rules of the parent view model 
                    UpdateStages += 1
                    ers = Await Proxy.UpdateStudyAsync(ItemModel, False)
                    UpdateProgress += 1
                    If ers.Success = True Then
                        Dim LKStudyViewModelCollection As LKStudyViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it holds studies.
                        ' Otherwise it stays Nothing and the lookup refresh steps below are
                        ' skipped.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKStudyViewModelCollection Then
                            LKStudyViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If
                        ers = Await AfterUpdateUserCode()
                        If ers.Success = True Then
                            Modified = False
                            ' This runs before AcceptAllChanges at the end, while the model still
                            ' reports whether it was added, modified or deleted.
                            Await UpdateLKData(Proxy, LKStudyViewModelCollection)
                            If Not (LKStudyViewModelCollection Is Nothing) Then
                                LKStudyViewModelCollection.RefreshLookupList()
                                Dim StudyItemProxy = New StudyItemProxy
                                ' Each dependent item that has a model refreshes its own lookup
                                ' data through one shared StudyItemProxy. The dependent list is
                                ' redrawn after the loop.
                                Using StudyItemEnumerator = StudyItemViewModelCollection.vmFilteredList.GetEnumerator
                                    Do While StudyItemEnumerator.MoveNext()
                                        Dim StudyItemViewModel = StudyItemEnumerator.Current
                                        If Not (StudyItemViewModel.ItemModel Is Nothing) Then
                                            Await StudyItemViewModel.UpdateLKData(StudyItemProxy)
                                        End If
                                    Loop
                                End Using
                                StudyItemViewModelCollection.RefreshDependantList()
                            End If
                            RaisePropertyChanged("LKViewModel")
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If

            End If
            ' EndScreenUpdate pairs with StartScreenUpdate and is reached after any failure
            ' inside, because only the outer OKToSave check can skip both.
            EndScreenUpdate()


        End If
        ' Returns the first failing result along the chain, or the last successful one.
        Return ers
    End Function

    Public Async Function UpdateLKData(StudyProxy As StudyProxy, LKStudyViewModelCollection As LKStudyViewModelCollection) As Task
        ' Added or modified records copy their fields into a sync model; deleted records take the
        ' branch below instead.
        If ItemModel.WasAddedOrModified Then
            Dim syncStudyModel As New syncStudyModel
            syncStudyModel.Study = Study
            syncStudyModel.StudyDsc = StudyDsc
            syncStudyModel.StudyCode = StudyCode
            syncStudyModel.ServiceType = ServiceType
            syncStudyModel.StartDate = StartDate
            syncStudyModel.EndDate = EndDate
            syncStudyModel.Instructions = Instructions
            syncStudyModel.StudyStatus = StudyStatus
            syncStudyModel.VATCode = VATCode
            syncStudyModel.PaymentDueBy = PaymentDueBy
            syncStudyModel.OfferInstallments = OfferInstallments
            syncStudyModel.Archive = Archive

            ' The sync update is sent whether or not a lookup collection was passed. The lookup
            ' entry is then fetched again by the Study key.
            Await StudyProxy.UpdateStudyToSyncAsync(True, syncStudyModel, False)
            If Not (LKStudyViewModelCollection Is Nothing) Then
                Dim LookupReplyCont = Await StudyProxy.StudyLookupItemAsync(Study, False)
                If LookupReplyCont.Success Then
                    If Not (LookupReplyCont.Model Is Nothing) Then
                        Dim LKStudyModel As LKStudyModel = LookupReplyCont.Model
                        ' A new record is appended to the list. An existing entry keeps its view
                        ' model and only has its model replaced.
                        If ItemModel.WasAdded Then
                            If Not (LKStudyViewModelCollection.vmLK Is Nothing) Then
                                LKStudyViewModelCollection.vmLK.Add(New LKStudyViewModel With {.LKStudyModel = LKStudyModel})
                            End If
                        Else
                            Dim LKViewModel = LKStudyViewModelCollection.vmLK.Where(Function(filterItem) filterItem.ID = Study).FirstOrDefault
                            If Not (LKViewModel Is Nothing) Then LKViewModel.LKStudyModel = LKStudyModel

                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' For a deleted record, the matching lookup entry is removed from the list first, and
            ' then the study is deleted from the sync store.
            Dim LKStudyViewModel As LKStudyViewModel = Nothing
            If Not (LKStudyViewModelCollection Is Nothing) Then
                LKStudyViewModel = LKStudyViewModelCollection.vmLK.Where(Function(filterItem) filterItem.ID = Study).FirstOrDefault
                Dim LKStudyModel = LKStudyViewModel.LKStudyModel
                LKStudyViewModelCollection.vmLK.Remove(LKStudyViewModel)
            End If
            Await StudyProxy.DeleteStudyToSyncAsync(True, Study, False)
        End If

    End Function

End Class
