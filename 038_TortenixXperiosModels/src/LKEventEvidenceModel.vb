' Records one piece of evidence for an event delegate as a serializable row keyed by
' EventEvidence, holding a description, media type, file extension, link and the date it was
' provided.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKEventEvidenceModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property EventEvidence As Guid

    ''' <summary>
    ''' Links the evidence to its parent delegate row, whose ID is that row's EventDelegate value.
    ''' </summary>
    <DataMember>
    Public Property EventDelegate As Guid

    <DataMember>
    Public Property EventEvidenceDsc As String

    <DataMember>
    Public Property MediaType As String

    <DataMember>
    Public Property FileExtension As String

    <DataMember>
    Public Property LinkURL As String

    <DataMember>
    Public Property DateEvidenceProvided As Date

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return EventEvidence
        End Get
    End Property
End Class
