Imports System.Collections.Generic

''' <summary>
''' A take of lookup rows: covariant, so a reply of any model type can be read as one of its base.
''' </summary>
Public Interface IServerLKModelListReplyContext(Of Out T)
    Inherits IServerReplyContext

    ReadOnly Property ModelList As IReadOnlyList(Of T)
    ReadOnly Property TotalLKRecords As Integer
    ReadOnly Property LastSyncDateTime As Date

End Interface
