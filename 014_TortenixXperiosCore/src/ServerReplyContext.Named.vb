Partial Public Class ServerReplyContext

    Private m_Named As Dictionary(Of String, Object)

    ''' <summary>
    ''' An object the reply carries under a name (as a read carries the proxy it was read through,
    ''' under the proxy's type name); Nothing for a name the reply does not carry.
    ''' </summary>
    Default Public Property Item(Name As String) As Object
        Get
            Dim Value As Object = Nothing
            If m_Named IsNot Nothing Then m_Named.TryGetValue(Name, Value)
            Return Value
        End Get
        Set(value As Object)
            If m_Named Is Nothing Then m_Named = New Dictionary(Of String, Object)
            m_Named(Name) = value
        End Set
    End Property

    ''' <summary>
    ''' The action the reply answers was completed (Success).
    ''' </summary>
    Public ReadOnly Property ActionCompletedSuccessfully As Boolean
        Get
            Return Success
        End Get
    End Property

End Class
