' Holds one consultation event service-type row as a model whose key,
' ConsultationEventServiceType, is also returned by ILKRowBaseModel.ID, so code working through
' that interface reads the same Guid. ConsultationEvent is a required Guid, while every other link
' to a record is a nullable Guid left as Nothing when unset.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKConsultationEventServiceTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ConsultationEventServiceType As Guid

    <DataMember>
    Public Property ConsultationEvent As Guid
    ''' <summary>
    ''' Stored as a Byte, so the category value can only range from 0 through 255.
    ''' </summary>
    <DataMember>
    Public Property ServiceTypeCategory As Byte
    <DataMember>
    Public Property ServiceType As Guid?
    <DataMember>
    Public Property VenueID As Guid?
    <DataMember>
    Public Property ActivityID As Guid?
    <DataMember>
    Public Property TeacherID As Guid?
    <DataMember>
    Public Property SchoolID As Guid?
    <DataMember>
    Public Property CentreID As Guid?
    <DataMember>
    Public Property GroupID As Guid?
    <DataMember>
    Public Property EventID As Guid?
    <DataMember>
    Public Property Audition As Guid?
    <DataMember>
    Public Property ExamSession As Guid?
    <DataMember>
    Public Property Study As Guid?
    <DataMember>
    Public Property ActivityPlan As Guid?
    <DataMember>
    Public Property Description As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ConsultationEventServiceType
        End Get
    End Property
End Class
