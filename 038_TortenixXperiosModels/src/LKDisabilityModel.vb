' Holds one disability lookup row with a Guid key, its description and an archive flag; ID reads
' and writes Disability for generic ILKRowBaseModel code, and JsonIgnore keeps the key from being
' written twice.
Imports Tortenix.Xperios.Core

Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class LKDisabilityModel
  Inherits BaseModel
  Implements ILKRowBaseModel

  <DataMember()>
  Public Property Disability As Guid

  <DataMember()>
  Public Property DisabilityDsc As String

  <DataMember()>
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


  <JsonIgnore()>
  Public Overloads Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return Me.Disability
    End Get
    Set(value As Guid)
      Me.Disability = value
    End Set
  End Property

End Class
