' Describes one piece of remission evidence tied to a request connection through
' RequestConnectionID. It records a description, media type, file extension, link and the date the
' evidence was provided.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class LKRequestConnectionRemissionEvidenceModel : Inherits BaseModel : Implements ILKRowBaseModel

    <DataMember()>
    Public Property RequestConnectionRemissionEvidence As Guid
    <DataMember()>
    Public Property RequestConnectionID As Guid
    <DataMember()>
    Public Property RemissionEvidenceDsc As String
    <DataMember()>
    Public Property MediaType As String
    <DataMember()>
    Public Property FileExtension As String
    <DataMember()>
    Public Property LinkURL As String
    <DataMember()>
    Public Property DateEvidenceProvided As Date
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Returns RequestConnectionRemissionEvidence, not RequestConnectionID, so each evidence row
    ''' keeps its own key even when several share one connection.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.RequestConnectionRemissionEvidence
        End Get
    End Property
End Class
