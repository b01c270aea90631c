' Loads a resource's lookup row and saves a resource record, then mirrors the saved record into a
' sync store and keeps any on-screen resource lookup list in step. Save checks OKToSave, runs the
' before-update hook and sends the item model through a ResourceProxy when it has pending changes.
' After the after-update hook it calls UpdateLKData with that same proxy and the console's lookup
' collection, if that collection is a resource one. UpdateLKData reads the item's added, modified
' or deleted state, so Save calls it before AcceptAllChanges.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ResourceViewModel
    Inherits RecordCardBaseViewModel(Of ResourceModel)

#Region "LK Methods"

    ''' <summary>
    ''' When LKViewModel is already set, a new ServerReplyContext is returned without contacting the
    ''' server, so the lookup row and lookups load at most once while it stays set.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        If Me.LKViewModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        Using sp As New ResourceProxy
            Dim lkcrc As ServerLKModelReplyContext(Of LKResourceModel) = Await sp.ResourceLookupItemAsync(Me.ID, False)
            If lkcrc.Success = True Then
                ' The returned resource lookup row is kept, and lookups load only after a
                ' successful reply.
                Me.LKViewModel = New LKResourceViewModel With {.LKResourceModel = lkcrc.Model}
                Await Me.LoadLookups
            End If
            ' The reply is returned whether or not it succeeded, so the caller can read the
            ' failure.
            Return lkcrc
        End Using
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' When OKToSave fails, no screen update is started and its reply is returned unchanged.
        Dim rc As ServerReplyContext = Me.OKToSave

        If rc.Success Then
            ' Paired with EndScreenUpdate below, which runs whenever OKToSave passed, even when a
            ' hook or the server update fails.
            Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)

            rc = Await Me.BeforeUpdateUserCode

            If rc.Success Then
                ' This proxy instance is also passed to UpdateLKData, so the record update and the
                ' sync write go through the same proxy.
                Dim sp As New ResourceProxy

                ' With no pending add, change or delete, no server call is made and rc stays the
                ' reply from BeforeUpdateUserCode.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages is raised before the call and UpdateProgress after it, so each
                    ' server update counts as one stage of progress.
                    Me.UpdateStages += 1
                    rc = Await sp.UpdateResourceAsync(Me.ItemModel, False)

                    Me.UpdateProgress += 1

                    If rc.Success Then

                        Dim vmCollection As LKResourceViewModelCollection = Nothing
                        ' The lookup collection is used only when the console currently shows
                        ' resource lookups; otherwise it stays Nothing and UpdateLKData leaves
                        ' list maintenance out.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKResourceViewModelCollection Then
                            vmCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        rc = Await Me.AfterUpdateUserCode()

                        If rc.Success Then
                            Modified = False

                            ' Runs while the item's added, modified or deleted state is still the
                            ' one just saved, which UpdateLKData branches on.
                            Await Me.UpdateLKData(sp, vmCollection)

                            If vmCollection IsNot Nothing Then
                                vmCollection.RefreshLookupList()
                            End If

                            ' Raised so bindings re-read LKViewModel after the lookup data has
                            ' been refreshed.
                            Me.RaisePropertyChanged("LKViewModel")

                            Me.ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If

            End If

            Me.EndScreenUpdate()

        End If

        Return rc
    End Function

    ''' <summary>
    ''' Adds and modifications write every field to the sync store and then update the lookup list
    ''' from a freshly fetched lookup row; deletions remove the matching list entry and then delete
    ''' the sync record.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(ResourceProxy As ResourceProxy, LKResourceViewModelCollection As LKResourceViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim lkm As New syncResourceModel

            lkm.ResourceID = Me.ResourceID
            lkm.ResourceDsc = Me.ResourceDsc
            lkm.RefID = Me.RefID
            lkm.Barcode = Me.Barcode
            lkm.PurchaseDate = Me.PurchaseDate
            lkm.Model = Me.Model
            lkm.Make = Me.Make
            lkm.CurrentValue = Me.CurrentValue
            lkm.DisposedOfReason = Me.DisposedOfReason
            lkm.DisposedOfDate = Me.DisposedOfDate
            lkm.Notes = Me.Notes
            lkm.ResourceStatus = Me.ResourceStatus.Value
            lkm.OriginalValue = Me.OriginalValue
            lkm.Supplier = Me.Supplier
            lkm.OrderNo = Me.OrderNo
            lkm.SuppliersInvoiceNo = Me.SuppliersInvoiceNo
            lkm.ResourceFunction = Me.ResourceFunction
            lkm.InsuranceValue = Me.InsuranceValue
            lkm.InsuranceRef = Me.InsuranceRef
            lkm.Owner = Me.Owner
            lkm.Variation = Me.Variation
            lkm.LocationSection = Me.LocationSection
            lkm.DateLastTested = Me.DateLastTested
            lkm.DateLastStockTake = Me.DateLastStockTake
            lkm.ResourceGroup = Me.ResourceGroup
            lkm.ResourceType = Me.ResourceType
            lkm.ResourceLocation = Me.ResourceLocation
            lkm.Quantity = Me.Quantity
            lkm.QuantityOut = Me.QuantityOut
            lkm.Accessories = Me.Accessories
            lkm.Archive = Me.Archive

            ' The sync copy is written before the lookup row is fetched, and the list entry takes
            ' the model returned by the server rather than one built from local values.
            Await ResourceProxy.UpdateResourceToSyncAsync(True, lkm, False)
            If LKResourceViewModelCollection IsNot Nothing Then
                Dim lkrc = Await ResourceProxy.ResourceLookupItemAsync(Me.ResourceID, False)
                If lkrc.Success = True Then
                    If lkrc.Model IsNot Nothing Then
                        Dim LKResourceModel = lkrc.Model
                        ' A new item's lookup view model is appended to the list; for a changed
                        ' item the entry with the same ID has its model replaced, and when no
                        ' entry matches, the list is left unchanged.
                        If Me.ItemModel.WasAdded Then
                            If LKResourceViewModelCollection.vmLK IsNot Nothing Then
                                LKResourceViewModelCollection.vmLK.Add(New LKResourceViewModel With {.LKResourceModel = LKResourceModel})
                            End If
                        ElseIf LKResourceViewModelCollection.vmLK IsNot Nothing Then
                            Dim vmlk = LKResourceViewModelCollection.vmLK.Where(Function(x) x.ID = Me.ResourceID).FirstOrDefault
                            If vmlk IsNot Nothing Then
                                vmlk.LKResourceModel = LKResourceModel
                            End If
                        End If
                    End If
                End If
            End If
        Else
            If Me.ItemModel.WasDeleted Then


                Dim vmlk As LKResourceViewModel = Nothing
                ' The list entry is removed only when a collection and its list exist, but the
                ' sync delete below is sent in every deleted case.
                If LKResourceViewModelCollection IsNot Nothing AndAlso LKResourceViewModelCollection.vmLK IsNot Nothing Then


                    vmlk = LKResourceViewModelCollection.vmLK.Where(Function(x) x.ID = Me.ResourceID).FirstOrDefault
                    If vmlk IsNot Nothing Then
                        Dim lkm As LKResourceModel = vmlk.LKResourceModel
                        LKResourceViewModelCollection.vmLK.Remove(vmlk)
                    End If
                End If
                Await ResourceProxy.DeleteResourceToSyncAsync(True, Me.ResourceID, False)

            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the same sync update or delete as the overload above but touches no lookup list, for
    ''' callers that have none.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(ResourceProxy As ResourceProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then
            Dim lkm As New syncResourceModel

            lkm.ResourceID = Me.ResourceID
            lkm.ResourceDsc = Me.ResourceDsc
            lkm.RefID = Me.RefID
            lkm.Barcode = Me.Barcode
            lkm.PurchaseDate = Me.PurchaseDate
            lkm.Model = Me.Model
            lkm.Make = Me.Make
            lkm.CurrentValue = Me.CurrentValue
            lkm.DisposedOfReason = Me.DisposedOfReason
            lkm.DisposedOfDate = Me.DisposedOfDate
            lkm.Notes = Me.Notes
            lkm.ResourceStatus = Me.ResourceStatus.Value
            lkm.OriginalValue = Me.OriginalValue
            lkm.Supplier = Me.Supplier
            lkm.OrderNo = Me.OrderNo
            lkm.SuppliersInvoiceNo = Me.SuppliersInvoiceNo
            lkm.ResourceFunction = Me.ResourceFunction
            lkm.InsuranceValue = Me.InsuranceValue
            lkm.InsuranceRef = Me.InsuranceRef
            lkm.Owner = Me.Owner
            lkm.Variation = Me.Variation
            lkm.LocationSection = Me.LocationSection
            lkm.DateLastTested = Me.DateLastTested
            lkm.DateLastStockTake = Me.DateLastStockTake
            lkm.ResourceGroup = Me.ResourceGroup
            lkm.ResourceType = Me.ResourceType
            lkm.ResourceLocation = Me.ResourceLocation
            lkm.Quantity = Me.Quantity
            lkm.QuantityOut = Me.QuantityOut
            lkm.Accessories = Me.Accessories
            lkm.Archive = Me.Archive

            Await ResourceProxy.UpdateResourceToSyncAsync(True, lkm, False)

        Else
            If Me.ItemModel.WasDeleted Then

                Await ResourceProxy.DeleteResourceToSyncAsync(True, Me.ResourceID, False)

            End If
        End If

    End Function

#End Region

End Class
