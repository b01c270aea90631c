' Holds one row that pairs a user with a user group, with the group description and the user's
' names carried alongside, and exposes it through ILKRowBaseModel with ID taken from UserRight.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKUserRightModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property UserRight As Guid

  <DataMember()> Public Property UserGroupDsc As String

  <DataMember()> Public Property UserID As Guid

  <DataMember()> Public Property UserGroup As Guid

  <DataMember()> Public Property FirstName As String

  <DataMember()> Public Property LastName As String


  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  ''' <summary>
  ''' Keyed on UserRight rather than UserID, so rows that share a UserID still have distinct IDs.
  ''' </summary>
  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return UserRight
    End Get
  End Property

End Class
