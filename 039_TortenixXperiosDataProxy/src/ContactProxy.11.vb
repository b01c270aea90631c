' Adds to ContactProxy an async call that returns GetModelListAsync's list reply of
' Contact_SelectAdminStaffModel for the route "Contact/SelectAdminStaff".
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' SelectAdminStaffAsync
    ''' </summary>
    Public Async Function SelectAdminStaffAsync() As Task(Of ServerModelListReplyContext(Of Contact_SelectAdminStaffModel))
        Dim sUrl As String = String.Format("")
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of Contact_SelectAdminStaffModel)("Contact/SelectAdminStaff", sUrl).ConfigureAwait(False)
    End Function
End Class
