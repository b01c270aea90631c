' Defines one multiple-choice question of an observation form, sitting under a category through
' VisionObservationCategory. It holds up to eight answer texts, each paired by number with a
' points value, so Answer3 scores Answer3Points. The overrides give the record-card base the
' description, table name and question key.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionObservationQuestionModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property VisionObservationQuestion As Guid
    <DataMember> Public Property VisionObservationQuestionDsc As String
    <DataMember> Public Property VisionObservationQuestionNo As Byte
    <DataMember> Public Property VisionObservationCategory As Guid
    <DataMember> Public Property QuestionExplanation As String
    ''' <summary>
    ''' Eight fixed answer slots rather than a list; the constructor sets every slot to "", so a
    ''' question with two real answers still carries Answer3 to Answer8 as empty strings.
    ''' </summary>
    <DataMember> Public Property Answer1 As String
    <DataMember> Public Property Answer2 As String
    <DataMember> Public Property Answer3 As String
    <DataMember> Public Property Answer4 As String
    <DataMember> Public Property Answer5 As String
    <DataMember> Public Property Answer6 As String
    <DataMember> Public Property Answer7 As String
    <DataMember> Public Property Answer8 As String
    ''' <summary>
    ''' Points are Bytes, so each answer scores from 0 to 255 and none can be negative; a new
    ''' question scores every answer 0.
    ''' </summary>
    <DataMember> Public Property Answer1Points As Byte
    <DataMember> Public Property Answer2Points As Byte
    <DataMember> Public Property Answer3Points As Byte
    <DataMember> Public Property Answer4Points As Byte
    <DataMember> Public Property Answer5Points As Byte
    <DataMember> Public Property Answer6Points As Byte
    <DataMember> Public Property Answer7Points As Byte
    <DataMember> Public Property Answer8Points As Byte

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionObservationQuestionDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionObservationQuestion"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionObservationQuestion
        End Get
    End Property

    Sub New()
        VisionObservationQuestion = Guid.NewGuid
        VisionObservationQuestionDsc = ""
        VisionObservationQuestionNo = 0
        ' Guid.Empty until the question is placed in a category.
        VisionObservationCategory = Guid.Empty
        QuestionExplanation = ""
        Answer1 = ""
        Answer2 = ""
        Answer3 = ""
        Answer4 = ""
        Answer5 = ""
        Answer6 = ""
        Answer7 = ""
        Answer8 = ""
        Answer1Points = 0
        Answer2Points = 0
        Answer3Points = 0
        Answer4Points = 0
        Answer5Points = 0
        Answer6Points = 0
        Answer7Points = 0
        Answer8Points = 0
        Archive = False
    End Sub

End Class
