''' <summary>
''' Models one scored answer from a question-answering result, with a root class that holds the
''' answer list. Unlike the other models here, all lists and nested objects start as Nothing.
''' </summary>
Public Class QNAAnswer
    Public Property Questions As List(Of String)
    Public Property Answer As String
    Public Property ConfidenceScore As Double
    Public Property Id As Integer
    Public Property Source As String
    Public Property Metadata As QNAMetadataModel
    Public Property Dialog As QNADialogModel
    'Below property added to compinsate missing property of OpenAI result.
    Public ReadOnly Property PrimaryQuestion As String
        Get
            ' Gives Nothing for an empty list, and throws if Questions was never set.
            Return Questions.FirstOrDefault
        End Get
    End Property
End Class
Public Class QNAAnswerRoot
    Public Property Answers As List(Of QNAAnswer)
End Class
