Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKLedgerCodeViewModel
	Inherits ILKBaseViewModel

	Property LKLedgerCodeModel As LKLedgerCodeModel
       ReadOnly Property LedgerCodeDsc As String
       ''' <summary>
       ''' The reference is a String, not a number, so its text is kept as stored.
       ''' </summary>
       ReadOnly Property LedgerCodeRef As String
End Interface
