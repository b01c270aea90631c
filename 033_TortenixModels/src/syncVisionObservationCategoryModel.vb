Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionObservationCategoryModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionObservationCategoryModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionObservationCategory As Guid

    <DataMember()>
    Public Property VisionObservationCategoryDsc As String

    <DataMember()>
    Public Property VisionObservationCategoryNo As Byte

    <DataMember()>
    Public Property CategoryExplanation As String

    <DataMember()>
    Public Property NoOfQuestions As Byte

    <DataMember()>
    Public Property VisionObservationSection As Guid

    <DataMember()>
    Public Property Archive As Boolean


End Class
