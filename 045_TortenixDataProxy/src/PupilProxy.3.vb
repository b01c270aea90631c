' Queries the server for lists of pupils, each method filtering on one Guid-valued field such as a
' disability, ethnic group, pupil ID, contact or contact relationship type. Every method builds a
' single "Field=value" parameter string from its Guid. It passes that string, a fixed "Pupil/..."
' endpoint path and the UseMaster flag to GetListAsync, and returns the PupilModel list reply
' unchanged. The methods share no state and need no particular call order.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Newtonsoft.Json

Partial Public Class PupilProxy
Inherits TortenixBaseProxy

    Public Async Function GetPupilByDisability3Async(ByVal Disability3 As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' String.Format writes the Guid in its default hyphenated form, as in
        ' Disability3=0f8fad5b-d9cb-469f-a165-70867728950e; only hex digits and hyphens appear, so
        ' the value needs no escaping.
        Dim Parameters As String = String.Format("Disability3={0}", Disability3)
        ' UseMaster is passed through as given, and ConfigureAwait(False) lets the continuation
        ' run without returning to the caller's synchronization context.
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByDisability3Async", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByEthnicGroupAsync(ByVal EthnicGroup As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Dim Parameters As String = String.Format("EthnicGroup={0}", EthnicGroup)
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByEthnicGroupAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' Although the lookup is keyed on a single pupil ID, the reply has the same list type as
        ' the other lookups.
        Dim Parameters As String = String.Format("PupilID={0}", PupilID)
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByPupilIDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByContact1IDAsync(ByVal Contact1ID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Dim Parameters As String = String.Format("Contact1ID={0}", Contact1ID)
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByContact1IDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByContact2IDAsync(ByVal Contact2ID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Dim Parameters As String = String.Format("Contact2ID={0}", Contact2ID)
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByContact2IDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByDisability4Async(ByVal Disability4 As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Dim Parameters As String = String.Format("Disability4={0}", Disability4)
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByDisability4Async", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByContact1RelationshipTypeAsync(ByVal Contact1RelationshipType As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' The route is fixed by this string literal, not by the method name, so renaming the
        ' method leaves the endpoint unchanged.
        Dim Parameters As String = String.Format("Contact1RelationshipType={0}", Contact1RelationshipType)
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByContact1RelationshipTypeAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

End Class
