' Client calls for debtor records, each building a query string or passing models to the inherited
' TortenixBaseProxy helpers and returning their reply context unchanged. Lookups turn Nothing into
' an empty string and escape every text argument before formatting it into the query. The update
' methods clear change tracking on the sent models only when the reply reports Success. The
' single-record sync update reuses the list form.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

#Region "Custom Functions"

    Public Async Function GetDebtorModelListByWorkEmailAsync(WorkEmail As String) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim args As String = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, String.Empty)))

        Dim retval = Await MyBase.GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByWorkEmail", args).ConfigureAwait(False)

        Return retval
    End Function

    ''' <summary>
    ''' Using a combination of company or individual, contact name, first name, last name, email and finance email to find any debtor records that meet them.
    ''' </summary>
    Public Async Function GetDebtorModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        ' Individual goes out as the Boolean text True or False without escaping, while each text
        ' field gets the same Nothing guard and escaping as the work email lookup.
        Dim args As String = String.Format("Individual={0}&ContactName={1}&FirstName={2}&LastName={3}&Email={4}&FinanceEmail={5}", Individual, Uri.EscapeDataString(If(ContactName, String.Empty)), Uri.EscapeDataString(If(FirstName, String.Empty)), Uri.EscapeDataString(If(LastName, String.Empty)), Uri.EscapeDataString(If(Email, String.Empty)), Uri.EscapeDataString(If(FinanceEmail, String.Empty)))

        Dim retval = Await MyBase.GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", args).ConfigureAwait(False)

        Return retval
    End Function

#End Region 'Custom Functions

#Region "Update Methods"

    Public Async Function UpdateDebtorModelAsync(DebtorModel As DebtorModel) As Task(Of ServerReplyContext)
        Dim retval = Await MyBase.UpdateModelAsync(Of DebtorModel)("Debtor", DebtorModel).ConfigureAwait(False)

        ' Accepting changes only on success keeps a model marked dirty after a failed save, so it
        ' can be sent again.
        If retval.Success Then
            DebtorModel.AcceptAllChanges()
        End If

        Return retval
    End Function

    Public Async Function UpdateDebtorModelListAsync(DebtorModels As List(Of DebtorModel)) As Task(Of ServerReplyContext)
        If DebtorModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, so unchanged entries cost nothing
            ' on the wire.
            Dim tmpModels = (From m In DebtorModels
                                Where m.IsAddedOrModified Or m.IsDeleted
                                Select m).ToList

            Dim retval = Await MyBase.UpdateModelListAsync(Of DebtorModel)("Debtor", tmpModels).ConfigureAwait(False)

            ' Only the models actually sent have their change tracking cleared; filtered-out ones
            ' are untouched.
            If retval.Success Then
                For Each tmpModel As DebtorModel In tmpModels
                    tmpModel.AcceptAllChanges()
                Next
            End If

            Return retval
        Else
            ' An empty list makes no server call and returns a freshly constructed reply with
            ' ServerReplyContext's defaults.
            Return New ServerReplyContext
        End If
    End Function

#End Region 'Update Methods

#Region "Sync/CDC Support Methods"

    Public Async Function GetDebtorToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DebtorModel))
        ' Paging, customer, owner and split mode pass straight through to the base sync helper.
        Dim retval = Await MyBase.GetToSyncAsync(Of DebtorModel)("Debtor", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        Return retval
    End Function

    Public Async Function UpdateDebtorToSyncAsync(RecordInSync As Boolean, DebtorModel As DebtorModel) As Task(Of ServerReplyContext)
        ' The model is wrapped in a one-item list so that single and batch sync updates share one
        ' path.
        Dim retval = Await UpdateDebtorListToSyncAsync(RecordInSync, New List(Of DebtorModel) From {DebtorModel}).ConfigureAwait(False)

        Return retval
    End Function

#End Region 'Sync/CDC Support Methods

#Region "Stored Procedure Calls"

    Public Async Function SelectDDPaymentsAsync(PostReceipts As Boolean) As Task(Of ServerModelListReplyContext(Of Debtor_SelectDDPaymentsModel))
        ' PostReceipts is sent as the Boolean text True or False.
        Dim args As String = String.Format("PostReceipts={0}", PostReceipts)

        Dim retval = Await MyBase.GetModelListAsync(Of Debtor_SelectDDPaymentsModel)("Debtor/SelectDDPayments", args).ConfigureAwait(False)

        Return retval
    End Function

#End Region 'Stored Procedure Calls

End Class
