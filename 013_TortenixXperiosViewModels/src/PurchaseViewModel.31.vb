' Loads and saves one purchase record for a view model, talking to the server through
' PurchaseProxy. GetItemAsync fetches the purchase into ItemModel, then runs the linked-table and
' after-get hooks. SaveDataAsync runs the before-update hook, the proxy update and the
' after-update hook in that order, and stops at the first reply that reports failure. Only after
' all three succeed does it clear Modified and pass the same proxy to UpdateLKDataAsync, which
' sends a sync update or delete.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before any check, so the mask is kept even when the method returns early.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, a default reply is returned and ItemModel and Modified stay as
        ' they are.
        If Await UpdateRequiredAsync() = False Then

            Return New ServerReplyContext

        End If

        ' Lookups are loaded only when the item has no ParentCollection.
        If Me.ParentCollection Is Nothing Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        End If

        BeforeGetItem()

        Dim GetPurchaseModel As ServerModelReplyContext(Of PurchaseModel) = Await New PurchaseProxy(Me.UseMaster, False).GetPurchaseModelAsync(ID)

        If GetPurchaseModel.Success = True Then

            ' The server can report success with no model. That case becomes a failure whose
            ' ErrorContext names the ID, and ResultInformation is cleared.
            If GetPurchaseModel.Model Is Nothing Then

                GetPurchaseModel.ResultInformation = ""
                GetPurchaseModel.Success = False
                GetPurchaseModel.ErrorContext = New ErrorContext($"Purchase with ID {ID} not found", "", "")

                Return GetPurchaseModel.ToServerReplyContext

            End If

            Me.ItemModel = GetPurchaseModel.Model

            ' The replies from the linked-table and after-get steps are not checked. The caller
            ' always gets the fetch reply.
            Dim LinkedTableResults As ServerReplyContext = Await LoadLinkedTablesAsync()

            Dim GetItemResults As ServerReplyContext = Await AfterGetItemAsync()

            ' Cleared last, so values set during loading and the hooks do not leave the item
            ' marked as changed.
            Me.Modified = False

        End If

        Return GetPurchaseModel.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Finishes at once with an empty reply.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

    End Function


    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are loaded here, so GetItemAsync receives an empty reply from this
        ' step.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Each failed step returns its own reply at once, so Modified stays set and no sync is
        ' sent.
        Dim BeforeUpdateUserCodeResult As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If BeforeUpdateUserCodeResult.Success = False Then

            Return BeforeUpdateUserCodeResult

        End If

        Dim PurchaseProxy As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

        Dim UpdatePurchaseResult As ServerReplyContext = Await PurchaseProxy.UpdatePurchaseModelAsync(Me.ItemModel)

        If UpdatePurchaseResult.Success = False Then

            Return UpdatePurchaseResult

        End If

        Dim AfterUpdateUserCodeResults As ServerReplyContext = Await AfterUpdateUserCodeAsync()

        If AfterUpdateUserCodeResults.Success = False Then

            Return AfterUpdateUserCodeResults

        End If

        Me.Modified = False

        ' The caller gets the update reply, not the outcome of the sync.
        Await UpdateLKDataAsync(PurchaseProxy)

        Return UpdatePurchaseResult

    End Function

    Public Async Function UpdateLKDataAsync(PurchaseProxy As PurchaseProxy) As Task

        ' An added or modified item sends a full copy for sync. A deleted item sends only its ID.
        ' Any other state sends nothing.
        If Me.ItemModel.WasAddedOrModified Then

            ' Built from the view model's own property values instead of passing ItemModel
            ' directly.
            Dim NewPurchaseModel As New PurchaseModel With {.PurchaseID = Me.PurchaseID,
                                            .ApplicationDateTime = Me.ApplicationDateTime,
                                            .OfferDate = Me.OfferDate,
                                            .StartDate = Me.StartDate,
                                            .FinishDate = Me.FinishDate,
                                            .ServiceType = Me.ServiceType,
                                            .Notes = Me.Notes,
                                            .PupilID = Me.PupilID,
                                            .AdditionalInformationForm = Me.AdditionalInformationForm,
                                            .AdditionalInformationXML = Me.AdditionalInformationXML,
                                            .ResourceGroup = Me.ResourceGroup,
                                            .ResourceType = Me.ResourceType,
                                            .Quantity = Me.Quantity,
                                            .Booker = Me.Booker,
                                            .Debtor = Me.Debtor,
                                            .ActivityRate = Me.ActivityRate,
                                            .DiscountDsc = Me.DiscountDsc,
                                            .Discount = Me.Discount,
                                            .VATCode = Me.VATCode,
                                            .Narrative = Me.Narrative,
                                            .Status = Me.Status,
                                            .Tags = Me.Tags,
                                            .AcademicYear = Me.AcademicYear,
                                            .Term1InvoiceLineID = Me.Term1InvoiceLineID,
                                            .Term2InvoiceLineID = Me.Term2InvoiceLineID,
                                            .Term3InvoiceLineID = Me.Term3InvoiceLineID,
                                            .Term4InvoiceLineID = Me.Term4InvoiceLineID,
                                            .Term5InvoiceLineID = Me.Term5InvoiceLineID,
                                            .Term6InvoiceLineID = Me.Term6InvoiceLineID,
                                            .DeliveryOffered = Me.DeliveryOffered,
                                            .DeliveryRequired = Me.DeliveryRequired
                                            }

            Await PurchaseProxy.UpdatePurchaseToSyncAsync(True, NewPurchaseModel)

        ElseIf Me.ItemModel.WasDeleted Then

            ' The delete sync needs only PurchaseID.
            Await PurchaseProxy.DeletePurchaseToSyncAsync(True, Me.PurchaseID)

        End If

    End Function


End Class
