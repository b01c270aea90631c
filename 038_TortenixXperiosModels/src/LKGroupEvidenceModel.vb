' Holds one piece of evidence supplied for a group member. It records a description, media type,
' file extension, link URL and the date the evidence was provided, and ID returns the
' GroupEvidence key for ILKRowBaseModel.
Imports Tortenix.Xperios.Core

Public Class LKGroupEvidenceModel : Inherits BaseModel : Implements ILKRowBaseModel
    <Runtime.Serialization.DataMember>
    Public Property GroupEvidence As Guid
    <Runtime.Serialization.DataMember>
    Public Property GroupMemberID As Guid
    <Runtime.Serialization.DataMember>
    Public Property GroupEvidenceDsc As String
    <Runtime.Serialization.DataMember>
    Public Property MediaType As String
    <Runtime.Serialization.DataMember>
    Public Property FileExtension As String
    <Runtime.Serialization.DataMember>
    Public Property LinkURL As String
    <Runtime.Serialization.DataMember>
    Public Property DateEvidenceProvided As Date
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID and GroupEvidence are the same value, so a change to GroupEvidence changes ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.GroupEvidence
        End Get
    End Property
End Class
