''' <summary>
''' Models a question-and-answer record. Each record holds its answer, its questions and its
''' metadata, plus a dialog of prompts that each point to another record, and clusters of suggested
''' questions. Lists and nested objects are created with New and strings start empty, so a newly
''' built instance has no null members to check.
''' </summary>
Public Class QNADialogModel
    Public Property IsContextOnly As Boolean
    Public Property Prompts As New List(Of QNAPromptModel)
End Class

Public Class QNAMetadataModel

    Public Property Customer As String = String.Empty
    Public Property ContactCategory As Integer

End Class

Public Class QNAPromptModel

    Public Property DisplayOrder As Integer
    Public Property DisplayText As String = String.Empty
    ''' <summary>
    ''' A new prompt builds a record whose dialog starts with an empty prompt list, so creating one
    ''' does not recurse without end.
    ''' </summary>
    Public Property QNA As New QNARecordModel
    Public Property QNAId As Integer

End Class

Public Class QNARecordModel

    ''' <summary>
    ''' Each cluster groups questions under a head question, with separate automatic and user counts
    ''' per question.
    ''' </summary>
    Public Property ActiveLearningSuggestions As New List(Of SuggestedQuestionsClusterModel)
    Public Property Answer As String = String.Empty
    Public Property Dialog As New QNADialogModel
    Public Property Id As Integer
    Public Property Metadata As New QNAMetadataModel
    Public Property Questions As New List(Of String)
    Public Property Source As String = String.Empty

End Class

Public Class SuggestedQuestionModel

    Public Property AutoSuggestedCount As Integer
    Public Property Question As String = String.Empty
    Public Property UserSuggestedCount As Integer = 0

End Class

Public Class SuggestedQuestionsClusterModel

    Public Property ClusterHead As String = String.Empty
    Public Property SuggestedQuestions As New List(Of SuggestedQuestionModel)

End Class
