Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel

    Private Async Function AuthoriseRefundAsync() As Task(Of ServerReplyContext)
        ' When UpdateRequiredAsync returns False this returns a default reply and the record is
        ' not reloaded.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Lookups are loaded here only when the view model has no parent collection, since nothing
        ' else has supplied them.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim GetDLRefundResult As ServerModelReplyContext(Of DLRefundModel) = Await (New DLRefundProxy(UseMaster, False)).GetDLRefundAsync(ItemTransID, IncludeDependantsMask)
        If GetDLRefundResult.Success = False Then Return GetDLRefundResult.ToServerReplyContext
        ' A successful call with no model counts as a failure, so the caller gets an error naming
        ' the missing ID instead of working on an empty item.
        If GetDLRefundResult.Model Is Nothing Then
            GetDLRefundResult.ResultInformation = ""
            GetDLRefundResult.Success = False
            GetDLRefundResult.ErrorContext = New ErrorContext(String.Format("DLRefund with ID {0} not found", ItemTransID), "", "")
            Return GetDLRefundResult.ToServerReplyContext
        Else
            Me.ItemModel = GetDLRefundResult.Model
        End If
        Dim LoadTablesResult As ServerReplyContext = Await LoadLinkedTablesAsync()
        Call AfterGetItemAsync()
        ' Cleared after the reload so the freshly loaded record does not count as edited.
        Modified = False
        Return GetDLRefundResult.ToServerReplyContext
    End Function

End Class
