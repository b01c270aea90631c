Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKQnADocumentModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncQnADocumentModel
    Inherits BaseModel

    <DataMember()>
    Public Property QnADocument As Guid

    <DataMember()>
    Public Property QnADocumentDsc As String

    <DataMember()>
    Public Property QnADocumentType As Byte

    <DataMember()>
    Public Property QnADocumentFileName As String

    <DataMember()>
    Public Property QnADocumentAudience As Byte

    <DataMember()>
    Public Property Archive As Boolean


End Class
