Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionObservationCategoryResponseModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionObservationCategoryResponseModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionObservationCategoryResponse As Guid

    <DataMember()>
    Public Property VisionObservationCategory As Guid

    <DataMember()>
    Public Property VisionObservationSectionResponse As Guid?

    <DataMember()>
    Public Property NoOfQuestionsAnswered As Byte


End Class
