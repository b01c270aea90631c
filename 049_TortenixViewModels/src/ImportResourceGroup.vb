''' <summary>
''' Holds one imported resource group: a description plus Guid fields for category, VAT code, ledger
''' code and activity rate.
''' </summary>
Public Class ImportResourceGroup
	Implements IImportLinkedList

	Public Property ResourceGroup As Guid
	Public Property ResourceGroupDsc As String
	Public Property ResourceCategory As Guid
	Public Property VATCode As Guid
	Public Property LedgerCode As Guid
	Public Property ActivityRate As Guid

End Class
