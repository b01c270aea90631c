' Loads, saves and fills the lookups of one invoice line for its view model. A refresh fetches the
' line by ID through the invoice line proxy, then loads linked tables and runs the after-fetch
' hook. A save runs the proxy update between the before and after hooks, and refreshes lookup data
' only when every step succeeds. The pupil and subsidy lookups load only when asked for.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel


    Public Overrides Async Function RefreshItemAsync(id As Integer, dependantsMask As Integer) As Task(Of ServerReplyContext)
        IncludeDependantsMask = dependantsMask

        If Await UpdateRequiredAsync() Then

            ' Lookups are loaded here only when the item has no parent collection.
            If ParentCollection Is Nothing Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            BeforeGetItem()

            Dim asyncResult1 = Await New DLInvoiceLineProxy(UseMaster, False).GetDLInvoiceLineModelAsync(id)

            If asyncResult1.Success Then

                ' A successful call with no model becomes a failed reply. For example, id 42 gives
                ' "DLInvoiceLine with ID 42 not found".
                If asyncResult1.Model Is Nothing Then
                    asyncResult1.ResultInformation = ""
                    asyncResult1.Success = False
                    asyncResult1.ErrorContext = New ErrorContext(String.Format("DLInvoiceLine with ID {0} not found", id), "", "")
                    Return asyncResult1.ToServerReplyContext
                Else
                    ItemModel = asyncResult1.Model

                    ' The linked-table and hook results are not checked, so the returned reply
                    ' reflects only the fetch.
                    Dim asyncResult2 = Await LoadLinkedTablesAsync()

                    Dim asyncResult3 = Await AfterGetItemAsync()

                    Modified = False

                End If

            End If

            Return asyncResult1.ToServerReplyContext

        End If

        ' When no update is required, nothing is fetched and a new reply is returned.
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function BeforeCreateItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function AfterCreateItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function UpdateItemAfterSave(proxy As IDataProxyBase) As Task(Of ServerReplyContext)
        ' Each step runs only if the one before it succeeded. The first failing reply is returned
        ' and Modified is left as it was.
        Dim _reply = Await BeforeUpdateUserCodeAsync()

        If _reply.Success Then

            Dim invoiceLineProxy = New DLInvoiceLineProxy(UseMaster, False)

            _reply = Await invoiceLineProxy.UpdateDLInvoiceLineModelAsync(ItemModel)

            If _reply.Success Then
                _reply = Await AfterUpdateUserCodeAsync()

                If _reply.Success Then
                    Modified = False
                    ' The lookup refresh reuses the update proxy, and its outcome does not change
                    ' the returned reply.
                    Await UpdateLKDataAsync(invoiceLineProxy)
                End If
            End If
        End If

        Return _reply
    End Function


    Public Async Function LoadPupilLookupAsync() As Task
        Await EnsurePupilID_PupilLKLoadedAsync()
    End Function

    Public Async Function LoadPupilContactAsync() As Task
        Dim reply As ServerLKModelReplyContext(Of LKContactModel)
        ' PupilID must hold a value before this is called.
        reply = Await New ContactProxy().ContactLookupItemAsync(PupilID.Value)
        If reply.Success Then
            LKPupilContactViewModel = New LKContactViewModel With {.LKContactModel = reply.Model}
        Else
            ' A failure is shown to the user rather than returned, and the existing contact view
            ' model is kept.
            BaseViewModel.DisplayErrorMessage("Get Pupil Details", reply.ErrorContext, True, Nothing)
        End If
    End Function

    Public Async Function LoadSubsidyTransLineLookupAsync() As Task
        Await EnsureSubsidyTransLineID_DLInvoiceLineLKLoadedAsync()
    End Function

End Class
