' A server reply that points to content by URI, with its content type and length.
Imports System.Runtime.Serialization

<DataContract>
Public Class ServerURIReplyContext
    Inherits ServerReplyContext

    Public Sub New()
    End Sub

    <DataMember>
    Public Property ContentType As String

    <DataMember>
    Public Property Length As Long

    <DataMember>
    Public Property URI As Uri

End Class
