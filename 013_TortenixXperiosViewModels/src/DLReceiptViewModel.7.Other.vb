Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLReceiptViewModel
    Public Overloads Async Function UpdateRequiredAsync() As Task(Of ServerReplyContext)
        IncludeDependantsMask = DependantsMaskEnum.INCLUDE_LKDATA

        ' A False result from the base check means no reload is needed, so ItemModel stays as
        ' it is.
        If Await MyBase.UpdateRequiredAsync() = False Then Return New ServerReplyContext()

        ' Lookups are loaded here only when the receipt has no ParentCollection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        BeforeGetItem()
        Dim lookupReply = Await New DLReceiptProxy(Me.UseMaster, False).GetDLReceiptModelAsync(Me.ItemId)
        If lookupReply.Success Then

            ' A successful call with no model becomes a failure. It returns before ItemModel
            ' is replaced, so the previous model stays.
            If lookupReply.Model Is Nothing Then
                lookupReply.ResultInformation = ""
                lookupReply.Success = False
                lookupReply.ErrorContext = New ErrorContext($"DLReceipt with ID {ItemId} not found", "", "")
                Return lookupReply.ToServerReplyContext()
            Else
                Me.ItemModel = lookupReply.Model
            End If
            ' This reply is not checked, so the result reflects only the receipt fetch.
            Dim replyContext As ServerReplyContext = Await LoadLinkedTablesAsync()

            Await Me.AfterGetItemAsync()
            Me.Modified = False
        End If
        Return lookupReply.ToServerReplyContext()
    End Function


End Class
