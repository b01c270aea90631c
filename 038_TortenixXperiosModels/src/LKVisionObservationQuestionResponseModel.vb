' Records a response to one question, linking it to a category response and to the question
' answered, with the chosen answer and notes. ID returns the VisionObservationQuestionResponse
' key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKVisionObservationQuestionResponseModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property VisionObservationQuestionResponse As Guid

    <DataMember>
    Public Property VisionObservationCategoryResponse As Guid

    <DataMember>
    Public Property VisionObservationQuestion As Guid

    ''' <summary>
    ''' SelectedAnswer is a Byte, so it holds 0 to 255 and reads 0 until set.
    ''' </summary>
    <DataMember>
    Public Property SelectedAnswer As Byte

    <DataMember>
    Public Property Notes As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationQuestionResponse
        End Get
    End Property
End Class
