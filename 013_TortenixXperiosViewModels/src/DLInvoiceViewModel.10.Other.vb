Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel

    Public Overloads Async Function GetItemAsync(id As Integer, dependantsMask As Integer) As Task(Of ServerReplyContext)
        IncludeDependantsMask = dependantsMask

        ' Returns an empty reply without contacting the server, but IncludeDependantsMask is
        ' already updated.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim reply = Await New DLInvoiceProxy(UseMaster, False).GetDLInvoiceModelAsync(id, IncludeDependantsMask)
        If reply.Success Then
            ' The server can succeed with no model; that case is turned into a failed not-found
            ' reply.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("DLInvoice with ID {0} not found", id), "", "")
                Return reply.ToServerReplyContext()
            End If

            ItemModel = reply.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Cleared after linked tables and AfterGetItemAsync, so changes made during loading
            ' are not counted as user edits.
            Modified = False
        End If

        Return reply.ToServerReplyContext()
    End Function

End Class
