' Carries a typed list of objects in a server reply, serialized as a data contract along with the
' inherited ServerReplyContext members.
Imports System.Runtime.Serialization
Imports System.Collections.Generic


<DataContract>
Public Class ServerObjectListReplyContext(Of T)
    Inherits ServerReplyContext

    Public Sub New()
        ' ObjectList starts empty rather than Nothing.
        ObjectList = New List(Of T)
    End Sub

    <DataMember>
    Public Property ObjectList As List(Of T)

End Class
