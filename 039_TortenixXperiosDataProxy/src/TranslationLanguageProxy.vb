' Wraps the server's translation-language endpoints. Each query method builds an escaped or
' formatted query string and passes it, with a route, to the inherited GetModelAsync or
' GetModelListAsync. Update methods send models through UpdateModelAsync or UpdateModelListAsync.
' The constructors store the API key and flags on inherited members that those calls read. After a
' successful update, the sent models have AcceptAllChanges called to reset their change tracking;
' after a failed one, their pending changes remain.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TranslationLanguageProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only overload
    ''' below defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function SelectByTranslationDscAsync(LanguageCode As String, TranslationLanguageDsc As String) As Task(Of ServerModelListReplyContext(Of TranslationLanguage_SelectByTranslationDscModel))
        ' Null arguments become empty strings, and both values are escaped so that characters such
        ' as & or = cannot split the query; for example "en&x" is sent as "en%26x".
        Dim url As String = String.Format("LanguageCode={0}&TranslationLanguageDsc={1}", Uri.EscapeDataString(If(LanguageCode, String.Empty)), Uri.EscapeDataString(If(TranslationLanguageDsc, String.Empty)))
        Return Await GetModelListAsync(Of TranslationLanguage_SelectByTranslationDscModel)("TranslationLanguage/SelectByTranslationDsc", url).ConfigureAwait(False)
    End Function

    Public Async Function GetTranslationLanguageModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TranslationLanguageModel))
        ' IncludeArchive formats as "True" or "False". Without an explicit Take, a request asks
        ' for at most 10000 rows starting at Offset.
        Dim url As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of TranslationLanguageModel)("TranslationLanguage/GetTranslationLanguageModelList", url).ConfigureAwait(False)
    End Function

    Public Async Function GetTranslationLanguageModelAsync(ByVal TranslationLanguage As Guid) As Task(Of ServerModelReplyContext(Of TranslationLanguageModel))
        Dim URL As String = String.Format("TranslationLanguage={0}", TranslationLanguage)
        ' The single-model fetch uses the bare "TranslationLanguage" route, and the Guid is
        ' written in its default hyphenated form.
        Return Await GetModelAsync(Of TranslationLanguageModel)("TranslationLanguage", URL).ConfigureAwait(False)
    End Function

    Public Async Function GetTranslationLanguageModelListByTranslationAsync(ByVal Translation As Guid) As Task(Of ServerModelListReplyContext(Of TranslationLanguageModel))
        Dim url As String = String.Format("Translation={0}", Translation)
        Return Await GetModelListAsync(Of TranslationLanguageModel)("TranslationLanguage/GetTranslationLanguageModelListByTranslation", url).ConfigureAwait(False)
    End Function

    Public Async Function UpdateTranslationLanguageModelAsync(ByVal TranslationLanguageModel As TranslationLanguageModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of TranslationLanguageModel)("TranslationLanguage", TranslationLanguageModel).ConfigureAwait(False)
        If reply.Success Then
            TranslationLanguageModel.AcceptAllChanges()
        End If
        Return reply
    End Function

    Public Async Function UpdateTranslationLanguageModelListAsync(ByVal TranslationLanguageModels As List(Of TranslationLanguageModel)) As Task(Of ServerReplyContext)
        ' An empty list skips the server call and returns a freshly constructed
        ' ServerReplyContext.
        If TranslationLanguageModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; a list of five with two edits sends
            ' two.
            Dim updatedTranslationLanguageModels As List(Of TranslationLanguageModel) = TranslationLanguageModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of TranslationLanguageModel)("TranslationLanguage", updatedTranslationLanguageModels).ConfigureAwait(False)
            If reply.Success Then
                ' Change tracking resets only on the models actually sent, and only after the
                ' server reports success.
                For Each model In updatedTranslationLanguageModels
                    model.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext()
        End If
    End Function

End Class
