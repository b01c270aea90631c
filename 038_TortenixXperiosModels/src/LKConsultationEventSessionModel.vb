' Holds one consultation event session row tied to one ConsultationEvent and one TeacherID,
' spanning FromDate to ToDate, with ID returning the ConsultationEventSession key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKConsultationEventSessionModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ConsultationEventSession As Guid
    <DataMember>
    Public Property ConsultationEvent As Guid
    <DataMember>
    Public Property TeacherID As Guid
    <DataMember>
    Public Property FromDate As Date
    <DataMember>
    Public Property ToDate As Date
    ''' <summary>
    ''' Nothing when no notification date has been recorded.
    ''' </summary>
    <DataMember>
    Public Property LastNotification As Date?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ConsultationEventSession
        End Get
    End Property
End Class
