Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionObservationQuestionResponseModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionObservationQuestionResponseModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionObservationQuestionResponse As Guid

    <DataMember()>
    Public Property VisionObservationCategoryResponse As Guid

    <DataMember()>
    Public Property VisionObservationQuestion As Guid

    <DataMember()>
    Public Property SelectedAnswer As Byte

    <DataMember()>
    Public Property Notes As String


End Class
