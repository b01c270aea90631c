' Wraps a batch of contact activities with a sync date and a success flag; a new instance starts
' with an empty list and Success set to True.
Imports System.Runtime.Serialization

<Serializable()> _
<DataContract> _
Public Class dtoContactActivityList

    <DataMember()> _
        Public Property LastSyncDate As DateTime

    <DataMember()> _
    Public Property ContactActivitys As List(Of dtoContactActivity)

    <DataMember()> _
    Public Property Success As Boolean

    Public Sub New()
        Me.ContactActivitys = New List(Of dtoContactActivity)
        Me.Success = True
    End Sub

End Class
