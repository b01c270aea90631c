' A server reply returning a batch of lookup models, the total lookup record count and the last
' sync time.
Imports System.Runtime.Serialization
Imports Tortenix.Core

<DataContract()>
Public Class ServerLKModelListReplyContext(Of T As IBaseModel)
    Inherits ServerReplyContext

    <DataMember()>
    Public Property ModelList As List(Of T)

    <DataMember()>
    Public Property TotalLKRecords As Integer

    <DataMember()>
    Public Property LastSyncDateTime As Date

    Public Sub New()
        ' The list starts empty, so callers can add to it at once.
        Me.ModelList = New List(Of T)
    End Sub

End Class
