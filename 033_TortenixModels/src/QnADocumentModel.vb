' Describes a Q&A document as a record card and owns its list of answers. The constructor sets a
' new key and an empty list. AddQnADocumentAnswer creates an answer stamped with this document's
' key. The three overrides supply QnADocumentDsc, the fixed table name and the key through the
' members the base type declares.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class QnADocumentModel : Inherits RecordCardBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        QnADocument = System.Guid.NewGuid
        QnADocumentDsc = ""
        ' Type and audience are Byte, so any code stored in them must lie between 0 and 255.
        QnADocumentType = 0
        QnADocumentFileName = ""
        QnADocumentAudience = 0
        Archive = False
        QnADocumentAnswerModels = New List(Of QnADocumentAnswerModel)
    End Sub
#End Region

#Region "Public Functions"

    Public Function AddQnADocumentAnswer() As QnADocumentAnswerModel
        Dim _QnADocumentAnswer As New QnADocumentAnswerModel
        ' Copies the current key, so answers added before QnADocument is reassigned keep the old
        ' value.
        _QnADocumentAnswer.QnADocument = QnADocument
        QnADocumentAnswerModels.Add(_QnADocumentAnswer)
        Return _QnADocumentAnswer
    End Function
#End Region

#Region "Properties"

    <DataMember>
    Public Property QnADocument As Guid
    <DataMember>
    Public Property QnADocumentDsc As String
    <DataMember>
    Public Property QnADocumentType As Byte
    <DataMember>
    Public Property QnADocumentFileName As String
    <DataMember>
    Public Property QnADocumentAudience As Byte

    <DataMember>
    Public Property QnADocumentAnswerModels As List(Of QnADocumentAnswerModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return QnADocumentDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblQnADocument"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return QnADocument
        End Get
    End Property
#End Region

End Class
