' A server reply that also carries a stream of blob data, with its content type and length.
Imports System.Runtime.Serialization
Imports System.IO

<DataContract>
Public Class ServerBlobStreamReplyContext
    Inherits ServerReplyContext

    <DataMember>
    Public Property BlobStream As Stream

    <DataMember>
    Public Property ContentType As String

    <DataMember>
    Public Property Length As Long

    Public Sub New()

    End Sub

End Class
