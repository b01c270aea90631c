' Before a contact update, updates its ledger list first and only then runs the user update hook,
' returning the ledger reply early if it fails.
#Region "Imports"

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region


Partial Public Class ContactViewModel
	Implements IActivityServiceViewModel

#Region "Override: Update Event Handlers"

	''' <inheritdoc/>
	Public Overrides Async Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
		Dim ledgerReply = Await ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ListFetchAfterUpdate)
		' A failed ledger reply is returned unchanged, so BeforeUpdateUserCodeAsync is skipped.
		If Not ledgerReply.Success Then Return ledgerReply

		Return Await BeforeUpdateUserCodeAsync()
	End Function

#End Region 'Override: Update Event Handlers
End Class 'ContactViewModel
