' Holds one piece of evidence for an application line, with its description, media type, link,
' status and file extension.
Imports System.Runtime.Serialization

#Region "Application Evidence"
Public Class ApplicationEvidenceModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' A new random key is generated for every instance.
    ''' </summary>
    <DataMember> _
    Public Property [ApplicationEvidence] As Guid = Guid.NewGuid()

    <DataMember> _
    Public Property [ApplicationLine] As Guid = Guid.Empty

    <DataMember> _
    Public Property [ApplicationEvidenceDsc] As String = ""

    <DataMember> _
    Public Property [MediaType] As String = ""

    <DataMember> _
    Public Property [LinkURL] As String = ""

    <DataMember> _
    Public Property [Status] As String = ""

    <DataMember> _
    Public Property [EvidenceRelatesTo] As Byte = 0

    <DataMember> _
    Public Property [FileExtension] As String = ""

    ''' <summary>
    ''' Defaults to local time at construction, so an unset value reflects when the object was
    ''' created.
    ''' </summary>
    <DataMember> _
    Public Property [DateEvidenceProvided] As DateTime = DateTime.Now

End Class
#End Region
