' Looks up request connections filtered on one Guid column, and fetches the outstanding requests
' for one teacher. Each lookup picks a table name from UseMasterDatabase, builds a filter string
' with the Guid quoted inside it, and passes that string to RequestConnectionLookupAsync, whose
' reply it returns unchanged. The teacher method instead sends a route and a query parameter
' through GetModelListAsync. The methods keep no state of their own; UseMasterDatabase is read
' fresh on every call.
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionProxy
    Inherits TortenixBaseProxy

#Region "LK Functions"

    ''' <summary>
    ''' The filter matches request connections whose ActivityPlan equals the given Guid.
    ''' </summary>
    Public Async Function RequestConnectionLookupByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))

        ' The table prefix is chosen at call time, so the same Guid yields a filter naming a
        ' different table once UseMasterDatabase changes.
        Dim MasterValue As String = If(Me.UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        ' A Guid interpolates in its default hyphenated 36-character form, so with
        ' UseMasterDatabase False the string reads tblRequestConnection.ActivityPlan =
        ' 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx', with the value in single quotes.
        Dim strwhere As String = $"{MasterValue}.ActivityPlan = '{ActivityPlan}'"
        ' Any failure or empty result comes back in the reply from RequestConnectionLookupAsync,
        ' since nothing here inspects it.
        Return Await RequestConnectionLookupAsync(strwhere)

    End Function

    Public Async Function SelectOutstandingByTeacherAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnection_SelectOutstandingByTeacherModel))

        ' The route and the parameter are passed separately, so GetModelListAsync decides how to
        ' join them into the request.
        Dim url As String = "RequestConnection/SelectOutstandingByTeacher"
        Dim param As String = $"TeacherID={TeacherID}"
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context.
        Return Await GetModelListAsync(Of RequestConnection_SelectOutstandingByTeacherModel)(url, param).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Lookup Request Connections by Contact ID
    ''' </summary>
    ''' <param name="ContactID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function RequestConnectionLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))

        Dim MasterValue As String = If(Me.UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        ' Built the same way as the ActivityPlan filter, but on ContactID.
        Dim strwhere As String = $"{MasterValue}.ContactID = '{ContactID}'"
        Return Await RequestConnectionLookupAsync(strwhere)

    End Function

    ''' <summary>
    ''' Lookup Request Connections by Ethnic Group ID
    ''' </summary>
    ''' <param name="EthnicGroup"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function RequestConnectionLookupByEthnicGroupAsync(EthnicGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))

        Dim MasterValue As String = If(Me.UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        ' Same pattern, matching the EthnicGroup column.
        Dim strwhere As String = $"{MasterValue}.EthnicGroup = '{EthnicGroup}'"
        Return Await RequestConnectionLookupAsync(strwhere)

    End Function
    ''' <summary>
    ''' Lookup Request Connections by Gender ID
    ''' </summary>
    ''' <param name="Gender"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function RequestConnectionLookupByGenderAsync(Gender As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))

        Dim MasterValue As String = If(Me.UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        ' Same pattern, matching the Gender column.
        Dim strwhere As String = $"{MasterValue}.Gender = '{Gender}'"
        Return Await RequestConnectionLookupAsync(strwhere)

    End Function
    ''' <summary>
    ''' Lookup Request Connections by Pupil ID
    ''' </summary>
    ''' <param name="PupilID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function RequestConnectionLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))

        Dim MasterValue As String = If(Me.UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        ' Same pattern, matching the PupilID column.
        Dim strwhere As String = $"{MasterValue}.PupilID = '{PupilID}'"
        Return Await RequestConnectionLookupAsync(strwhere)

    End Function
    ''' <summary>
    ''' Lookup Request Connections by Relationship Type ID
    ''' </summary>
    ''' <param name="RelationshipType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function RequestConnectionLookupByRelationshipTypeAsync(RelationshipType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))

        Dim MasterValue As String = If(Me.UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        ' Same pattern, matching the RelationshipType column.
        Dim strwhere As String = $"{MasterValue}.RelationshipType = '{RelationshipType}'"
        Return Await RequestConnectionLookupAsync(strwhere)

    End Function

#End Region

End Class
