' Wraps a set of contact lookups. Each one turns its filter values into a query-style argument
' string. It then passes that string, along with a "Contact/..." route named after the method, to
' the inherited GetModelListAsync(Of ContactModel). The methods share no state and can be called
' in any order, and each awaits one call and returns its reply unchanged. String filters go
' through Uri.EscapeDataString, while Guid filters are written in their default text form, which
' needs no escaping.
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class ContactProxy
    Inherits TortenixBaseProxy


#Region "GetContactModelListByContactNameContactID"

        ''' <summary>
        ''' Sends two filters joined by "&amp;"; the reply is whatever the base call produced, with
        ''' no checks or changes made here.
        ''' </summary>
        Public Async Function GetContactModelListByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID as Guid) As Task(Of ServerModelListReplyContext(Of ContactModel))
            ' Only ever assigned from the awaited call, so it never reaches the Return unset.
            Dim reply As ServerModelListReplyContext(Of ContactModel)
            ' A Nothing name is first replaced by an empty string, since EscapeDataString rejects
            ' Nothing; the Guid uses its default hyphenated form, so "Ann Lee" gives
            ' "ContactName=Ann%20Lee&ContactID=" followed by 36 hex digits and hyphens.
            Dim argstr As String = String.Format("ContactName={0}&ContactID={1}",Uri.EscapeDataString(If(ContactName, String.Empty)),ContactID)
            '? Run the Server Function
            reply = (Await GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByContactNameContactID", argstr).ConfigureAwait(False))
            '? Send back the retrieved data
            Return reply
        End Function

#End Region

#Region "GetContactModelListByLastNameContactID"

        Public Async Function GetContactModelListByLastNameContactIDAsync(ByVal LastName As String, ByVal ContactID as Guid) As Task(Of ServerModelListReplyContext(Of ContactModel))
            Dim reply As ServerModelListReplyContext(Of ContactModel)
            ' Same shape as the ContactName lookup; escaping keeps a value such as "Smith&Co" as
            ' "Smith%26Co", so it cannot split into an extra parameter.
            Dim argstr As String = String.Format("LastName={0}&ContactID={1}",Uri.EscapeDataString(If(LastName, String.Empty)),ContactID)
            '? Run the Server Function
            reply = (Await GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByLastNameContactID", argstr).ConfigureAwait(False))
            '? Send back the retrieved data
            Return reply
        End Function

#End Region

#Region "GetContactModelListByPostCode"

        Public Async Function GetContactModelListByPostCodeAsync(ByVal PostCode As String) As Task(Of ServerModelListReplyContext(Of ContactModel))
            Dim reply As ServerModelListReplyContext(Of ContactModel)
            ' A single filter; for "AB1 2CD" the string is "PostCode=AB1%202CD".
            Dim argstr As String = String.Format("PostCode={0}",Uri.EscapeDataString(If(PostCode, String.Empty)))
            '? Run the Server Function
            reply = (Await GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByPostCode", argstr).ConfigureAwait(False))
            '? Send back the retrieved data
            Return reply
        End Function

#End Region

#Region "GetContactModelListByZendevioContactID"

        ''' <summary>
        ''' Unlike the other Guid filters this one is nullable, and it is not escaped because a
        ''' Guid's text contains only hex digits and hyphens.
        ''' </summary>
        Public Async Function GetContactModelListByZendevioContactIDAsync(ByVal ZendevioContactID As Guid?) As Task(Of ServerModelListReplyContext(Of ContactModel))
            Dim reply As ServerModelListReplyContext(Of ContactModel)
            ' A Nothing ZendevioContactID also formats as an empty string, giving
            ' "ZendevioContactID=" with no value.
            Dim argstr As String = String.Format("ZendevioContactID={0}",ZendevioContactID)
            '? Run the Server Function
            reply = (Await GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByZendevioContactID", argstr).ConfigureAwait(False))
            '? Send back the retrieved data
            Return reply
        End Function

#End Region

#Region "GetContactModelListByTown"

        Public Async Function GetContactModelListByTownAsync(ByVal Town As String) As Task(Of ServerModelListReplyContext(Of ContactModel))
            Dim reply As ServerModelListReplyContext(Of ContactModel)
            ' For "St Ives" the string becomes "Town=St%20Ives"; a Nothing town is sent as "Town="
            ' with no value.
            Dim argstr As String = String.Format("Town={0}",Uri.EscapeDataString(If(Town, String.Empty)))
            '? Run the Server Function
            reply = (Await GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByTown", argstr).ConfigureAwait(False))
            '? Send back the retrieved data
            Return reply
        End Function

#End Region

#Region "GetContactModelListByEmail"

        Public Async Function GetContactModelListByEmailAsync(ByVal Email As String) As Task(Of ServerModelListReplyContext(Of ContactModel))
            Dim reply As ServerModelListReplyContext(Of ContactModel)
            Dim argstr As String = String.Format("Email={0}",Uri.EscapeDataString(If(Email, String.Empty)))
            '? Run the Server Function
            reply = (Await GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByEmail", argstr).ConfigureAwait(False))
            '? Send back the retrieved data
            Return reply
        End Function

#End Region

#Region "GetContactModelListByWorkEmail"

        Public Async Function GetContactModelListByWorkEmailAsync(ByVal WorkEmail As String) As Task(Of ServerModelListReplyContext(Of ContactModel))
            Dim reply As ServerModelListReplyContext(Of ContactModel)
            ' Same as the Email lookup, but the value goes under the WorkEmail key to the
            ' Contact/GetContactModelListByWorkEmail route.
            Dim argstr As String = String.Format("WorkEmail={0}",Uri.EscapeDataString(If(WorkEmail, String.Empty)))
            '? Run the Server Function
            reply = (Await GetModelListAsync(Of ContactModel)("Contact/GetContactModelListByWorkEmail", argstr).ConfigureAwait(False))
            '? Send back the retrieved data
            Return reply
        End Function

#End Region

End Class
