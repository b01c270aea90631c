Imports Tortenix.Core

''' <summary>
''' Lookup row of QnADocument as the data proxy's local table holds it; the field names match
''' syncQnADocumentModel.
''' </summary>
Public Class LKQnADocumentModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property QnADocument As Guid

    Public Property QnADocumentDsc As String

    Public Property QnADocumentType As Byte

    Public Property QnADocumentFileName As String

    Public Property QnADocumentAudience As Byte

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return QnADocument
        End Get
    End Property

End Class
