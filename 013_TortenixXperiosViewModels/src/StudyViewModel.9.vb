' Saves a study and then brings the local sync store and the study lookup list in line with the
' saved record. SaveDataAsync runs user-code hooks around the server update. Only when these
' succeed does it call UpdateLKDataAsync, which writes or deletes the study through the proxy's
' sync methods and adds, replaces or removes its lookup entry, and then it repeats the sync for
' each filtered study item. A single ServerReplyContext carries the outcome, and each later step
' is gated on its Success. ItemModel's change flags decide what is written, and AcceptAllChanges
' is called only after the steps that read those flags.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

    ''' <summary>
    ''' Returns the last reply obtained; when ItemModel has no pending change, the result comes from
    ''' the process-level hooks alone.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext

        ' If the pre-process hook fails, nothing is saved and its reply is returned unchanged.
        ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If ServerReplyContext.Success Then
            Dim StudyProxy As StudyProxy

            StudyProxy = New StudyProxy(UseMaster, False)
            ' Α. Βασικο ενημερωμενου 
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                'Κληση πριν απο την αποθηκευση του βασικου αντικειμενου ενημερωμενου.
                ServerReplyContext = Await BeforeUpdateUserCodeAsync()
                UpdateStages += 1

                ' The reply from BeforeUpdateUserCodeAsync is replaced here, so the server update
                ' result alone decides whether the after-update steps run.
                ServerReplyContext = Await StudyProxy.UpdateStudyModelAsync(ItemModel)

                'Ενημερωση progress
                UpdateProgress += 1

                ' On failure the hooks, lookup refresh and AcceptAllChanges are skipped, so
                ' ItemModel keeps its pending changes and Modified stays as it was.
                If ServerReplyContext.Success Then
                    'Κληση μετα την αποθηκευση του βασικου αντικειμενου ενημερωμενου.
                    ServerReplyContext = Await AfterUpdateUserCodeAsync()
                    If ServerReplyContext.Success Then
                        'Δεν εχει αλλαξει πλεον τιποτα.
                        Modified = False

                        'Β. Ενημερωμενου LK STUDY.
                        Dim LKStudyViewModelCollection As LKStudyViewModelCollection = Nothing

                        ' A lookup collection is used only when the console's display container
                        ' currently holds a study lookup collection; otherwise Nothing is passed
                        ' and only the sync store is updated.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKStudyViewModelCollection Then
                            LKStudyViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If

                        Await UpdateLKDataAsync(StudyProxy, LKStudyViewModelCollection)
                        If LKStudyViewModelCollection IsNot Nothing Then
                            LKStudyViewModelCollection.RefreshLookupList() 'VmFilteredList will be refreshed.
                        End If
                        'Γ. Καθε study, update δικα του stydy items.
                        Dim StudyItemViewModel As StudyItemViewModel
                        Dim StudyItemStudyProxy As StudyItemProxy

                        StudyItemStudyProxy = New StudyItemProxy(UseMaster, False)
                        ' Only items in the filtered list sync their records, and an item whose
                        ' ItemModel is Nothing is skipped.
                        For Each StudyItemViewModel In StudyItemViewModelCollection.VmFilteredList

                            If StudyItemViewModel.ItemModel Is Nothing Then
                                Continue For
                            End If

                            Await StudyItemViewModel.UpdateLKDataAsync(StudyItemStudyProxy)
                        Next
                        StudyItemViewModelCollection.RefreshDependantList() 'VmFilteredList will be refreshed.

                        ' Notifies bindings that LKViewModel may have changed after the lookup
                        ' list was edited.
                        RaisePropertyChanged("LKViewModel")
                        'Αποδεχομαι ολες τις αλλαγες.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            ' This check also runs when nothing was modified, so the after-process hook runs
            ' whenever the pre-process hook succeeded and no later step failed.
            If ServerReplyContext.Success Then
                'Κληση μετα την αποθηκευση των παιδιων και παππου του βασικου αντικειμενου ενημερωμενου.
                ServerReplyContext = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return ServerReplyContext
    End Function

    ''' <summary>
    ''' Αλλαγη των LK περιοχων που διαχειριζεται αυτο το hierarchy model.
    ''' Ειναι για local αλλαγες δλδ χωρις αποθηκευση στον server.
    ''' </summary>
    ''' <param name="StudyProxy">DataProxy που χειριζεται το DB ενημερωμενου πανω στον server.</param>
    ''' <param name="LKStudyViewModelCollection">Synchronizer ο οποίος ενημερώνει τα λοήγα μοντελα </param>
    Public Async Function UpdateLKDataAsync(StudyProxy As StudyProxy, LKStudyViewModelCollection As LKStudyViewModelCollection) As Task
        ' Λαμβανει τα δεδομενα που πρεπει να ενημερωθουν
        ' Ενημερωνει ανάλογα τα header και lk models
        If ItemModel.WasAddedOrModified Then
            ' The record sent to the sync store is built from the view model's current property
            ' values rather than taken from ItemModel; Archive is assigned after the initializer.
            Dim StudyModel As StudyModel

            StudyModel = New StudyModel With {.Study = Me.Study,
                                                       .StudyDsc = Me.StudyDsc,
                                                       .StudyCode = Me.StudyCode,
                                                       .ServiceType = Me.ServiceType,
                                                       .StartDate = Me.StartDate,
                                                       .EndDate = Me.EndDate,
                                                       .AcademicYear = Me.AcademicYear,
                                                       .Instructions = Me.Instructions,
                                                       .StudyStatus = Me.StudyStatus,
                                                       .VATCode = Me.VATCode,
                                                       .PaymentDueBy = Me.PaymentDueBy,
                                                       .OfferInstallments = Me.OfferInstallments,
                                                       .Tags = Me.Tags}
            StudyModel.Archive = Me.Archive


            ' Writes the study into the sync store with RecordInSync set to True, before the
            ' lookup list is touched.
            Await StudyProxy.UpdateStudyToSyncAsync(RecordInSync:=True, StudyModel)

            If LKStudyViewModelCollection IsNot Nothing Then
                Dim ServerLKStudyModelContext As ServerLKModelReplyContext(Of LKStudyModel)

                ' Fetches the lookup row for this study key; if the reply fails or carries no
                ' model, the lookup list is left as it was.
                ServerLKStudyModelContext = Await StudyProxy.StudyLookupItemAsync(Study:=Me.Study)
                If ServerLKStudyModelContext.Success Then
                    Dim LKStudyModel As LKStudyModel

                    LKStudyModel = ServerLKStudyModelContext.Model
                    If LKStudyModel IsNot Nothing Then

                        ' A newly added study gets a new lookup entry that also becomes the
                        ' current one. A modified study has its existing entry, matched by ID
                        ' equal to Study, given the fresh lookup model, and if no entry matches,
                        ' nothing changes.
                        If ItemModel.WasAdded Then


                            If LKStudyViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKStudyViewModel As LKStudyViewModel

                                ' Πρεπει να προστεθει νεο






                                LKStudyViewModel = New LKStudyViewModel With {.LKStudyModel = LKStudyModel}
                                LKStudyViewModelCollection.VMLK.Add(LKStudyViewModel)
                                Await LKStudyViewModelCollection.SetCurrentLKViewModelAsync(LKStudyViewModel)
                            End If
                        Else
                            ' Πρεπει να αντικατασταθεί το υπάρχον.
                            If LKStudyViewModelCollection IsNot Nothing Then
                                If LKStudyViewModelCollection.VMLK IsNot Nothing Then
                                    Dim LKStudyViewModel As LKStudyViewModel

                                    LKStudyViewModel = LKStudyViewModelCollection.VMLK.Where(Function(Item) Item.ID = Me.Study).FirstOrDefault
                                    If LKStudyViewModel IsNot Nothing Then

                                        LKStudyViewModel.LKStudyModel = LKStudyModel
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            If LKStudyViewModelCollection IsNot Nothing Then
                Dim LKStudyViewModel As LKStudyViewModel = Nothing

                ' The entry is matched by ID equal to Study and removed only when found.
                LKStudyViewModel = LKStudyViewModelCollection.VMLK.Where(Function(Item) Item.ID = Me.Study).FirstOrDefault

                Dim LKStudyModel As LKStudyModel

                If LKStudyViewModel IsNot Nothing Then
                    LKStudyModel = LKStudyViewModel.LKStudyModel
                    LKStudyViewModelCollection.VMLK.Remove(LKStudyViewModel)
                End If

                ' After the removal, an empty filtered list clears the current lookup item;
                ' otherwise SetSelectedAsync receives -1 instead of another entry being chosen.
                If LKStudyViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKStudyViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKStudyViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The sync-store delete comes after the lookup update and also runs when no lookup
            ' collection was passed.
            Await StudyProxy.DeleteStudyToSyncAsync(RecordInSync:=True, Study:=Me.Study)
        End If
    End Function

    ''' <summary>
    ''' Αλλαγη των LK περιοχων που διαχειριζεται αυτο το hierarchy model.
    ''' Ειναι για αποθηκευμένες αλλαγες δλδ χωρις αποθηκευση στον server.
    ''' </summary>
    ''' <param name="StudyProxy">DataProxy που χειριζεται το DB ενημερωμενου πανω στον server.</param>
    Public Async Function UpdateLKDataAsync(StudyProxy As StudyProxy) As Task
        ' Overload without a lookup collection: it performs only the sync-store write or delete,
        ' and it does nothing when ItemModel was neither added, modified nor deleted.
        If ItemModel.WasAddedOrModified Then
            Dim StudyModel As StudyModel

            ' Same field-by-field copy as the other overload, so a property added to the study has
            ' to be copied in both places.
            StudyModel = New StudyModel With {.Study = Me.Study,
                                           .StudyDsc = Me.StudyDsc,
                                           .StudyCode = Me.StudyCode,
                                           .ServiceType = Me.ServiceType,
                                           .StartDate = Me.StartDate,
                                           .EndDate = Me.EndDate,
                                           .AcademicYear = Me.AcademicYear,
                                           .Instructions = Me.Instructions,
                                           .StudyStatus = Me.StudyStatus,
                                           .VATCode = Me.VATCode,
                                           .PaymentDueBy = Me.PaymentDueBy,
                                           .OfferInstallments = Me.OfferInstallments,
                                           .Tags = Me.Tags}

            StudyModel.Archive = Me.Archive
            Await StudyProxy.UpdateStudyToSyncAsync(RecordInSync:=True, StudyModel)
        ElseIf ItemModel.WasDeleted Then
            ' Deletion needs only the study key, passed positionally here.
            Await StudyProxy.DeleteStudyToSyncAsync(RecordInSync:=True, Me.Study)
        End If
    End Function
End Class
