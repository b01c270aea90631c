''' <summary>
''' Describes one drop: its source, its destination and the dropped data.
''' </summary>
Public Class DropDetail
    Public Property SourceName As String
    Public Property SourceTag As String
    Public Property DestinationName As String
    Public Property DestinationTag As String
    Public Property DestinationDataContext As Object
    Public Property DropData As Object

    ''' <summary>
    ''' The item dragged out of its source list (the dropped data).
    ''' </summary>
    Public ReadOnly Property SourceParent As Object
        Get
            Return DropData
        End Get
    End Property
End Class
