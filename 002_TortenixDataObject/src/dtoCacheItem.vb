''' <summary>
''' Pairs a list of entities with the time they were last refreshed from the server; both are set
''' only through the constructor and exposed read-only.
''' </summary>
<Serializable()> _
Public Class dtoCacheItem(Of T)


    Private m_EntityList As List(Of T)
    Private m_LastServerRefresh As DateTime
    ''' <summary>
    ''' Leaves EntityList as Nothing and LastServerRefresh at DateTime's default.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal lastServerRefresh As DateTime, ByVal EntityList As List(Of T))
        ' Stores the caller's list reference, so later changes to that list show through
        ' EntityList.
        m_EntityList = EntityList
        m_LastServerRefresh = lastServerRefresh
    End Sub

    Public ReadOnly Property EntityList() As List(Of T)
        Get
            Return m_EntityList
        End Get
    End Property

    Public ReadOnly Property LastServerRefresh() As DateTime
        Get
            Return (m_LastServerRefresh)
        End Get
    End Property

End Class
