' Holds one question's text and the key of the answer it belongs to; QnADocumentAnswer stays
' Guid.Empty until QnADocumentAnswerModel.AddQnADocumentQuestion or a caller sets it.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class QnADocumentQuestionModel : Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        QnADocumentQuestion = System.Guid.NewGuid
        QnADocumentAnswer = System.Guid.Empty
        QnADocumentQuestionText = ""

    End Sub
#End Region

#Region "Properties"

    <DataMember>
    Public Property QnADocumentQuestion As Guid
    <DataMember>
    Public Property QnADocumentAnswer As Guid
    <DataMember>
    Public Property QnADocumentQuestionText As String

#End Region

End Class
