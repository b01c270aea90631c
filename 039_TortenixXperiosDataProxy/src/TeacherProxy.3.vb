' Wraps server routes under "Teacher" as async calls that return typed replies. Each list lookup
' builds a name=value query string from its arguments and hands it with a route to the inherited
' GetModelListAsync. The update sends the model through the inherited UpdateModelAsync and then
' acts on the reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.Extensions

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy


    Public Async Function GetTeacherModelListByZendevioContactIDAsync(ZendevioContactID As Guid, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        ' A Guid interpolates as hyphenated hex and an Integer as decimal digits, so neither needs
        ' escaping. The mask is passed through as it is.
        Dim data As String = $"ZendevioContactID={ZendevioContactID}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await Me.GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByZendevioContactID", data).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByTownAsync(Town As String, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        ' A null Town becomes an empty value, not a missing one. EscapeDataString keeps separators
        ' out of the value: "A & B" is sent as "A%20%26%20B", so the "&" cannot start a new
        ' parameter.
        Dim data As String = $"Town={Uri.EscapeDataString(If(Town, String.Empty))}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await Me.GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByTown", data).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByEmailAsync(Email As String, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim data As String = $"Email={Uri.EscapeDataString(If(Email, String.Empty))}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await Me.GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByEmail", data).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByWorkEmailAsync(WorkEmail As String, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim data As String = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, String.Empty))}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await Me.GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByWorkEmail", data).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        ' The Boolean interpolates as "True" or "False". Each string is null-guarded and escaped
        ' the same way as in the single-field lookups.
        Dim data As String = $"Individual={Individual}&ContactName={Uri.EscapeDataString(If(ContactName, String.Empty))}&FirstName={Uri.EscapeDataString(If(FirstName, String.Empty))}&LastName={Uri.EscapeDataString(If(LastName, String.Empty))}&Email={Uri.EscapeDataString(If(Email, String.Empty))}&FinanceEmail={Uri.EscapeDataString(If(FinanceEmail, String.Empty))}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await Me.GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", data).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Takes no mask and returns a different model type from the other lookups.
    ''' </summary>
    Public Async Function SelectByLineManagerAsync(LineManager As Guid) As Task(Of ServerModelListReplyContext(Of Teacher_SelectByLineManagerModel))
        Dim data As String = $"LineManager={LineManager}"
        Return Await Me.GetModelListAsync(Of Teacher_SelectByLineManagerModel)("Teacher/SelectByLineManager", data).ConfigureAwait(False)
    End Function


    Public Async Function UpdateTeacherModelAsync(TeacherModel As TeacherModel) As Task(Of ServerReplyContext)
        Dim retVal = Await Me.UpdateModelAsync(Of TeacherModel)("Teacher", TeacherModel).ConfigureAwait(False)
        ' AcceptAllChanges runs only on a successful reply. A failed update returns the reply with
        ' the model untouched by this method.
        If retVal.Success Then
            TeacherModel.AcceptAllChanges()
        End If
        Return retVal
    End Function
End Class
