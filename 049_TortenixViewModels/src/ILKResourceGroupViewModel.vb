Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKResourceGroupViewModel
    Inherits ILKBaseViewModel

    Property LKResourceGroupModel As LKResourceGroupModel
    ReadOnly Property ResourceGroupDsc As String
    ''' <summary>
    ''' Category, VAT code and ledger code are plain Guids and never Nothing; the rate and form
    ''' are nullable.
    ''' </summary>
    ReadOnly Property ResourceCategory As Guid
    ReadOnly Property VATCode As Guid
    ReadOnly Property LedgerCode As Guid
    ReadOnly Property ActivityRate As Guid?
    ReadOnly Property AdditionalInformationForm As Guid?
End Interface
