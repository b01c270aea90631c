''' <summary>
''' Holds one ethnic group row with an integer Position and CentralCodes text, and exposes its
''' EthnicGroup Guid as the ILKRowBaseModel ID.
''' </summary>
Public Class LKEthnicGroupModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements ILKRowBaseModel

  Public Property EthnicGroup() As Guid
  Public Property EthnicGroupDsc() As String
  Public Property Position() As Integer
  Public Property CentralCodes() As String
  Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return EthnicGroup
    End Get
  End Property
End Class
