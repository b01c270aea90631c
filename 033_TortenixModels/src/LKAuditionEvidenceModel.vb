' Defines two shapes of one audition evidence record with the same seven data properties.
' syncAuditionEvidenceModel marks each property with DataMember from System.Runtime.Serialization.
' LKAuditionEvidenceModel instead implements ILKRowBaseModel.
Imports Tortenix.Core

Imports System.Runtime.Serialization

''' <summary>
''' This class has no ID member, so callers must read AuditionEvidence directly.
''' </summary>
Public Class syncAuditionEvidenceModel
    Inherits BaseModel

    ' *****************************
    ' Variable Declaration
    ' *****************************

    <DataMember()>
    Public Property AuditionEvidence As Guid

    <DataMember()>
    Public Property AuditionApplicant As Guid

    <DataMember()>
    Public Property AuditionEvidenceDsc As String

    <DataMember()>
    Public Property MediaType As String

    <DataMember()>
    Public Property FileExtension As String

    <DataMember()>
    Public Property LinkURL As String

    <DataMember()>
    Public Property DateEvidenceProvided As DateTime

    <DataMember()>
    Public Property Archive As Boolean

End Class

''' <summary>
''' Copying between the two classes means assigning each same-named property, including Archive.
''' </summary>
Public Class LKAuditionEvidenceModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property AuditionEvidence As Guid

    Public Property AuditionApplicant As Guid

    Public Property AuditionEvidenceDsc As String

    Public Property MediaType As String

    Public Property FileExtension As String

    Public Property LinkURL As String

    Public Property DateEvidenceProvided As DateTime

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    ''' <summary>
    ''' Returns AuditionEvidence as the row key required by ILKRowBaseModel.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionEvidence
        End Get
    End Property

End Class
