Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLReceiptViewModel
    Public Overrides Async Function GetAsync(ByVal id As Guid, Optional ByVal includeDependants As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = includeDependants
        If Await UpdateRequiredAsync() Then
            If Me.ParentCollection Is Nothing Then
                ' Lookups load only when the item has no ParentCollection.
                Me.LookupsLoaded = Await LoadLookupsAsync()
            End If

            BeforeGetItem()

            Dim result = Await (New DLReceiptProxy(UseMaster, False)).GetDLReceiptAsync(id)


            If result.Success Then
                ' A successful call that returns no model is reported as not found, with its
                ' result information cleared.
                If result.Model Is Nothing Then
                    result.ResultInformation = ""
                    result.Success = False        ' Ensure that Success is set to False when the item isn't found.
                    result.ErrorContext = New ErrorContext($"DLReceipt with ID {id} not found", "", "")
                    Return result.ToServerReplyContext()
                End If
                Me.ItemModel = result.Model

                Await Me.LoadLinkedTablesAsync()
                Await Me.AfterGetItemAsync()
                ' Cleared last, after the linked tables and AfterGetItemAsync have run, so the
                ' freshly loaded item starts unmodified.
                Me.Modified = False
            End If
            Return result.ToServerReplyContext()
        End If

        ' When no update is required, nothing is fetched and a new empty reply is returned.
        Return New ServerReplyContext

    End Function

    Public Overrides Async Function UpdateCoreAsync() As Task(Of ServerReplyContext)


        Dim serverReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If serverReplyContext.Success Then

            Dim proxy As New DLReceiptProxy(UseMaster, False)
            serverReplyContext = Await proxy.UpdateDLReceiptAsync(ItemModel)
            If serverReplyContext.Success Then

                serverReplyContext = Await Me.AfterUpdateUserCodeAsync()
                If serverReplyContext.Success Then
                    Me.Modified = False
                    ' Runs only after the save and the after-update hook both succeed, and
                    ' after Modified is cleared; its outcome does not change the reply
                    ' returned.
                    Await Me.UpdateLKDataAsync(proxy)
                End If
            End If

        End If
        Return serverReplyContext
    End Function



    Protected Overrides Async Function PostDeleteSaveCoreAsync() As Task(Of ServerReplyContext)
        Dim serverReplyContext = Await Task.FromResult(New ServerReplyContext)

        Return serverReplyContext
    End Function

End Class
