''' <summary>
''' A full question-and-answer entry. It has the record shape plus a source display name, a
''' document-text flag and a last-updated time kept as a string. Every reference member starts
''' non-null.
''' </summary>
Public Class QnAModel
    Public Property Id As Integer
    Public Property Answer As String = String.Empty
    Public Property Source As String = String.Empty
    Public Property SourceDisplayName As String = String.Empty
    Public Property Questions As New List(Of String)
    Public Property Metadata As New QNAMetadataModel
    Public Property Dialog As New QNADialogModel

    Public Property ActiveLearningSuggestions As New List(Of SuggestedQuestionsClusterModel)
    Public Property IsDocumentText As Boolean

    Public Property LastUpdatedDateTime As String = String.Empty
End Class
