' Declares a read-only view of a resource group over an LKResourceGroupModel, together with its
' category's description and type.
Imports System
Imports Tortenix.Xperios.Models

Public Interface ILKResourceGroupViewModel
    Inherits ILKBaseViewModel

    Property LKResourceGroupModel As LKResourceGroupModel

    ReadOnly Property ResourceGroupDsc As String
    ReadOnly Property ResourceCategory As Guid
    ''' <summary>
    ''' VATCode, LedgerCode and ResourceCategory are required, while ActivityRate and
    ''' AdditionalInformationForm may be Nothing.
    ''' </summary>
    ReadOnly Property VATCode As Guid
    ReadOnly Property LedgerCode As Guid
    ReadOnly Property ActivityRate As Guid?
    ''' <summary>
    ''' Two separate flags, so a group can be offered for hire, for sale, both or neither.
    ''' </summary>
    ReadOnly Property OfferForHire As Boolean
    ReadOnly Property OfferForSale As Boolean
    ReadOnly Property AdditionalInformationForm As Guid?
    ReadOnly Property ResourceCategoryDsc As String
    ReadOnly Property ResourceCategoryType As String

End Interface
