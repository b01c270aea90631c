' Read-only view of a VAT code: its description and its rate as a Single, with the model as the
' only settable member.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVATCodeViewModel "

Public Interface ILKVATCodeViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVATCodeModel As LKVATCodeModel

    Overloads ReadOnly Property VATCodeDsc As String
    Overloads ReadOnly Property VATRate As Single

#End Region

End Interface

#End Region
