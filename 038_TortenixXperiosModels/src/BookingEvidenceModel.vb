''' <summary>
''' Holds one piece of evidence for a booking line as a serializable record: its description, media
''' type, link, status, file extension and the date it was provided. The constructor gives it a new
''' key, no booking line, empty strings and the current time.
''' </summary>
Public Class BookingEvidenceModel
    Inherits Xperios.Core.ListBaseModel

    <Runtime.Serialization.DataMember()>
    Public Property BookingEvidence As Guid

    <Runtime.Serialization.DataMember()>
    Public Property BookingLineID As Guid

    <Runtime.Serialization.DataMember()>
    Public Property BookingEvidenceDsc As String

    <Runtime.Serialization.DataMember()>
    Public Property MediaType As String

    <Runtime.Serialization.DataMember()>
    Public Property LinkURL As String

    <Runtime.Serialization.DataMember()>
    Public Property Status As String

    <Runtime.Serialization.DataMember()>
    Public Property EvidenceRelatesTo As Byte

    <Runtime.Serialization.DataMember()>
    Public Property FileExtension As String

    <Runtime.Serialization.DataMember()>
    Public Property DateEvidenceProvided As Date

    Public Sub New()
        Me.BookingEvidence = Guid.NewGuid
        Me.BookingLineID = Guid.Empty
        Me.BookingEvidenceDsc = ""
        Me.MediaType = ""
        Me.LinkURL = ""
        Me.Status = ""
        ' EvidenceRelatesTo is a Byte, so it holds only 0 to 255, and a new record starts at 0.
        Me.EvidenceRelatesTo = 0
        Me.FileExtension = ""
        ' Date.Now stamps the local time at construction.
        Me.DateEvidenceProvided = Date.Now
    End Sub

End Class
