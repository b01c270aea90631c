''' <summary>
''' Holds one category's description, number, section link, explanation, question counts and archive
''' flag as serializable data members on an Xperios.Core.ListBaseModel.
''' </summary>
Public Class VisionObservationCategory_SelectByVisionObservationSectionModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()

    End Sub

    <Runtime.Serialization.DataMember()>
    Public Property VisionObservationCategory As Guid = System.Guid.NewGuid
    <Runtime.Serialization.DataMember()>
    Public Property VisionObservationCategoryDsc As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property VisionObservationCategoryNo As Byte = 0
    <Runtime.Serialization.DataMember()>
    Public Property VisionObservationSection As Guid = Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property CategoryExplanation As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property NoOfQuestions As Byte = 0
    <Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property NoOfQuestionsAnswered As Byte = 0


End Class
