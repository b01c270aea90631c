' Holds one vision assignment row for a teacher within a period and workflow, with optional
' partner and moderator requests and their responses, and exposes it through ILKRowBaseModel with
' ID read from VisionAssignment.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKVisionAssignmentModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property VisionAssignment As Guid

  <DataMember()> Public Property VisionPeriod As Guid

  <DataMember()> Public Property VisionWorkflow As Guid

  <DataMember()> Public Property TeacherID As Guid

  ''' <summary>
  ''' Partner, the partner dates and PartnerResponse are all nullable, so a row can exist before any
  ''' partner is chosen or has answered.
  ''' </summary>
  <DataMember()> Public Property Partner As Guid?

  <DataMember()> Public Property PartnerRequested As DateTime?

  <DataMember()> Public Property PartnerResponseDate As DateTime?

  <DataMember()> Public Property PartnerResponse As Byte?

  <DataMember()> Public Property PartnerResponseNote As String

  <DataMember()> Public Property Moderator As Guid?

  <DataMember()> Public Property ModeratorRequested As DateTime?

  <DataMember()> Public Property ModeratorResponseDate As DateTime?

  ''' <summary>
  ''' Unlike PartnerResponse, this Byte is not nullable, so it always holds a value, which is 0 when
  ''' it has never been set.
  ''' </summary>
  <DataMember()> Public Property ModeratorResponse As Byte

  <DataMember()> Public Property ModeratorResponseNote As String


  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return VisionAssignment
    End Get
  End Property

End Class
