Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionObservationQuestion as the data proxy's local table holds it; the field names match
''' syncVisionObservationQuestionModel.
''' </summary>
Public Class LKVisionObservationQuestionModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionObservationQuestion As Guid

    Public Property VisionObservationQuestionDsc As String

    Public Property VisionObservationQuestionNo As Byte

    Public Property VisionObservationCategory As Guid

    Public Property QuestionExplanation As String

    Public Property Answer1 As String

    Public Property Answer2 As String

    Public Property Answer3 As String

    Public Property Answer4 As String

    Public Property Answer5 As String

    Public Property Answer6 As String

    Public Property Answer7 As String

    Public Property Answer8 As String

    Public Property Answer1Points As Byte

    Public Property Answer2Points As Byte

    Public Property Answer3Points As Byte

    Public Property Answer4Points As Byte

    Public Property Answer5Points As Byte

    Public Property Answer6Points As Byte

    Public Property Answer7Points As Byte

    Public Property Answer8Points As Byte

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationQuestion
        End Get
    End Property

End Class
