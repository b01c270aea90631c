' View-model contract over a settable LKVisionObservationQuestionModel, exposing a question's
' text, number, category and explanation, plus eight answer texts and eight matching point values.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionObservationQuestionViewModel
    Inherits ILKBaseViewModel


    Property LKVisionObservationQuestionModel As LKVisionObservationQuestionModel

    ReadOnly Property VisionObservationQuestionDsc As String
    ReadOnly Property VisionObservationQuestionNo As Byte
    ReadOnly Property VisionObservationCategory As Guid
    ReadOnly Property QuestionExplanation As String
    ReadOnly Property Answer1 As String
    ReadOnly Property Answer2 As String
    ReadOnly Property Answer3 As String
    ReadOnly Property Answer4 As String
    ReadOnly Property Answer5 As String
    ReadOnly Property Answer6 As String
    ReadOnly Property Answer7 As String
    ReadOnly Property Answer8 As String
    ''' <summary>
    ''' Each AnswerNPoints pairs by number with AnswerN above. Each is a Byte, so one answer scores
    ''' 0 to 255, but a sum over all eight can reach 2040 and needs an Integer.
    ''' </summary>
    ReadOnly Property Answer1Points As Byte
    ReadOnly Property Answer2Points As Byte
    ReadOnly Property Answer3Points As Byte
    ReadOnly Property Answer4Points As Byte
    ReadOnly Property Answer5Points As Byte
    ReadOnly Property Answer6Points As Byte
    ReadOnly Property Answer7Points As Byte
    ReadOnly Property Answer8Points As Byte

End Interface
