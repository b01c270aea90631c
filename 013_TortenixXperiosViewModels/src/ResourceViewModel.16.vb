' Saves a resource record and keeps the console's resource lookup list in step with it.
' SaveDataAsync runs a before-process hook, then, only if the item has pending changes, a
' before-update hook, the proxy update and an after-update hook. After a successful save it clears
' Modified and calls UpdateLKDataAsync with the console's lookup collection. That call writes a
' sync copy and adds, replaces or removes the matching lookup entry. The order is refresh the
' list, raise LKViewModel, then accept the model's changes; the after-process hook runs last.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel

    Implements IActivityServiceViewModel

#Region " Save Record Methods "

    ''' <summary>
    ''' Save the current record
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Declarations
        Dim SRC As ServerReplyContext
        ' A new proxy is built for each save from UseMaster, and the same instance is passed to
        ' UpdateLKDataAsync, so the sync writes go through it too.
        Dim ResourceProxy As ResourceProxy
        ' Stays Nothing unless the console's lookup collection is a resource collection; in that
        ' case UpdateLKDataAsync only writes the sync copy.
        Dim RVMLKVMC As LKResourceViewModelCollection

        ' Initialise
        SRC = Await BeforeUpdateProcessUserCodeAsync()

        ' If the before-process hook fails, nothing is saved and its reply is returned unchanged.
        If SRC.Success = True Then

            ' Create new instance of resource proxy
            ResourceProxy = New ResourceProxy(UseMaster, False)

            ' ** BeforeUpdateUserCodeAsync
            If ItemModel.IsAddedOrModifiedOrDeleted = True Then
                ' Reached only when ItemModel has an added, modified or deleted state; with
                ' nothing pending, flow goes straight to the after-process hook below.
                SRC = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is raised here, while the steps that follow raise UpdateProgress
                ' instead.
                UpdateStages += 1

                ' Make changes
                SRC = Await ResourceProxy.UpdateResourceModelAsync(ItemModel)
                ' UpdateProgress goes up once after the proxy update and once more after the
                ' after-update hook, so a full save adds 2.
                UpdateProgress += 1

                ' A failed proxy update skips the after-update hook and the lookup work, and its
                ' failure reply also blocks the after-process hook.
                If SRC.Success = True Then
                    ' AfterUpdateUserCodeAsync
                    SRC = Await AfterUpdateUserCodeAsync()
                    ' This progress step counts even when the hook fails.
                    UpdateProgress += 1
                    ' Only a fully successful save clears Modified and touches the lookup list.
                    If SRC.Success = True Then
                        ' Update acceptance state of data properties
                        Modified = False
                        ' Refresh the lookup collection
                        RVMLKVMC = Nothing
                        ' The type test keeps a lookup collection of another kind from being used
                        ' as the resource collection.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKResourceViewModelCollection Then
                            ' Both the type test and this assignment read the collection from the
                            ' console's display container.
                            RVMLKVMC = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        ' This runs before AcceptAllChanges, while ItemModel still reports the
                        ' added, modified or deleted state that this method branches on.
                        Await UpdateLKDataAsync(ResourceProxy, RVMLKVMC)
                        ' The refresh happens only when a resource collection was found, after its
                        ' entries were added, replaced or removed.
                        If RVMLKVMC IsNot Nothing Then RVMLKVMC.RefreshLookupList()
                        ' LKViewModel is raised after the list refresh, so bound views read the
                        ' updated selection.
                        RaisePropertyChanged(NameOf(LKViewModel))
                        ' Update acceptance state of data properties
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' Runs both after a save and when there was nothing to save, but only while SRC still
            ' shows success.
            If SRC.Success = True Then SRC = Await AfterUpdateProcessUserCodeAsync()

        End If

        ' Return success
        Return SRC

    End Function

    ''' <summary>
    ''' Branches on ItemModel state. An added or modified record is copied to a sync store, and its
    ''' lookup entry is re-fetched by ResourceID and added or replaced. A deleted record has its
    ''' lookup entry removed and the selection reset before the sync delete.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ResourceProxy As ResourceProxy, LKResourceViewModelCollection As LKResourceViewModelCollection) As Task

        ' Declarations
        Dim SRV As ServerLKModelReplyContext(Of LKResourceModel)
        ' A fresh ResourceModel built from this view model's current property values, not
        ' ItemModel itself, is what goes to the sync store.
        Dim RM As ResourceModel
        ' Holds the new lookup entry created for a record that was just added.
        Dim LKJVM As LKResourceViewModel
        ' Holds the existing lookup entry that is found by ID for a modified record.
        Dim RLKVM As LKResourceViewModel

        ' Check state of data
        If ItemModel.WasAddedOrModified = True Then

            ' Copy record
            RM = New ResourceModel With {
                .ResourceID = ResourceID,
                .ResourceDsc = ResourceDsc,
                .RefID = RefID,
                .Barcode = Barcode,
                .PurchaseDate = PurchaseDate,
                .Model = Model,
                .Make = Make,
                .CurrentValue = CurrentValue,
                .DisposedOfReason = DisposedOfReason,
                .DisposedOfDate = DisposedOfDate,
                .Notes = Notes,
                .ResourceStatus = ResourceStatus,
                .OriginalValue = OriginalValue,
                .Supplier = Supplier,
                .OrderNo = OrderNo,
                .SuppliersInvoiceNo = SuppliersInvoiceNo,
                .InsuranceValue = InsuranceValue,
                .InsuranceRef = InsuranceRef,
                .Owner = Owner,
                .Variation = Variation,
                .DateLastTested = DateLastTested,
                .DateLastStockTake = DateLastStockTake,
                .ResourceGroup = ResourceGroup,
                .ResourceType = ResourceType,
                .ResourceLocation = ResourceLocation,
                .LocationSection = LocationSection,
                .TeacherID = TeacherID,
                .SchoolID = SchoolID,
                .Quantity = Quantity,
                .QuantityOut = QuantityOut,
                .Accessories = Accessories,
                .ActivityRate = ActivityRate,
                .AvailableForHire = AvailableForHire,
                .AvailableForSale = AvailableForSale,
                .Archive = Archive
            }

            ' Write copy of record data to database tables
            Await ResourceProxy.UpdateResourceToSyncAsync(True, RM)

            ' Update LK records
            If LKResourceViewModelCollection IsNot Nothing Then

                ' Retrieve current lookup data based on ID of record
                SRV = Await ResourceProxy.ResourceLookupItemAsync(ResourceID)

                ' Check success of results
                If SRV.Success = True Then

                    ' A successful reply with no model leaves the collection unchanged, as does a
                    ' failed reply.
                    If SRV.Model IsNot Nothing Then

                        ' Was added ?
                        If ItemModel.WasAdded = True Then

                            ' Double check
                            If LKResourceViewModelCollection.VMLK IsNot Nothing Then

                                ' Create local lookup view model
                                LKJVM = New LKResourceViewModel With {.LKResourceModel = SRV.Model}

                                ' Add new record
                                LKResourceViewModelCollection.VMLK.Add(LKJVM)

                                ' Set selected record
                                Await LKResourceViewModelCollection.SetCurrentLKViewModelAsync(LKJVM)

                            End If

                        Else

                            ' Double check
                            If LKResourceViewModelCollection IsNot Nothing Then
                                ' Entries are matched on ID equal to ResourceID. FirstOrDefault
                                ' takes the first match, so if two entries shared an ID only the
                                ' first would be replaced.
                                If LKResourceViewModelCollection.VMLK IsNot Nothing Then

                                    ' Retrieve view model
                                    RLKVM = LKResourceViewModelCollection.VMLK.Where(Function(x) x.ID = ResourceID).FirstOrDefault
                                    ' A record with no entry in VMLK is not added here; an entry
                                    ' is only updated in place by swapping its LKResourceModel.
                                    If RLKVM IsNot Nothing Then

                                        ' Update existing record
                                        RLKVM.LKResourceModel = SRV.Model

                                    End If

                                End If
                            End If

                        End If

                    End If

                End If

            End If

        ElseIf ItemModel.WasDeleted = True Then

            ' Declarations
            Dim RcrdRLKJVM As LKResourceViewModel = Nothing

            ' Update LK records
            If LKResourceViewModelCollection IsNot Nothing Then

                ' Find lookup record
                RcrdRLKJVM = LKResourceViewModelCollection.VMLK.Where(Function(x) x.ID = ResourceID).FirstOrDefault
                ' The entry is removed from VMLK, but the emptiness test below reads VMFilteredLK.
                ' An empty count clears the current item; otherwise SetSelectedAsync is called
                ' with -1. The sync delete is only issued after this selection update.
                Dim RcrdLKRM As LKResourceModel = RcrdRLKJVM.LKResourceModel
                ' Remove lookup item
                LKResourceViewModelCollection.VMLK.Remove(RcrdRLKJVM)

                ' Check if last record was removed
                If LKResourceViewModelCollection.VMFilteredLK.Count = 0 Then

                    ' Set current lookup item
                    Await LKResourceViewModelCollection.SetCurrentLKViewModelAsync(Nothing)

                Else

                    ' Use the first item in the array
                    Await LKResourceViewModelCollection.SetSelectedAsync(-1)

                End If

            End If

            ' Delete record
            Await ResourceProxy.DeleteResourceToSyncAsync(True, ResourceID)

        End If

    End Function

#End Region

#Region " Permanent Delete Methods "


    ''' <summary>
    ''' Does the same sync write or sync delete as the two-argument overload, but never fetches,
    ''' adds, replaces or removes a lookup entry. A record in neither state causes no call at all.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ResourceProxy As ResourceProxy) As Task

        ' Check state of data
        If ItemModel.WasAddedOrModified = True Then

            ' Copy record
            Dim RM = New ResourceModel With {
                .ResourceID = ResourceID,
                .ResourceDsc = ResourceDsc,
                .RefID = RefID,
                .Barcode = Barcode,
                .PurchaseDate = PurchaseDate,
                .Model = Model,
                .Make = Make,
                .CurrentValue = CurrentValue,
                .DisposedOfReason = DisposedOfReason,
                .DisposedOfDate = DisposedOfDate,
                .Notes = Notes,
                .ResourceStatus = ResourceStatus,
                .OriginalValue = OriginalValue,
                .Supplier = Supplier,
                .OrderNo = OrderNo,
                .SuppliersInvoiceNo = SuppliersInvoiceNo,
                .InsuranceValue = InsuranceValue,
                .InsuranceRef = InsuranceRef,
                .Owner = Owner,
                .Variation = Variation,
                .DateLastTested = DateLastTested,
                .DateLastStockTake = DateLastStockTake,
                .ResourceGroup = ResourceGroup,
                .ResourceType = ResourceType,
                .ResourceLocation = ResourceLocation,
                .LocationSection = LocationSection,
                .TeacherID = TeacherID,
                .SchoolID = SchoolID,
                .Quantity = Quantity,
                .QuantityOut = QuantityOut,
                .Accessories = Accessories,
                .ActivityRate = ActivityRate,
                .AvailableForHire = AvailableForHire,
                .AvailableForSale = AvailableForSale,
                .Archive = Archive
            }

            ' Write copy of record data to database tables
            Await ResourceProxy.UpdateResourceToSyncAsync(True, RM)

        ElseIf ItemModel.WasDeleted = True Then

            ' Delete record
            Await ResourceProxy.DeleteResourceToSyncAsync(True, ResourceID)

        End If

    End Function

#End Region

End Class
