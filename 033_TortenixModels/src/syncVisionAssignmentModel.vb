Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionAssignmentModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionAssignmentModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionAssignment As Guid

    <DataMember()>
    Public Property VisionPeriod As Guid

    <DataMember()>
    Public Property VisionWorkflow As Guid

    <DataMember()>
    Public Property TeacherID As Guid

    <DataMember()>
    Public Property Partner As Guid?

    <DataMember()>
    Public Property PartnerRequested As DateTime?

    <DataMember()>
    Public Property PartnerResponseDate As DateTime?

    <DataMember()>
    Public Property PartnerResponse As Byte?

    <DataMember()>
    Public Property PartnerResponseNote As String

    <DataMember()>
    Public Property Moderator As Guid?

    <DataMember()>
    Public Property ModeratorRequested As DateTime?

    <DataMember()>
    Public Property ModeratorResponseDate As DateTime?

    <DataMember()>
    Public Property ModeratorResponse As Byte

    <DataMember()>
    Public Property ModeratorResponseNote As String


End Class
