' Holds one question row: its description, a number, a parent category key, an explanation and up
' to eight answer texts, each paired with a points value. ID returns the VisionObservationQuestion
' key, so code that works through ILKRowBaseModel reads the same Guid this class stores.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKVisionObservationQuestionModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property VisionObservationQuestion As Guid

    <DataMember>
    Public Property VisionObservationQuestionDsc As String

    ''' <summary>
    ''' Stored as a Byte, so the question number can only range from 0 to 255.
    ''' </summary>
    <DataMember>
    Public Property VisionObservationQuestionNo As Byte

    <DataMember>
    Public Property VisionObservationCategory As Guid

    <DataMember>
    Public Property QuestionExplanation As String

    <DataMember>
    Public Property Answer1 As String

    <DataMember>
    Public Property Answer2 As String

    <DataMember>
    Public Property Answer3 As String

    <DataMember>
    Public Property Answer4 As String

    <DataMember>
    Public Property Answer5 As String

    <DataMember>
    Public Property Answer6 As String

    <DataMember>
    Public Property Answer7 As String

    <DataMember>
    Public Property Answer8 As String

    ''' <summary>
    ''' Each AnswerNPoints pairs by number with AnswerN. As Bytes they hold 0 to 255 and read 0 when
    ''' left unset.
    ''' </summary>
    <DataMember>
    Public Property Answer1Points As Byte

    <DataMember>
    Public Property Answer2Points As Byte

    <DataMember>
    Public Property Answer3Points As Byte

    <DataMember>
    Public Property Answer4Points As Byte

    <DataMember>
    Public Property Answer5Points As Byte

    <DataMember>
    Public Property Answer6Points As Byte

    <DataMember>
    Public Property Answer7Points As Byte

    <DataMember>
    Public Property Answer8Points As Byte

    ''' <summary>
    ''' Archive carries no DataMember attribute, unlike every other property here.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionObservationQuestion
        End Get
    End Property
End Class
