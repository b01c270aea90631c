' Stores one answered question: which question, which category response it belongs to, the chosen
' answer number and free-text notes.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationQuestionResponseModel
    Inherits ListBaseModel

    <DataMember> Public Property VisionObservationQuestionResponse As Guid
    <DataMember> Public Property VisionObservationCategoryResponse As Guid
    <DataMember> Public Property VisionObservationQuestion As Guid
    ''' <summary>
    ''' Stored as a Byte and 0 on creation, so it holds a number rather than the answer text itself.
    ''' </summary>
    <DataMember> Public Property SelectedAnswer As Byte
    <DataMember> Public Property Notes As String

    Sub New()
        VisionObservationQuestionResponse = Guid.NewGuid
        VisionObservationCategoryResponse = Guid.Empty
        VisionObservationQuestion = Guid.Empty
        SelectedAnswer = 0
        Notes = ""
    End Sub

End Class
