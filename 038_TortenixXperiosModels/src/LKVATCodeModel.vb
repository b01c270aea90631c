' Holds one VAT code row with its description, rate and reference text, and exposes it through
' ILKRowBaseModel with ID read from VATCode.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKVATCodeModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property VATCode As Guid

  <DataMember()> Public Property VATCodeDsc As String

  ''' <summary>
  ''' Decimal keeps the rate exact, with no binary rounding.
  ''' </summary>
  <DataMember()> Public Property VATRate As Decimal

  <DataMember()> Public Property VATCodeRef As String


  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return VATCode
    End Get
  End Property

End Class
