' Holds one item of a vision assignment, linking it to its parent VisionAssignment and to a
' VisionWorkflowItem, and exposes it through ILKRowBaseModel with ID read from
' VisionAssignmentItem.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKVisionAssignmentItemModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property VisionAssignmentItem As Guid

  <DataMember()> Public Property VisionAssignment As Guid

  <DataMember()> Public Property VisionWorkflowItem As Guid

  <DataMember()> Public Property TortenixFormXML As String

  <DataMember()> Public Property Venue As String

  <DataMember()> Public Property Complete As Boolean

  ''' <summary>
  ''' Nullable, so an item can exist with no date set; Complete is a separate flag.
  ''' </summary>
  <DataMember()> Public Property AssignmentDate As DateTime?


  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return VisionAssignmentItem
    End Get
  End Property

End Class
