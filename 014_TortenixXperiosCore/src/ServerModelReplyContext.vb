' A server reply that carries a single model of the given type.
Imports System.Runtime.Serialization

<DataContract>
Public Class ServerModelReplyContext(Of T As IBaseModel)
    Inherits ServerReplyContext

    Public Sub New()
    End Sub

    <DataMember>
    Public Property Model As T

End Class
