' Carries one vision assignment for a teacher as a serializable list item: the DTO region holds
' identifiers with partner and moderator request and response details, and the additional region
' adds names.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class VisionAssignment_Select_VisionAssignmentByTeacherModel
  Inherits ListBaseModel

#Region "DTO"

  ''' <summary>
  ''' A new instance gets a fresh identifier by default, while the other Guids start empty.
  ''' </summary>
  <DataMember>
  Public Property VisionAssignment As Guid = Guid.NewGuid

  <DataMember>
  Public Property VisionPeriod As Guid = Guid.Empty

  <DataMember>
  Public Property VisionWorkflow As Guid = Guid.Empty

  'visionPeriod
  <DataMember>
  Public Property VisionPeriodDsc As String = ""

  'visionWorkflow
  <DataMember>
  Public Property VisionWorkflowDsc As String = ""

  <DataMember>
  Public Property TeacherID As Guid = Guid.Empty

  <DataMember>
  Public Property Partner As Guid? = Nothing

  <DataMember>
  Public Property PartnerRequested As Date? = Nothing

  <DataMember>
  Public Property PartnerResponseDate As Date? = Nothing

  <DataMember>
  Public Property PartnerResponse As Byte? = Nothing

  <DataMember>
  Public Property PartnerResponseNote As String = ""

  <DataMember>
  Public Property Moderator As Guid? = Nothing

  <DataMember>
  Public Property ModeratorRequested As Date? = Nothing

  <DataMember>
  Public Property ModeratorResponseDate As Date? = Nothing

  ''' <summary>
  ''' Unlike PartnerResponse, this is a plain Byte defaulting to 0, so an unset response reads as 0.
  ''' </summary>
  <DataMember>
  Public Property ModeratorResponse As Byte = 0

  <DataMember>
  Public Property ModeratorResponseNote As String = ""

#End Region

#Region "Additional properties"

  ''' <summary>
  ''' Moderator and partner names default to Nothing but teacher names to an empty string, so
  ''' readers must allow null here.
  ''' </summary>
  <DataMember>
  Public Property ModeratorFirstName As String = Nothing

  <DataMember>
  Public Property ModeratorLastName As String = Nothing

  <DataMember>
  Public Property PartnerFirstName As String = Nothing

  <DataMember>
  Public Property PartnerLastname As String = Nothing

  <DataMember>
  Public Property TeacherFirstName As String = ""

  <DataMember>
  Public Property TeacherLastname As String = ""

#End Region

End Class
