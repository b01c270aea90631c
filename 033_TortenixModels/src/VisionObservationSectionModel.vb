' Defines a section of an observation: a numbered, explained part linked to its observation by the
' VisionObservation key, with categories pointing back to it. The overrides give the record-card
' base its description, table name and section key.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationSectionModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property VisionObservationSection As Guid
    <DataMember> Public Property VisionObservationSectionDsc As String
    <DataMember> Public Property VisionObservationSectionNo As Byte
    <DataMember> Public Property VisionObservation As Guid
    <DataMember> Public Property SectionExplanation As String
    ''' <summary>
    ''' Kept as a plain string and set to "" on creation, so a new section has no colour; nothing
    ''' here checks its format.
    ''' </summary>
    <DataMember> Public Property ColourHex As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionObservationSectionDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionObservationSection"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionObservationSection
        End Get
    End Property

    Sub New()
        VisionObservationSection = Guid.NewGuid
        VisionObservationSectionDsc = ""
        VisionObservationSectionNo = 0
        VisionObservation = Guid.Empty
        SectionExplanation = ""
        ColourHex = ""
        Archive = False
    End Sub

End Class
