' Saves one discount code item through its data proxy, then keeps a synchronised copy and an
' in-memory lookup list in step with that save. SaveDataAsync calls the user-code hooks around the
' single proxy update in a fixed order. The before-process hook gates all later steps. A
' successful update gates the after-update hook, and that hook gates the lookup refresh. The
' lookup work reads the item model's added, modified and deleted flags, so UpdateLKDataAsync runs
' before AcceptAllChanges. The second UpdateLKDataAsync overload does only the sync step, for
' callers without a lookup collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.XperiosConstants
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiscountCodeViewModel

#Region "Update"

    ''' <summary>
    ''' Returns the last reply obtained. When the model has no added, modified or deleted changes,
    ''' only the two process hooks run and the proxy is never asked to update.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReply = Await BeforeUpdateProcessUserCodeAsync()
        If ServerReply.Success Then
            Dim DiscountCodeProxy As New DiscountCodeProxy(UseMaster, False)
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ServerReply = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages grows by one before the proxy call and UpdateProgress by one after
                ' it, matching the single update performed here.
                UpdateStages += 1
                ServerReply = Await DiscountCodeProxy.UpdateDiscountCodeModelAsync(ItemModel)
                UpdateProgress += 1
                If ServerReply.Success Then
                    ServerReply = Await AfterUpdateUserCodeAsync()
                    If ServerReply.Success Then
                        Modified = False
                        ' TryCast yields Nothing when the console's current lookup collection is
                        ' not a discount code collection; UpdateLKDataAsync and the refresh then
                        ' leave the list alone.
                        Dim CurrentLKViewModelCollection = TryCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKDiscountCodeViewModelCollection)
                        Await UpdateLKDataAsync(DiscountCodeProxy, CurrentLKViewModelCollection)
                        If CurrentLKViewModelCollection IsNot Nothing Then
                            CurrentLKViewModelCollection.RefreshLookupList()
                        End If
                        RaisePropertyChanged(NameOf(LKViewModel))
                        ' Comes after UpdateLKDataAsync, which reads WasAddedOrModified, WasAdded
                        ' and WasDeleted on the model to choose its branch.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' Also reached when nothing changed, since ServerReply then still holds the
            ' before-process hook's successful reply.
            If ServerReply.Success Then
                ServerReply = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Pushes the saved values to the sync store and mirrors the change into the given lookup
    ''' collection, which may be Nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DiscountCodeProxy As DiscountCodeProxy,
                                         LKDiscountCodeViewModelCollection As LKDiscountCodeViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            ' Builds a fresh model from the view model's current property values, so the sync call
            ' receives a separate snapshot rather than ItemModel itself.
            Dim NewOrModifedDiscountCodeModel = New Tortenix.Xperios.Models.DiscountCodeModel With {
                   .DiscountCodeID = DiscountCodeID,
                    .DiscountCode = DiscountCode,
                    .DiscountCodeDsc = DiscountCodeDsc,
                    .DiscountCodeType = DiscountCodeType,
                    .DiscountCodeValue = DiscountCodeValue,
                    .NoOfUses = NoOfUses,
                    .NoUsed = NoUsed,
                    .Email = Email,
                    .ServiceType = ServiceType,
                    .ActivitySection = ActivitySection,
                    .ActivityLevel = ActivityLevel,
                    .Audition = Audition,
                    .ExamSession = ExamSession,
                    .EventID = EventID
                    }
            NewOrModifedDiscountCodeModel.Archive = Archive
            Await DiscountCodeProxy.UpdateDiscountCodeToSyncAsync(True, NewOrModifedDiscountCodeModel)
            If LKDiscountCodeViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again by ID from the proxy, so the list holds the
                ' server's lookup form of the record rather than the edited fields.
                Dim LKModelReply = Await DiscountCodeProxy.DiscountCodeLookupItemAsync(DiscountCodeID)
                If LKModelReply.Success AndAlso LKModelReply.Model IsNot Nothing Then
                    Dim LKModel = LKModelReply.Model
                    ' A new record gets a new row that is appended and made current. A modified
                    ' record has its existing row, matched by DiscountCodeID, given the fetched
                    ' model in place. An ID with no matching row is ignored.
                    If ItemModel.WasAdded Then
                        If LKDiscountCodeViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewVMLK As New LKDiscountCodeViewModel With {.LKDiscountCodeModel = LKModel}
                            LKDiscountCodeViewModelCollection.VMLK.Add(NewVMLK)
                            Await LKDiscountCodeViewModelCollection.SetCurrentLKViewModelAsync(NewVMLK)
                        End If
                    Else
                        If LKDiscountCodeViewModelCollection IsNot Nothing AndAlso LKDiscountCodeViewModelCollection.VMLK IsNot Nothing Then
                            Dim VMLK = LKDiscountCodeViewModelCollection.VMLK.Where(Function(Row) Row.LKDiscountCodeModel.DiscountCodeID = DiscountCodeID).FirstOrDefault
                            If VMLK IsNot Nothing Then
                                VMLK.LKDiscountCodeModel = LKModel
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim VMLK As LKDiscountCodeViewModel = Nothing
            If LKDiscountCodeViewModelCollection IsNot Nothing Then
                VMLK = LKDiscountCodeViewModelCollection.VMLK.Where(Function(Row) Row.LKDiscountCodeModel.DiscountCodeID = DiscountCodeID).FirstOrDefault
                Dim DeletedLKModel = If(VMLK Is Nothing, Nothing, VMLK.LKDiscountCodeModel)
                LKDiscountCodeViewModelCollection.VMLK.Remove(VMLK)
                ' After the row is removed, an empty filtered view clears the current lookup item;
                ' otherwise SetSelectedAsync is passed -1.
                If LKDiscountCodeViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKDiscountCodeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKDiscountCodeViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync deletion by ID runs after the list update, and also runs when no lookup
            ' collection was supplied.
            Await DiscountCodeProxy.DeleteDiscountCodeToSyncAsync(True, DiscountCodeID)
        End If
    End Function

    ''' <summary>
    ''' Performs the same sync-store update or deletion as the other overload, without touching any
    ''' lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DiscountCodeProxy As DiscountCodeProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim NewOrModifedDiscountCodeModel = New Tortenix.Xperios.Models.DiscountCodeModel With {
                   .DiscountCodeID = DiscountCodeID,
                    .DiscountCode = DiscountCode,
                    .DiscountCodeDsc = DiscountCodeDsc,
                    .DiscountCodeType = DiscountCodeType,
                    .DiscountCodeValue = DiscountCodeValue,
                    .NoOfUses = NoOfUses,
                    .NoUsed = NoUsed,
                    .Email = Email,
                    .ServiceType = ServiceType,
                    .ActivitySection = ActivitySection,
                    .ActivityLevel = ActivityLevel,
                    .Audition = Audition,
                    .ExamSession = ExamSession,
                    .EventID = EventID
                    }
            NewOrModifedDiscountCodeModel.Archive = Archive
            Await DiscountCodeProxy.UpdateDiscountCodeToSyncAsync(True, NewOrModifedDiscountCodeModel)
        ElseIf ItemModel.WasDeleted Then
            Await DiscountCodeProxy.DeleteDiscountCodeToSyncAsync(True, DiscountCodeID)
        End If
    End Function

#End Region

End Class
