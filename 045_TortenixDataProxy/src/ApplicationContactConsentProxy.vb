' Wraps the server's ApplicationContactConsent routes for client code by turning arguments into
' query criteria and handing them, with a route name, to the inherited get, list and update
' helpers. Read methods return reply contexts holding one model or a list. Update methods send
' models and, only when the reply reports success, call AcceptAllChanges on them. The second
' constructor sets APIKey before any call is made.
Imports Tortenix.Core
Imports Tortenix.Models
Public Class ApplicationContactConsentProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub


    Public Async Function GetApplicationContactConsentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationContactConsentModel))
        ' Values are interpolated as they stand, so a Boolean prints as True or False;
        ' IncludeArchive False, Offset 20 and Take 10 give
        ' "IncludeArchive=False&Offset=20&Take=10".
        Dim criteria As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of ApplicationContactConsentModel)("ApplicationContactConsent/GetApplicationContactConsentListAsync", criteria, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetApplicationContactConsentAsync(ApplicationContactConsent As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ApplicationContactConsentModel))
        Dim criteria As String = $"ApplicationContactConsent={ApplicationContactConsent}"
        ' The single-item read uses the bare resource route, while the list reads append a method
        ' name to it.
        Return Await MyBase.GetAsync(Of ApplicationContactConsentModel)("ApplicationContactConsent", criteria, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationContactConsentByApplicationIDAsync(ApplicationID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationContactConsentModel))
        Dim criteria As String = $"ApplicationID={ApplicationID}"
        Return Await MyBase.GetListAsync(Of ApplicationContactConsentModel)("ApplicationContactConsent/GetApplicationContactConsentByApplicationIDAsync", criteria, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationContactConsentByConsentQuestionAsync(ConsentQuestion As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationContactConsentModel))
        Dim criteria As String = $"ConsentQuestion={ConsentQuestion}"
        Return Await MyBase.GetListAsync(Of ApplicationContactConsentModel)("ApplicationContactConsent/GetApplicationContactConsentByConsentQuestionAsync", criteria, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateApplicationContactConsentAsync(ApplicationContactConsentModel As ApplicationContactConsentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await MyBase.UpdateAsync(Of ApplicationContactConsentModel)("ApplicationContactConsent", ApplicationContactConsentModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful reply, so a failed update leaves the
        ' model's pending edits in place for a retry.
        If cmd.Success Then ApplicationContactConsentModel.AcceptAllChanges()
        Return cmd
    End Function
    Public Async Function UpdateApplicationContactConsentListAsync(ApplicationContactConsentModels As List(Of ApplicationContactConsentModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ApplicationContactConsentModels.Count > 0 Then
            ' Unchanged models are filtered out, so only added, modified or deleted rows are sent.
            Dim mods = ApplicationContactConsentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd As ServerReplyContext = Await MyBase.UpdateListAsync(Of ApplicationContactConsentModel)("ApplicationContactConsent", mods, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                ' Acceptance covers exactly the models that were sent, not the whole input list.
                For Each m As ApplicationContactConsentModel In mods
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            ' An empty list skips the server call and returns a fresh reply context instead.
            Return New ServerReplyContext
        End If
    End Function

End Class
