' Saves a hire view model through user-code hooks and the hire proxy, copies the saved record to a
' sync database, and loads lookup items on demand. SaveDataAsync runs the before-update hook, then
' the proxy update, then the after-update hook. It stops at the first reply that is not
' successful. Only a fully successful save clears Modified and triggers
' SynchronizeWithSyncDatabaseUserCodeAsync, which sends either an update or a delete depending on
' the item model's state. The Booker lookup is cached in m_Booker_BookerLK and reloaded only when
' the cached ID differs from Booker.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class HireViewModel

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim Result As ServerReplyContext

        ' Result is replaced at each step, so the caller gets the reply of whichever step failed
        ' first, or the after-update reply when all three succeed.
        Result = Await Me.BeforeUpdateUserCodeAsync()

        If (Result.Success) Then

            ' The same proxy instance is used for the update and then passed to the sync call
            ' below.
            Dim objHireProxy As New HireProxy(Me.UseMaster, False)

            Result = Await objHireProxy.UpdateHireModelAsync(Me.ItemModel)

            If (Result.Success) Then
                Result = Await Me.AfterUpdateUserCodeAsync()

                If (Result.Success) Then
                    ' Modified is cleared before the sync runs, so an exception thrown by the sync
                    ' still propagates out of SaveDataAsync but leaves the model unmodified. The
                    ' sync's outcome never changes Result.
                    Me.Modified = False
                    Await SynchronizeWithSyncDatabaseUserCodeAsync(objHireProxy, Me)
                End If
            End If
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Because this is Shared, the proxy and view model arrive as arguments. The added-or-modified
    ''' test is checked first, so a model reporting both states is synced as an update. A model in
    ''' neither state sends nothing.
    ''' </summary>
    Public Shared Shadows Async Function SynchronizeWithSyncDatabaseUserCodeAsync(objHireProxy As HireProxy, Changes As HireViewModel) As Task

        If (Changes.ItemModel.WasAddedOrModified()) Then

            ' Every field is read from the view model's own properties into a fresh HireModel, so
            ' the sync copy carries the values the view model exposes at this moment.
            Dim objHireModel As New HireModel With
            {
                .HireID = Changes.HireID,
                .ApplicationDateTime = Changes.ApplicationDateTime,
                .OfferDate = Changes.OfferDate,
                .StartDate = Changes.StartDate,
                .FinishDate = Changes.FinishDate,
                .ServiceType = Changes.ServiceType,
                .Notes = Changes.Notes,
                .PupilID = Changes.PupilID,
                .AdditionalInformationForm = Changes.AdditionalInformationForm,
                .AdditionalInformationXML = Changes.AdditionalInformationXML,
                .ResourceGroup = Changes.ResourceGroup,
                .ResourceType = Changes.ResourceType,
                .Quantity = Changes.Quantity,
                .Booker = Changes.Booker,
                .Debtor = Changes.Debtor,
                .ActivityRate = Changes.ActivityRate,
                .LedgerCode = Changes.LedgerCode,
                .VATCode = Changes.VATCode,
                .VATRate = Changes.VATRate,
                .Fee = Changes.Fee,
                .Remission = Changes.Remission,
                .RemissionAmt = Changes.RemissionAmt,
                .Bursary1 = Changes.Bursary1,
                .Bursary2 = Changes.Bursary2,
                .Bursary1Amt = Changes.Bursary1Amt,
                .Bursary2Amt = Changes.Bursary2Amt,
                .Subsidy = Changes.Subsidy,
                .SubsidyAmt = Changes.SubsidyAmt,
                .DiscountDsc = Changes.DiscountDsc,
                .Discount = Changes.Discount,
                .SiblingDiscountType = Changes.SiblingDiscountType,
                .SiblingDiscountValue = Changes.SiblingDiscountValue,
                .SiblingDiscount = Changes.SiblingDiscount,
                .MultiDiscountType = Changes.MultiDiscountType,
                .MultiDiscountValue = Changes.MultiDiscountValue,
                .MultiDiscount = Changes.MultiDiscount,
                .GoodsValue = Changes.GoodsValue,
                .VATValue = Changes.VATValue,
                .Narrative = Changes.Narrative,
                .Status = Changes.Status,
                .Tags = Changes.Tags,
                .LinkedHire = Changes.LinkedHire,
                .ResourcesAssigned = Changes.ResourcesAssigned,
                .TransferedFrom = Changes.TransferedFrom,
                .AcademicYear = Changes.AcademicYear,
                .AcceptedDate = Changes.AcceptedDate,
                .ProgressedFrom = Changes.ProgressedFrom,
                .ProgressedNotification = Changes.ProgressedNotification,
                .LeaveRequestNotificationDate = Changes.LeaveRequestNotificationDate,
                .LeaveRequestDate = Changes.LeaveRequestDate,
                .LeaveRequestInfo = Changes.LeaveRequestInfo,
                .LeaveReasonInfo = Changes.LeaveReasonInfo,
                .LeaveReason = Changes.LeaveReason,
                .Term1InvoiceLineID = Changes.Term1InvoiceLineID,
                .Term2InvoiceLineID = Changes.Term2InvoiceLineID,
                .Term3InvoiceLineID = Changes.Term3InvoiceLineID,
                .Term4InvoiceLineID = Changes.Term4InvoiceLineID,
                .Term5InvoiceLineID = Changes.Term5InvoiceLineID,
                .Term6InvoiceLineID = Changes.Term6InvoiceLineID,
                .DeliveryOffered = Changes.DeliveryOffered,
                .DeliveryRequired = Changes.DeliveryRequired,
                .DeliveryAmt = Changes.DeliveryAmt,
                .DeliveryVATValue = Changes.DeliveryVATValue,
                .DepositRequired = Changes.DepositRequired,
                .DepositAmt = Changes.DepositAmt
            }

            Await objHireProxy.UpdateHireToSyncAsync(True, objHireModel)

        ElseIf (Changes.ItemModel.WasDeleted()) Then

            ' A delete sends only the HireID, not the field copy built for updates.
            Await objHireProxy.DeleteHireToSyncAsync(True, Changes.HireID)

        End If

    End Function

    ''' <summary>
    ''' The method always returns True. LookupsLoaded is set only after the base lookups finish, so
    ''' an exception from LoadLookupsAsync leaves the flag unchanged.
    ''' </summary>
    Public Async Function LoadLookupDataAsync() As Task(Of Boolean)

        Await MyBase.LoadLookupsAsync()

        Me.LookupsLoaded = True

        Return True

    End Function


    Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task

        ' Booker is nullable. When Booker is Nothing, the lifted comparison with ID is not True,
        ' so an existing cached item is kept.
        If (Me.m_Booker_BookerLK Is Nothing OrElse Me.m_Booker_BookerLK.ID <> Me.Booker) Then

            Dim objServerReply = Await New BookerProxy(Me.UseMaster, False).BookerLookupItemAsync(Me.Booker.Value)

            If (Not objServerReply.Success) Then

                ' On failure the cache is left as it was, so the next call tries the lookup again.
                BaseViewModel.DisplayErrorMessage("Lookup Booker", objServerReply.ErrorContext, Nothing)

            Else

                Me.m_Booker_BookerLK = New LKBookerViewModel With {.LKBookerModel = objServerReply.Model}

                ' Both the lookup property and the display name are raised so bound views refresh.
                ' LookupPopulated is then given the lookup's property name.
                Me.RaisePropertyChanged(NameOf(Me.Booker_BookerLK))
                Me.RaisePropertyChanged(NameOf(Me.Booker_DisplayName))

                Me.LookupPopulated(NameOf(Me.Booker_BookerLK))

            End If

        End If

    End Function

    ''' <summary>
    ''' The Load methods for Booker, Debtor and terms 1 to 3 only delegate to their matching Ensure
    ''' methods.
    ''' </summary>
    Public Async Function LoadBooker_BookerLKAsync() As Task

        Await Me.EnsureBooker_BookerLKLoadedAsync()

    End Function

    Public Async Function LoadDebtor_DebtorLKAsync() As Task

        Await Me.EnsureDebtor_DebtorLKLoadedAsync()

    End Function

    Public Async Function LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync() As Task

        Await Me.EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync()

    End Function

    Public Async Function LoadTerm2InvoiceLineID_DLInvoiceLineLKAsync() As Task

        Await Me.EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync()

    End Function

    Public Async Function LoadTerm3InvoiceLineID_DLInvoiceLineLKAsync() As Task

        Await Me.EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync()

    End Function

    ''' <summary>
    ''' Reads the term 4 invoice line of Term4InvoiceLineID (OnTerm4InvoiceLineIDChanged); with no ID
    ''' there is nothing to read.
    ''' </summary>
    Public Async Function LoadTerm4InvoiceLineID_DLInvoiceLineLKAsync() As Task

        ' Unlike terms 1 to 3, this does not call an Ensure method. It runs the change handler for
        ' Term4InvoiceLineID directly.
        If Me.Term4InvoiceLineID.HasValue Then Await OnTerm4InvoiceLineIDChanged()

    End Function

End Class
