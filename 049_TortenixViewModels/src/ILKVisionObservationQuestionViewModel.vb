' Read-only view of one observation question: its description, Byte number, category key,
' explanation, and eight answer texts, each paired with a Byte points value. The model is the only
' settable member.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionObservationQuestionViewModel "

Public Interface ILKVisionObservationQuestionViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionObservationQuestionModel As LKVisionObservationQuestionModel

    Overloads ReadOnly Property VisionObservationQuestionDsc As String
    Overloads ReadOnly Property VisionObservationQuestionNo As Byte
    Overloads ReadOnly Property VisionObservationCategory As System.Guid
    Overloads ReadOnly Property QuestionExplanation As String

    ''' <summary>
    ''' The answers are eight fixed, numbered members, not a collection, so a ninth choice means
    ''' changing this interface and every implementer.
    ''' </summary>
    Overloads ReadOnly Property Answer1 As String
    Overloads ReadOnly Property Answer2 As String
    Overloads ReadOnly Property Answer3 As String
    Overloads ReadOnly Property Answer4 As String
    Overloads ReadOnly Property Answer5 As String
    Overloads ReadOnly Property Answer6 As String
    Overloads ReadOnly Property Answer7 As String
    Overloads ReadOnly Property Answer8 As String

    ''' <summary>
    ''' AnswerNPoints goes with AnswerN by matching number; each is a Byte, so a sum over all eight
    ''' can reach 8 × 255 = 2040 and must be held in a wider type.
    ''' </summary>
    Overloads ReadOnly Property Answer1Points As Byte
    Overloads ReadOnly Property Answer2Points As Byte
    Overloads ReadOnly Property Answer3Points As Byte
    Overloads ReadOnly Property Answer4Points As Byte
    Overloads ReadOnly Property Answer5Points As Byte
    Overloads ReadOnly Property Answer6Points As Byte
    Overloads ReadOnly Property Answer7Points As Byte
    Overloads ReadOnly Property Answer8Points As Byte

#End Region


End Interface

#End Region
