Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionObservationSectionModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionObservationSectionModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionObservationSection As Guid

    <DataMember()>
    Public Property VisionObservationSectionDsc As String

    <DataMember()>
    Public Property VisionObservationSectionNo As Byte

    <DataMember()>
    Public Property VisionObservation As Guid

    <DataMember()>
    Public Property SectionExplanation As String

    <DataMember()>
    Public Property ColourHex As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
