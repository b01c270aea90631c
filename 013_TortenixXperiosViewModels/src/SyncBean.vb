' Bundles a cache list item, an untyped model list and four integer counters, with no logic of its
' own.
Imports Tortenix.Xperios.Models

Public Class SyncBean
    Public Property SyncTable As DatabaseCacheModel.CacheListItem
    Public Property ModelList As Object
    Public Property Take As Integer
    Public Property Offset As Integer
    Public Property TotalRecords As Integer
    Public Property RecordCnt As Integer
End Class
