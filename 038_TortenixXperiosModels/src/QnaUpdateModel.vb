''' <summary>
''' Pairs an operation name in Op with a reduced entry holding the id, answer, source, questions and
''' metadata.
''' </summary>
Public Class QNAUpdateModel
    Public Property Op As String
    Public Property Value As QNAUpdateItemModel
End Class
Public Class QNAUpdateItemModel
    Public Property Id As Integer
    Public Property Answer As String = String.Empty
    Public Property Source As String = String.Empty
    Public Property Questions As New List(Of String)
    Public Property Metadata As New QNAMetadataModel

End Class
