Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns a ServerModelListReplyContext object that contains the result status and the list of all the Schools related to the specified School Zendevio Contact ID and filters by the specified SchoolDependantsMask for all.
    ''' </summary>
    Public Async Function GetSchoolModelListByZendevioContactIDAsync(ZendevioContactID As Guid, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        ' The Guid is written in its default hyphenated 36-character form, and the mask is written
        ' as a plain decimal integer.
        Dim params As String = $"ZendevioContactID={ZendevioContactID}&SchoolDependantsMask={SchoolDependantsMask}"
        Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByZendevioContactID", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a ServerModelListReplyContext object that contains the result status and the list of School_GenerateCreditsFromMissingLessonsModel items for the given HTML and web link.
    ''' </summary>
    ''' <param name="HTML">Complete HTML on the specified web link</param>
    ''' <param name="WebLink">Web Link to process</param>
    Public Async Function GenerateCreditsFromMissingLessonsAsync(HTML As String, WebLink As String) As Task(Of ServerModelListReplyContext(Of School_GenerateCreditsFromMissingLessonsModel))

        ' Both values are URL-encoded into the parameter string, in the same key=value form as the
        ' other requests.
        Dim params As String = $"HTML={Uri.EscapeDataString(If(HTML, String.Empty))}&WebLink={Uri.EscapeDataString(If(WebLink, String.Empty))}"
        Return Await GetModelListAsync(Of School_GenerateCreditsFromMissingLessonsModel)("School/GenerateCreditsFromMissingLessons", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    '''Returns a ServerModelListReplyContext object that contains the result status and the list of all the Schools related to the specified Town and the dependants specified.
    ''' </summary>
    Public Async Function GetSchoolModelListByTownAsync(Town As String, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        Dim params As String = $"Town={Uri.EscapeDataString(If(Town, String.Empty))}&SchoolDependantsMask={SchoolDependantsMask}"
        Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByTown", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    '''Returns a ServerModelListReplyContext object that contains the result status and the list of all the Schools related to the specified Email and the dependants specified.
    ''' </summary>
    Public Async Function GetSchoolModelListByEmailAsync(Email As String, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        Dim params As String = $"Email={Uri.EscapeDataString(If(Email, String.Empty))}&SchoolDependantsMask={SchoolDependantsMask}"
        Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByEmail", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    '''Returns a ServerModelListReplyContext object that contains the result status and the list of all the Schools related to the specified Work Email and the dependants specified.
    ''' </summary>
    Public Async Function GetSchoolModelListByWorkEmailAsync(WorkEmail As String, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        Dim params As String = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, String.Empty))}&SchoolDependantsMask={SchoolDependantsMask}"
        Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByWorkEmail", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a ServerModelListReplyContext object that contains the result status and the list of all the schools related to the specified Contact Name, Email and/or Finance Email and the dependants specified.
    ''' </summary>
    Public Async Function GetSchoolModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        ' The Boolean is written as "True" or "False" by interpolation, so a call with Individual
        ' set to True sends "Individual=True&ContactName=...".
        Dim params As String = $"Individual={Individual}&ContactName={Uri.EscapeDataString(If(ContactName, String.Empty))}&FirstName={Uri.EscapeDataString(If(FirstName, String.Empty))}&LastName={Uri.EscapeDataString(If(LastName, String.Empty))}&Email={Uri.EscapeDataString(If(Email, String.Empty))}&FinanceEmail={Uri.EscapeDataString(If(FinanceEmail, String.Empty))}&SchoolDependantsMask={SchoolDependantsMask}"
        Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Updates the SchoolModel in the server; also updates the changes in the given SchoolModel in the client through the Accept Changes function
    ''' </summary>
    Public Async Function UpdateSchoolModelAsync(SchoolModel As SchoolModel) As Task(Of ServerReplyContext)

        ' The server is updated first, and local changes are accepted only afterwards, so a
        ' rejected save never clears the model's change tracking.
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of SchoolModel)("School", SchoolModel).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the caller can retry or inspect them,
        ' and the reply is still returned for its status.
        If reply.Success = True Then
            'Accepts all the changes applied to a client-side Model
            SchoolModel.AcceptAllChanges()
        End If
        Return reply
    End Function

End Class
