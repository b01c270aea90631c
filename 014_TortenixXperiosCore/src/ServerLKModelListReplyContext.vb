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

    ''' <summary>
    ''' The reply's rows as a list (Nothing while ModelList is), as a view model hands them on.
    ''' </summary>
    Public ReadOnly Property ReplyList As List(Of T)
        Get
            If ModelList Is Nothing Then Return Nothing
            Return If(TryCast(ModelList, List(Of T)), ModelList.ToList())
        End Get
    End Property

End Class
