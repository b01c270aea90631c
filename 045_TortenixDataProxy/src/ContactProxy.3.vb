Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Get existing contact from server by Indexing. (Town)
    ''' </summary>
    ''' <param name="Town">ex:"Canton"</param>
    ''' <param name="UseMaster">use false to last record to improve performance.</param>
    ''' <returns> Return list of ContactModel. and ReplyObject size will be 0 if not found.</returns>
    Public Async Function GetContactByTownAsync(ByVal Town As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' The value is escaped and placed after "Town=", so "Canton" gives "Town=Canton".
        Dim cParameter As String = String.Format("Town={0}", Uri.EscapeDataString(If(Town, "")))
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactByTownAsync", cParameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get existing contact from server by Indexing. (Email)
    ''' </summary>
    ''' <param name="Email">ex:"email.com"</param>
    ''' <param name="UseMaster">use false to last record to improve performance.</param>
    ''' <returns> Return list of ContactModel. and ReplyObject size will be 0 if not found.</returns>
    Public Async Function GetContactByEmailAsync(ByVal Email As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' The value is escaped and placed after "Email=", so "email.com" gives "Email=email.com".
        Dim cParameter As String = String.Format("Email={0}", Uri.EscapeDataString(If(Email, "")))
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactByEmailAsync", cParameter, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Get existing contact from server by Indexing. (WorkEmail)
    ''' </summary>
    ''' <param name="WorkEmail">ex:"email@company.com"</param>
    ''' <param name="UseMaster">use false to last record to improve performance.</param>
    ''' <returns> Return list of ContactModel. and ReplyObject size will be 0 if not found.</returns>
    Public Async Function GetContactByWorkEmailAsync(ByVal WorkEmail As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' The value is escaped and placed after "WorkEmail=".
        Dim cParameter As String = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, "")))
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactByWorkEmailAsync", cParameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get Contact notes from server.
    ''' </summary>
    Public Async Function GetContactNotesAsync(ContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Guid.ToString uses the hyphenated 36-character format, so the parameter is "ContactID="
        ' followed by that text.
        Dim cParameter As String = "ContactID=" + ContactID.ToString
        Return Await Me.GetObjectAsync(Of String)("Contact/GetContactNotesAsync", cParameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' updateContact REST API
    ''' </summary>
    ''' <param name="ContactModel">contact model data</param>
    ''' <param name="UseMaster">(reserve for database connection) True: use master data source, False: use communicate database.</param>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function UpdateContactAsync(ContactModel As ContactModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cReply As ServerReplyContext
        cReply = Await Me.UpdateAsync(Of ContactModel)("Contact", ContactModel, UseMaster).ConfigureAwait(False)

        ' AcceptAllChanges runs only after a successful server reply, so a failed update leaves
        ' the model as the caller passed it.
        If cReply.Success Then
            ContactModel.AcceptAllChanges()
        End If

        Return cReply
    End Function

    ''' <summary>
    ''' Get Collection (contact) data from server for client
    ''' </summary>
    Public Async Function GetContactToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactModel))
        ' The local table check must pass before any sync request, and its ReplyObject is what
        ' GetToSyncAsync receives.
        Dim cObjectReply = Me.ValidateLocalTable(UseMasterDatabase)

        If cObjectReply.Success Then
            Return Await Me.GetToSyncAsync(Of syncContactModel)("Contact", cObjectReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' No server call is made when the check fails; the reply carries the check's
            ' ErrorContext with an empty message.
            Dim cReply As New ServerLKModelListReplyContext(Of syncContactModel)
            cReply.SetError(cObjectReply.ErrorContext, "")
            Return cReply
        End If
    End Function

    ''' <summary>
    ''' A single record is sent as a one-element list so it goes through the same path as
    ''' UpdateContactListToSyncAsync.
    ''' </summary>
    Public Async Function UpdateContactToSyncAsync(RecordInSync As Boolean, syncContactModel As syncContactModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await Me.UpdateContactListToSyncAsync(RecordInSync, New List(Of syncContactModel) From {syncContactModel}, UseMasterDatabase)
    End Function

End Class
