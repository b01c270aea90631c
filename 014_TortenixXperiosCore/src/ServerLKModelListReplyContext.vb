Imports System.Collections.Generic

''' <summary>
''' ModelList is read-only to consumers and stays Nothing until it is assigned. The base is a data
''' contract, so each member the client reads carries DataMember.
''' </summary>
Public Class ServerLKModelListReplyContext(Of T As IBaseModel)
    Inherits ServerReplyContext
    Implements IServerLKModelListReplyContext(Of T)

    Public Sub New()
    End Sub

    <DataMember>
    Public Property ModelList As IReadOnlyList(Of T) Implements IServerLKModelListReplyContext(Of T).ModelList

    <DataMember>
    Public Property TotalLKRecords As Integer Implements IServerLKModelListReplyContext(Of T).TotalLKRecords

    <DataMember>
    Public Property LastSyncDateTime As Date Implements IServerLKModelListReplyContext(Of T).LastSyncDateTime

End Class
