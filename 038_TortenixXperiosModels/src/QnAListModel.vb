''' <summary>
''' Wraps a list of QnA entries under Value, which starts unset.
''' </summary>
Public Class QnAListModel

    Public Property Value As List(Of QnAModel)

End Class
