' Serializable record of one piece of evidence linked to an event delegate; the constructor sets
' every property, so a new instance starts with no null text.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Public Class EventEvidenceModel : Inherits ListBaseModel
#Region "Properties"
    <DataMember> Public Property EventEvidence As Guid
    <DataMember> Public Property EventDelegate As Guid
    <DataMember> Public Property EventEvidenceDsc As String
    <DataMember> Public Property MediaType As String
    <DataMember> Public Property FileExtension As String
    <DataMember> Public Property LinkURL As String
    <DataMember> Public Property DateEvidenceProvided As Date
    <DataMember> Public Property Archive As Boolean
#End Region

    Public Sub New()
        ' Each new instance gets its own key, while EventDelegate stays Guid.Empty until a caller
        ' links it.
        EventEvidence = Guid.NewGuid()
        EventDelegate = Guid.Empty
        EventEvidenceDsc = ""
        MediaType = ""
        FileExtension = ""
        LinkURL = ""
        ' Local machine time, not UTC, captured when the object is built.
        DateEvidenceProvided = Date.Now
        Archive = False
    End Sub
End Class
