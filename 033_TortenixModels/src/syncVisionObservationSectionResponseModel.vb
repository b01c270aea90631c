Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionObservationSectionResponseModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionObservationSectionResponseModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionObservationSectionResponse As Guid

    <DataMember()>
    Public Property VisionAssignmentItem As Guid

    <DataMember()>
    Public Property VisionObservationSection As Guid

    <DataMember()>
    Public Property Target As String

    <DataMember()>
    Public Property CPD As String


End Class
