' View-model contract over a settable LKVATCodeModel. VATRate is Decimal, so rates keep exact
' decimal digits.
Imports Tortenix.Xperios.Models
Public Interface ILKVATCodeViewModel
    Inherits ILKBaseViewModel


    Property LKVATCodeModel As LKVATCodeModel

    ReadOnly Property VATCodeDsc As String
    ReadOnly Property VATRate As Decimal
    ReadOnly Property VATCodeRef As String

End Interface
