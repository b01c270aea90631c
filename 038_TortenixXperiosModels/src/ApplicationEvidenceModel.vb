' Describes one piece of evidence on an application line: a description, media type, link, status,
' byte category, file extension and the time it was provided. The constructor sets empty strings
' instead of Nothing.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ApplicationEvidenceModel
    Inherits ListBaseModel
    <DataMember()>
    Public Property ApplicationEvidence As Guid
    <DataMember()>
    Public Property ApplicationLine As Guid
    <DataMember()>
    Public Property ApplicationEvidenceDsc As String
    <DataMember()>
    Public Property MediaType As String
    <DataMember()>
    Public Property LinkURL As String
    <DataMember()>
    Public Property Status As String
    <DataMember()>
    Public Property EvidenceRelatesTo As Byte
    <DataMember()>
    Public Property FileExtension As String
    <DataMember()>
    Public Property DateEvidenceProvided As DateTime

    Public Sub New()
        ApplicationEvidence = Guid.NewGuid()
        ' Guid.Empty means no line is linked until the caller assigns one.
        ApplicationLine = Guid.Empty
        ApplicationEvidenceDsc = ""
        MediaType = ""
        LinkURL = ""
        Status = ""
        EvidenceRelatesTo = 0
        FileExtension = ""
        ' Date.Now is local time at construction, so loaded records must overwrite it.
        DateEvidenceProvided = Date.Now()
    End Sub

End Class
