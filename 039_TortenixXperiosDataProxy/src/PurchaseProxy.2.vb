' Each public method fetches a list of PurchaseModel records filtered by one Guid. It passes a
' route and a "Name=guid" query text to the inherited GetModelListAsync, awaits it without needing
' to resume on the caller's context, and returns the reply unchanged. The methods share no state
' of their own, so they can be called in any order.
Imports System.Data.Common
Imports Azure.Storage.Blobs
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class PurchaseProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Each method repeats its filter name as the last route segment and as the query key, so a new
    ''' filter is added by copying one method and changing both names together.
    ''' </summary>
    Public Async Function GetPurchaseModelListByTerm5InvoiceLineIDAsync(
        Term5InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' The parameter text is the key, '=', the Guid in its default 36-character hyphenated
        ' form. Here that is 19 + 36 = 55 characters.
        ' ConfigureAwait(False) is fine because nothing after the await needs the caller's
        ' context.
        Dim Results = Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByTerm5InvoiceLineID", $"Term5InvoiceLineID={Term5InvoiceLineID}").ConfigureAwait(False)

        Return Results

    End Function


    Public Async Function GetPurchaseModelListByTerm6InvoiceLineIDAsync(
        Term6InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' This query text is also 55 characters, because "Term6InvoiceLineID=" is the same 19
        ' characters as the Term5 key.
        Dim Results = Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByTerm6InvoiceLineID", $"Term6InvoiceLineID={Term6InvoiceLineID}").ConfigureAwait(False)

        Return Results

    End Function


    Public Async Function GetPurchaseModelListByAdditionalInformationFormAsync(
        AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' The key plus '=' is 26 characters, so the query text here is 26 + 36 = 62 characters.
        Dim Results = Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByAdditionalInformationForm", $"AdditionalInformationForm={AdditionalInformationForm}").ConfigureAwait(False)

        Return Results

    End Function


    Public Async Function GetPurchaseModelListByPupilIDAsync(
        PupilID As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' "PupilID=" is 8 characters, giving a 44-character query text.
        Dim Results = Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByPupilID", $"PupilID={PupilID}").ConfigureAwait(False)

        Return Results

    End Function


    Public Async Function GetPurchaseModelListByResourceGroupAsync(
        ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' Nothing here catches an exception, so any exception from GetModelListAsync surfaces
        ' through the returned Task.
        Dim Results = Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByResourceGroup", $"ResourceGroup={ResourceGroup}").ConfigureAwait(False)

        Return Results

    End Function


    Public Async Function GetPurchaseModelListByResourceTypeAsync(
        ResourceType As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        Dim Results = Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByResourceType", $"ResourceType={ResourceType}").ConfigureAwait(False)

        Return Results

    End Function


    Public Async Function GetPurchaseModelListByServiceTypeAsync(
        ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' "ServiceType=" is 12 characters, so the query text is 12 + 36 = 48 characters.
        Dim Results = Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByServiceType", $"ServiceType={ServiceType}").ConfigureAwait(False)

        Return Results

    End Function


End Class
