Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionObservationModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionObservationModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionObservation As Guid

    <DataMember()>
    Public Property VisionObservationDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
