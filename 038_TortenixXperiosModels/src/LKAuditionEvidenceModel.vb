Imports Tortenix.Xperios.Core

''' <summary>
''' One piece of evidence, owned by the applicant in AuditionApplicant.
''' </summary>
Public Class LKAuditionEvidenceModel : Inherits BaseModel : Implements ILKRowBaseModel

    Public Sub New()
        'default parameterless constructor for deserialisation
    End Sub

    'this NEEDS to be implemented with the individual ID field for the row when the interface Is implemented.
Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' Evidence row key. It is Guid.Empty until assigned.
            Return AuditionEvidence
        End Get
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionEvidence As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionApplicant As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionEvidenceDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property MediaType As String
    <System.Runtime.Serialization.DataMember()>
    Public Property FileExtension As String
    <System.Runtime.Serialization.DataMember()>
    Public Property LinkURL As String
    ''' <summary>
    ''' Not nullable, so an unset date reads as DateTime.MinValue.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property DateEvidenceProvided As DateTime
    ''' <summary>
    ''' Not marked DataMember, so a data contract leaves it out.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
