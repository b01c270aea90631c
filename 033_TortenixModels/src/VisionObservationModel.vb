' Top-level observation record holding only a key and a description, which the overrides expose to
' the record-card base as its display text and unique ID. Sections point back to it through their
' VisionObservation key.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property VisionObservation As Guid
    <DataMember> Public Property VisionObservationDsc As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionObservationDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionObservation"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionObservation
        End Get
    End Property

    Sub New()
        ' Each new instance makes its own key.
        VisionObservation = Guid.NewGuid
        VisionObservationDsc = ""
        Archive = False
    End Sub

End Class
