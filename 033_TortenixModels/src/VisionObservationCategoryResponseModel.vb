' Tracks one category within a filled-in observation: which category it is, an optional section
' response and how many of its questions were answered.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationCategoryResponseModel
    Inherits ListBaseModel

    <DataMember> Public Property VisionObservationCategoryResponse As Guid
    <DataMember> Public Property VisionObservationCategory As Guid
    ''' <summary>
    ''' Nullable and left Nothing on creation, so this response need not belong to a section
    ''' response.
    ''' </summary>
    <DataMember> Public Property VisionObservationSectionResponse As Guid?
    <DataMember> Public Property NoOfQuestionsAnswered As Byte

    Sub New()
        VisionObservationCategoryResponse = Guid.NewGuid
        VisionObservationCategory = Guid.Empty
        VisionObservationSectionResponse = Nothing
        NoOfQuestionsAnswered = 0
    End Sub

End Class
