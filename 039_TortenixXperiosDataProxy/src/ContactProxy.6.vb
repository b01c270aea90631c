' Sends contact queries and saves through the shared base-proxy helpers, each under a "Contact"
' route. Search arguments are built as URL query strings. The update methods call AcceptAllChanges
' only when the server reply reports success, so a model stays marked as changed after a failed
' save. The single-record sync update wraps its model in a one-element list and hands it to the
' list version.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    Public Async Function GetContactModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' Null strings become empty before escaping, so a missing filter is sent as "ContactName="
        ' rather than failing. Escaping keeps reserved characters in values from splitting the
        ' query, for example "A&B" is sent as "A%26B". The Boolean is formatted as "True" or
        ' "False".
        Dim Arguments As String = String.Format("Individual={0}&ContactName={1}&FirstName={2}&LastName={3}&Email={4}&FinanceEmail={5}", Individual, System.Uri.EscapeDataString(If(ContactName, String.Empty)), System.Uri.EscapeDataString(If(FirstName, String.Empty)), System.Uri.EscapeDataString(If(LastName, String.Empty)), System.Uri.EscapeDataString(If(Email, String.Empty)), System.Uri.EscapeDataString(If(FinanceEmail, String.Empty)))
        Return Await Me.GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function UpdateContactModelAsync(ContactModel As ContactModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await Me.UpdateModelAsync(Of ContactModel)("Contact", ContactModel).ConfigureAwait(False)
        ' A failed reply leaves the model's change tracking as it was.
        If Reply.Success Then
            ContactModel.AcceptAllChanges()
        End If
        Return Reply
    End Function

    Public Async Function UpdateContactModelListAsync(ContactModels As List(Of ContactModel)) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        ' An empty input list makes no server call and returns a new ServerReplyContext.
        If (ContactModels.Count > 0) Then
            ' Only added, modified or deleted models are sent. If none of them have changes, the
            ' call is still made, with an empty list.
            Dim ContactEnum As List(Of ContactModel) = (From m In ContactModels Where m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Reply = Await Me.UpdateModelListAsync(Of ContactModel)("Contact", ContactEnum).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the models that were sent have their changes accepted.
                For Each Model As ContactModel In ContactEnum
                    Model.AcceptAllChanges()
                Next
            End If
        Else
            Reply = New ServerReplyContext
        End If
        Return Reply
    End Function

    Public Async Function GetContactToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ContactModel))
        Return Await Me.GetToSyncAsync(Of ContactModel)("Contact", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function FindContactsToMergeAsync(PrimaryContactID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_FindContactsToMergeModel))
        ' A Guid formats in its hyphenated hex form, which needs no escaping.
        Dim Arguments As String = String.Format("PrimaryContactID={0}", PrimaryContactID)
        Return Await Me.GetModelListAsync(Of Contact_FindContactsToMergeModel)("Contact/FindContactsToMerge", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function UpdateContactToSyncAsync(RecordInSync As Boolean, ContactModel As ContactModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateContactListToSyncAsync(RecordInSync, New List(Of ContactModel) From {ContactModel}).ConfigureAwait(False)
    End Function

End Class
