Imports System.Collections.Generic

''' <summary>
''' No data contract attribute here. ModelList is read-only to consumers and stays Nothing until
''' it is assigned.
''' </summary>
Public Class ServerLKModelListReplyContext(Of T As IBaseModel)
    Inherits ServerReplyContext
    Implements IServerLKModelListReplyContext(Of T)

    Public Sub New()
    End Sub

    Public Property ModelList As IReadOnlyList(Of T) Implements IServerLKModelListReplyContext(Of T).ModelList

    Public Property TotalLKRecords As Integer Implements IServerLKModelListReplyContext(Of T).TotalLKRecords

    Public Property LastSyncDateTime As Date Implements IServerLKModelListReplyContext(Of T).LastSyncDateTime

End Class
