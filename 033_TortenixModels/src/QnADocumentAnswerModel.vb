' Models one answer of a Q&A document together with the questions filed under it. The constructor
' gives the answer a new key and an empty question list. AddQnADocumentQuestion then builds each
' child so that its QnADocumentAnswer matches this answer's key.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class QnADocumentAnswerModel : Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        QnADocumentAnswer = System.Guid.NewGuid
        QnADocument = System.Guid.Empty
        Answer = ""
        Answer_Modified = False
        Answer_Read = False
        Answer_Reading = False
        QnADocumentAnswerID = 0

        ' Created here so AddQnADocumentQuestion can add to it straight after construction.
        QnADocumentQuestionModels = New List(Of QnADocumentQuestionModel)
    End Sub
#End Region

#Region "Public Functions"

    Public Function AddQnADocumentQuestion() As QnADocumentQuestionModel
        Dim _QnADocumentQuestion As New QnADocumentQuestionModel
        ' Guid is a value type, so the child keeps a copy, and changing QnADocumentAnswer later
        ' does not update questions already added.
        _QnADocumentQuestion.QnADocumentAnswer = QnADocumentAnswer
        QnADocumentQuestionModels.Add(_QnADocumentQuestion)
        Return _QnADocumentQuestion
    End Function
#End Region

#Region "Properties"

    <DataMember>
    Public Property QnADocumentAnswer As Guid
    <DataMember>
    Public Property QnADocument As Guid
    <DataMember>
    Public Property Answer As String
    <DataMember>
    Public Property Answer_Modified As Boolean
    <DataMember>
    Public Property Answer_Read As Boolean
    <DataMember>
    Public Property Answer_Reading As Boolean
    <DataMember>
    Public Property QnADocumentAnswerID As Integer

    <DataMember>
    Public Property QnADocumentQuestionModels As List(Of QnADocumentQuestionModel)

#End Region

End Class
