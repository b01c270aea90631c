Imports Tortenix.Core

''' <summary>
''' Lookup row of VATCode as the data proxy's local table holds it; the field names match
''' syncVATCodeModel.
''' </summary>
Public Class LKVATCodeModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VATCode As Guid

    Public Property VATCodeDsc As String

    Public Property VATRate As Decimal

    Public Property VATCodeRef As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VATCode
        End Get
    End Property

End Class
